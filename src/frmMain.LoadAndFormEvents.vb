' Runs the main form's lifecycle: it loads district, security, profile and site data before the
' form is first used, sends Enter in the search boxes to a search, saves settings on close, and
' resets the attachment context menus. Form1_Load keeps a fixed order: it disables the form,
' initializes the security objects, applies settings and screen mode, formats the grids, shows the
' form and loads queue data, and only then re-enables the form and starts the background worker.
' MainMode decides which layout the Enter handler scans and which selected records the context
' menus compare against their last-loaded values.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports System.ComponentModel
Imports TELTANORSystem.GUI.Libraries.POReqLookup

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form
  Implements ITerminator

  '---------------------------------------------------------------------------
  '   Module Name:  frmMain
  '---------------------------------------------------------------------------
  '
  ' Description: Routing Log Main Form
  '
  '   Parameters:   none
  '      Returns:   none
  '
  '---------------------------------------------------------------------------

#Region "Local Declarations/Additional Code"

#End Region

  ''' <summary>
  ''' Moves focus to the purchase order layout, saves settings, calls TELTANORCloseQCC and then runs
  ''' End, which ends the whole process rather than only this form.
  ''' </summary>
  Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      TeltanorPurchaseOrderLayout1.Focus()
    Catch ex As Exception

    End Try
    ' A forced termination skips writing settings.
    If Not _IsForcedTermination Then SaveSettings()
    Try
      TELTANORClass.TELTANORCloseQCC()
    Catch ex As Exception

    End Try

    End
  End Sub

  Private Sub frmMain_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
    ' Activates the form when it is first displayed so it takes focus.
    Me.Activate()
  End Sub


  ''' <summary>
  ''' Enter starts LoadSearch only when the focused control is one of the four named search boxes
  ''' and its text is not blank. For example, txtReqFrom holding "  " trims to empty, so no search
  ''' runs.
  ''' </summary>
  Private Sub frmMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Enter Then
      If MainMode = LayoutMode.Requisition Then
        Dim allControlsCol As ArrayList = getAllControlsOnContainer(TeltanorRequisitionLayout1, False)
        ' A Nothing result ends the handler without searching.
        If allControlsCol Is Nothing Then Exit Sub

        For Each aControl As Control In allControlsCol
          ' This is an exact type match, so controls derived from TELTANORTextBox are not treated
          ' as search fields.
          If aControl.GetType Is GetType(TELTANORTextBox) Then
            Dim TELTANORText As TELTANORSystem.GUI.Controls.TELTANORTextBox = (TryCast(aControl, TELTANORTextBox))
            If (TELTANORText.Name = "txtPOFrom") Or _
                  (TELTANORText.Name = "txtPOTo") Or _
                  (TELTANORText.Name = "txtReqFrom") Or _
                  (TELTANORText.Name = "txtReqTo") Then
              If Not TELTANORText.Text.Trim = "" Then
                If TELTANORText.Focused Then
                  ' The form is disabled during LoadSearch so more keys or clicks cannot start a
                  ' second search, and Exit Sub stops after the first matching box.
                  Me.Enabled = False
                  LoadSearch()
                  Me.Enabled = True
                  Exit Sub
                End If
              End If
            End If
          End If
        Next
      End If

      ' Runs the same check over the purchase order layout; in any other mode Enter does nothing
      ' here.
      If MainMode = LayoutMode.PurchaseOrder Then
        Dim allControlsCol As ArrayList = getAllControlsOnContainer(TeltanorPurchaseOrderLayout1, False)
        If allControlsCol Is Nothing Then Exit Sub

        For Each aControl As Control In allControlsCol
          If aControl.GetType Is GetType(TELTANORTextBox) Then
            Dim TELTANORText As TELTANORSystem.GUI.Controls.TELTANORTextBox = (TryCast(aControl, TELTANORTextBox))
            If (TELTANORText.Name = "txtPOFrom") Or _
                  (TELTANORText.Name = "txtPOTo") Or _
                  (TELTANORText.Name = "txtReqFrom") Or _
                  (TELTANORText.Name = "txtReqTo") Then
              If Not TELTANORText.Text.Trim = "" Then
                If TELTANORText.Focused Then
                  Me.Enabled = False
                  LoadSearch()
                  Me.Enabled = True
                  Exit Sub
                End If
              End If
            End If
          End If
        Next
      End If
    End If
  End Sub

  Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    CurrentDistRecord = GlobalServerCalls.GetDistrictRecord(TELTANORClass.UserDiNo, TELTANORClass.UserYear)
    ' A district record whose No is Nothing counts as not found: the flag is cleared and a
    ' critical message is shown, but loading continues.
    If IsNothing(CurrentDistRecord.No) Then
      _booDistrictFound = False
      MsgBox("A GLDSYS.DISTRICT record cannot be found for District: " & TELTANORClass.UserDiNo & " Year:" & TELTANORClass.UserYear & ".", MsgBoxStyle.Critical)
    Else
      _booDistrictFound = True
    End If

    If UserSecurityManager.USERSEC_POXDOC.CanAccessAttachments Then
      mnuViewAttachments.Visible = True
    Else
      mnuViewAttachments.Visible = False
    End If

    ' The form stays disabled until the grids and queue data are loaded.
    Me.Enabled = False
    Me.setUpStatusStrips()
    Me.DisplayStatus("Initializing Screen")

    ' _GlobalSecFlagResolved means the module security flag is fetched from the server only once.
    ' An empty answer falls back to "R".
    If Not _GlobalSecFlagResolved Then
      QSSXDSProxy.SecurityRequestForModule("QFINANCE", "REQS")
      QSSXDSProxy.SecurityRetrieveForModule("QFINANCE", "REQS", False, True)
      __GlobalSecurityFlag = QSSXDSProxy.SecurityRetrieveAccessFlag("QFINANCE", "REQS", "", True)
      If String.IsNullOrEmpty(__GlobalSecurityFlag) Then __GlobalSecurityFlag = "R"
      _GlobalSecFlagResolved = True
    End If
    ' When global write access is off, the flag is forced to "R" on every load, even when a cached
    ' value exists.
    If TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GlobalWriteAccess = False Then
      __GlobalSecurityFlag = "R"
    End If

    DIYRPOXDSecurity = GlobalServerCalls.GetDIYRPOXDRecord(TELTANORClass.UserDiNo, TELTANORClass.UserYear, EntryPoint._MySocketProxy)
    _QueueCurrentYear = TELTANORClass.UserYear
    ' With year toggling on, the queue year comes from the record's CurrentYear instead of the
    ' user's year. The two toggle menu items show the four-digit forms of the current year and the
    ' toggle year.
    If DIYRPOXDSecurity.ToggleYearsEnabled Then
      _QueueCurrentYear = DIYRPOXDSecurity.CurrentYear
      Me.mnuToggleYear1.Text = modGlobal.GetFourDigitYear(DIYRPOXDSecurity.CurrentYear)
      Me.mnuToggleYear2.Text = modGlobal.GetFourDigitYear(DIYRPOXDSecurity.ToggleYear)
    End If

    _USERSEC_GLNOTEPO.Initialize()    'User Access to add notes to purchase orders
    _USERSEC_GLNOTERQ.Initialize()    'User Access to add Notes to Req
    _USERSEC_GLNOTEPM.Initialize()
    _USERSEC_GUIPPNM1.Initialize()    'Profile Names (1)
    _USERSEC_GUIPPNM2.Initialize()    'Profile Names (2)
    _USERSEC_GUIPPNM3.Initialize()    'Profile Names (3)
    _USERSEC_PXSITE.Initialize()
    _USERSEC_ATTACH.Initialize()    'Attachment security
    _USERSEC_GUIPURCH.Initialize()
    ' Profile 1 is the starting profile, which is why mnuProfile1 is checked below.
    _SelectedProfile = _USERSEC_GUIPURCH.Profile1Settings
    _SSManager.setUsersecString(StatusStripDisplayLine)

    _USERSEC_PXENCM.Initialize()
    _USERSEC_PXENCD.Initialize()

    ' Each profile menu reads "name - settings", and "Profile n" replaces a blank name. For
    ' example, a blank name with settings "ABC" gives "Profile 1 - ABC".
    If _USERSEC_GUIPPNM1.ProfileName.Trim <> "" Then
      mnuProfile1.Text = _USERSEC_GUIPPNM1.ProfileName & " - " & _USERSEC_GUIPURCH.Profile1Settings
    Else
      mnuProfile1.Text = "Profile 1 - " & _USERSEC_GUIPURCH.Profile1Settings
    End If

    mnuProfile1.Checked = True

    If _USERSEC_GUIPPNM2.ProfileName.Trim <> "" Then
      mnuProfile2.Text = _USERSEC_GUIPPNM2.ProfileName & " - " & _USERSEC_GUIPURCH.Profile2Settings
    Else
      mnuProfile2.Text = "Profile 2 - " & _USERSEC_GUIPURCH.Profile2Settings
    End If

    If _USERSEC_GUIPPNM3.ProfileName.Trim <> "" Then
      mnuProfile3.Text = _USERSEC_GUIPPNM3.ProfileName & " - " & _USERSEC_GUIPURCH.Profile3Settings
    Else
      mnuProfile3.Text = "Profile 3 - " & _USERSEC_GUIPURCH.Profile3Settings
    End If

    AdvancedSearch.Initialize()
    _UsersecRQRQMG.Initialize()

    RoutingStatus()

    ' Queue records are fetched only for routing superusers, after RoutingStatus has run.
    If booRoutingSuperuser Then
      GetQueueRecords()
    End If

    doStartUpSynchronization()
    SetupIcons()
    LoadSettings()
    SetupScreenMode()

    FormatMainGrid()
    ' All four grids share one save folder, the temp subfolder under the user data path.
    grdPOResults.FileSaveLocation = String.Concat(TELTANORGlobal.TELTANORPathDataQCCUser, "\temp\")
    grdLegend.FileSaveLocation = Me.grdPOResults.FileSaveLocation
    grdQueueResults.FileSaveLocation = Me.grdPOResults.FileSaveLocation
    grdReqResults.FileSaveLocation = Me.grdPOResults.FileSaveLocation
    BuildFormCaption()
    ' The form becomes visible here but stays disabled while the queue and legend data load.
    Me.Show() 'Display the form

    If _USERSEC_GUIPURCH.QueueManagementEnabled Then
      getQueueData(EntryPoint._MySocketProxy)
      getLegendData(EntryPoint._MySocketProxy)
      LoadGrid(True)
    End If
    ' A stored ViewQueueGrid value overrides booQueueLegend: "Y" checks the legend menu, any other
    ' non-blank value unchecks it, and a blank value falls back to booQueueLegend.
    If ViewQueueGrid.Trim = "" Then
      If booQueueLegend Then
        mnuQueueLegend.Checked = True
      Else
        mnuQueueLegend.Checked = False
      End If
    ElseIf ViewQueueGrid.Trim = "Y" Then
      mnuQueueLegend.Checked = True
    Else
      mnuQueueLegend.Checked = False
    End If

    Me.Enabled = True
    Me.DisplayStatus("")

    EnableDisableFields()

    _POQuickViewInfo.Initialize(POQuickPeakSettings)

    ' The site table is rebuilt only when the district differs from _SiteRecords.CurrentDist.
    If _SiteRecords.CurrentDist <> TELTANORClass.UserDiNo Then
      'Load site array, if there is one
      _SiteRecords.District = TELTANORClass.UserDiNo
      GlobalServerCalls.GetLocationRecord(_SiteRecords)
      Try
        With _dtLocation
          .Clear()
          .Columns.Add("No", Type.GetType("System.String"))
          .Columns.Add("Name", Type.GetType("System.String"))
          .Columns.Add("Description", Type.GetType("System.String"))
          .Columns.Add("Display", Type.GetType("System.String"))
          ' "No" is the primary key, so a duplicate site number throws. The Catch below reports
          ' it and leaves the table holding only the rows added so far.
          .PrimaryKey = New DataColumn() {_dtLocation.Columns("No")}
          ' The first row is blank in all four columns, ahead of the real sites.
          Dim row As DataRow = .NewRow()
          row("No") = ""
          row("Name") = ""
          row("Description") = ""
          row("Display") = ""
          .Rows.Add(row)
          ' When Records is Nothing, the table holds only the blank row; otherwise one row is
          ' added for each index from 0 to UBound.
          If Not _SiteRecords.Records Is Nothing Then
            For idx As Integer = 0 To UBound(_SiteRecords.Records)
              row = .NewRow
              row("No") = _SiteRecords.Records(idx).No
              row("Name") = _SiteRecords.Records(idx).Name
              row("Description") = _SiteRecords.Records(idx).Description
              row("Display") = _SiteRecords.Records(idx).Display
              .Rows.Add(row)
            Next
          End If
        End With
      Catch ex As Exception
        MsgBox("The site list for District: " & TELTANORClass.UserDiNo & " could not be fully loaded. " & ex.Message, MsgBoxStyle.Critical)
      End Try
    End If
    Me.BringToFront()
    Me.ShowInTaskbar = True

    ' The background worker starts last, after the form is loaded, enabled and brought to the
    ' front.
    StartBackgroundWorker()

  End Sub

  Private Sub frmMain_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
    ' Fields are re-enabled or disabled after each resize finishes.
    EnableDisableFields()
  End Sub

  ''' <summary>
  ''' The two reader menu items act as an exclusive pair, and UseQSSPDFReader holds the choice.
  ''' </summary>
  Private Sub mnuQSSPDFReader_Click(sender As Object, e As EventArgs) Handles mnuQSSPDFReader.Click
    Try
      mnuQSSPDFReader.Checked = True
      mnuClassicPDFReader.Checked = False
      UseQSSPDFReader = True
    Catch ex As Exception
    End Try
  End Sub

  Private Sub mnuClassicPDFReader_Click(sender As Object, e As EventArgs) Handles mnuClassicPDFReader.Click
    Try
      mnuQSSPDFReader.Checked = False
      mnuClassicPDFReader.Checked = True
      UseQSSPDFReader = False
    Catch ex As Exception
    End Try
  End Sub

  Private Sub mnuAccountSettings_Click(sender As Object, e As EventArgs) Handles mnuAccountSettings.Click
    ' The wait cursor works as a busy guard, so repeated clicks cannot open a second settings
    ' dialog. Finally restores the cursor even if the dialog throws.
    If Me.Cursor = Cursors.WaitCursor Then Exit Sub
    Try
      Cursor = Cursors.WaitCursor
      Using frmToClose As Form = New frmAccountSettings
        frmToClose.ShowDialog()
      End Using
    Catch ex As Exception

    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' The attachments submenu is reset to a single "Refresh List" item only in Queue mode, when the
  ''' server data type is not "MPE" and the selected requisition differs from _LastLoaded2Req.
  ''' </summary>
  Private Sub ContextMenu2_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenu2.Opening
    If Not EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
      If MainMode = LayoutMode.Queue Then
        If _LastLoaded2Req = QueueSelectedReq Then Exit Sub
        cmnuAttachments2.DropDownItems.Clear()
        CType(cmnuAttachments2.DropDownItems.Add("Refresh List", Nothing, AddressOf mnuRefreshList1_Click), ToolStripMenuItem).Name = "mnuRefreshList1"
      End If
    End If
  End Sub

  ''' <summary>
  ''' The same reset applies to the main context menu. It compares the last loaded PO and
  ''' requisition pair with the selection in the purchase order grid or the requisition grid,
  ''' depending on the mode, and leaves the menu alone when both match.
  ''' </summary>
  Private Sub ContextMenu1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenu1.Opening
    If Not EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
      If MainMode = LayoutMode.PurchaseOrder Then
        If _LastLoaded1PO = POGridSelectedPO And _LastLoaded1Req = POGridSelectedReq Then Exit Sub
        cmnuAttachments.DropDownItems.Clear()
        CType(cmnuAttachments.DropDownItems.Add("Refresh List", Nothing, AddressOf mnuRefreshList_Click), ToolStripMenuItem).Name = "mnuRefreshList"
      End If

      If MainMode = LayoutMode.Requisition Then
        If _LastLoaded1PO = ReqGridSelectedPO And _LastLoaded1Req = ReqGridSelectedReq Then Exit Sub
        cmnuAttachments.DropDownItems.Clear()
        CType(cmnuAttachments.DropDownItems.Add("Refresh List", Nothing, AddressOf mnuRefreshList_Click), ToolStripMenuItem).Name = "mnuRefreshList"
      End If
    End If
  End Sub

End Class
