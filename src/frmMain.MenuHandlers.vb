' Menu and toolbar click handlers for the main form. They build attachment drop-down menus from a
' viewer form's data set, check whether the user may view a requisition, switch profile and queue
' year, and open settings, copy, assign and help dialogs. Almost every handler uses the wait
' cursor as a busy flag: it returns at once if the cursor is already WaitCursor, sets it while
' working, and restores the default cursor in Finally. The two attachment-list handlers store
' viewer instances in _frmMenu1ForViewFiles and _frmMenu2ForViewFiles, and ShowSelectedAttachment
' later reads from those same instances. That viewer must therefore stay alive until the next
' refresh replaces it.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports System.Windows.Forms.ToolStripMenuItem

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements TELTANORSystem.TELTANORNetBase.ITerminator

#Region "Form Objects"
#End Region

#Region "Class Declarations"

#End Region

#Region "Form Procedures"
    ''' <summary>
    ''' Rebuilds the second attachment drop-down for the requisition selected in the queue. The
    ''' refresh entry is added back first, so it stays at position 0 and still points at this
    ''' handler. Each attachment item is then tagged with its row index in Table1, so a tag value is
    ''' one less than the item's position in the menu.
    ''' </summary>
    Private Sub mnuRefreshList1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefreshList1.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            cmnuAttachments2.DropDownItems.Clear()
            Dim oMainMenuRefresh As ToolStripMenuItem = DirectCast(cmnuAttachments2.DropDownItems.Add("Refresh List", Nothing, AddressOf mnuRefreshList1_Click), ToolStripMenuItem)
            oMainMenuRefresh.Name = "mnuRefreshList1"
            ContextMenu2.Show()
            cmnuAttachments2.ShowDropDown()

            ' A new viewer replaces the old one, and ShowSelectedAttachment reads from this
            ' instance later. Data is only requested in Queue mode. The literal "000000" is passed
            ' in the argument position where the PO goes in mnuRefreshList_Click, and the year
            ' comes from _QueueCurrentYear, which the year toggles set.
            _frmMenu2ForViewFiles = Nothing
            _frmMenu2ForViewFiles = New frmViewFilesQuick
            If MainMode = LayoutMode.Queue Then
                _frmMenu2ForViewFiles.GetAttachmentData(frmViewFilesQuick.FormMode.Requisition, QueueSelectedReq, "000000", UserDiNo, _QueueCurrentYear)
                _frmMenu2ForViewFiles.BindDataToGrid()
                _LastLoaded2Req = QueueSelectedReq
            End If


            With _frmMenu2ForViewFiles.AttachmentData
                ' The counter starts at -1 and is incremented before use, so the first row gets
                ' index 0. For example, the third row gets the name "mnuLoaded2Attach2" and the
                ' tag "2".
                Dim intCounter As Integer = -1
                Dim oMenu1Row As DataRow
                For Each oMenu1Row In .Attachment_DataSet.Tables("Table1").Rows
                    intCounter += 1
                    Dim strMenuTitle1 As String
                    Dim strMenuName1 As String
                    strMenuName1 = "mnuLoaded2Attach" & intCounter.ToString
                    strMenuTitle1 = oMenu1Row.Item("gDocType").ToString & " - " & oMenu1Row.Item("gDescription").ToString
                    ' Rows whose document type is exactly "*PO" or "*REQ" get a fixed title
                    ' instead of the usual "type - description" text.
                    If oMenu1Row.Item("gDocType").ToString = "*PO" Then strMenuTitle1 = "PO - *Traditional*"
                    If oMenu1Row.Item("gDocType").ToString = "*REQ" Then strMenuTitle1 = "REQ - *Traditional*"
                    Dim oNewMainMenuItem As ToolStripMenuItem = DirectCast(cmnuAttachments2.DropDownItems.Add(strMenuTitle1, Nothing, AddressOf ShowSelectedAttachment), ToolStripMenuItem)
                    oNewMainMenuItem.Tag = intCounter.ToString
                    oNewMainMenuItem.Name = strMenuName1
                Next
            End With

        Catch ex As Exception
            ' Any exception ends the handler with no message, and the Finally block still restores
            ' the cursor.
            Return
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as mnuRefreshList1_Click, but for the first attachment menu. It loads from the
    ''' PO grid or the requisition grid depending on MainMode. Items are named with the
    ''' "mnuLoaded1Attach" prefix, which ShowSelectedAttachment uses to send a click back to
    ''' _frmMenu1ForViewFiles.
    ''' </summary>
    Private Sub mnuRefreshList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefreshList.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            cmnuAttachments.DropDownItems.Clear()
            Dim oMainMenuRefresh As ToolStripMenuItem = DirectCast(cmnuAttachments.DropDownItems.Add("Refresh List", Nothing, AddressOf mnuRefreshList_Click), ToolStripMenuItem)
            oMainMenuRefresh.Name = "mnuRefreshList"
            ContextMenu1.Show()
            cmnuAttachments.ShowDropDown()

            _frmMenu1ForViewFiles = Nothing
            _frmMenu1ForViewFiles = New frmViewFilesQuick
            ' Only the PurchaseOrder and Requisition modes load data. In either mode, the
            ' requisition and PO that were loaded are saved in _LastLoaded1Req and _LastLoaded1PO.
            If MainMode = LayoutMode.PurchaseOrder Then
                _frmMenu1ForViewFiles.GetAttachmentData(frmViewFilesQuick.FormMode.PurchaseOrder, POGridSelectedReq, POGridSelectedPO, POSelectedDist, POSelectedFY)
                _frmMenu1ForViewFiles.BindDataToGrid()
                _LastLoaded1PO = POGridSelectedPO
                _LastLoaded1Req = POGridSelectedReq
            End If
            If MainMode = LayoutMode.Requisition Then
                _frmMenu1ForViewFiles.GetAttachmentData(frmViewFilesQuick.FormMode.Requisition, ReqGridSelectedReq, ReqGridSelectedPO, ReqSelectedDist, ReqSelectedFY)
                _frmMenu1ForViewFiles.BindDataToGrid()
                _LastLoaded1PO = ReqGridSelectedPO
                _LastLoaded1Req = ReqGridSelectedReq
            End If

            With _frmMenu1ForViewFiles.AttachmentData
                Dim intCounter As Integer = -1
                Dim oMenu1Row As DataRow
                For Each oMenu1Row In .Attachment_DataSet.Tables("Table1").Rows
                    intCounter += 1
                    Dim strMenuTitle1 As String
                    Dim strMenuName1 As String
                    strMenuName1 = "mnuLoaded1Attach" & intCounter.ToString
                    strMenuTitle1 = oMenu1Row.Item("gDocType").ToString & " - " & oMenu1Row.Item("gDescription").ToString
                    If oMenu1Row.Item("gDocType").ToString = "*PO" Then strMenuTitle1 = "PO - *Traditional*"
                    If oMenu1Row.Item("gDocType").ToString = "*REQ" Then strMenuTitle1 = "REQ - *Traditional*"
                    Dim oNewMainMenuItem As ToolStripMenuItem = DirectCast(cmnuAttachments.DropDownItems.Add(strMenuTitle1, Nothing, AddressOf ShowSelectedAttachment), ToolStripMenuItem)
                    oNewMainMenuItem.Tag = intCounter.ToString
                    oNewMainMenuItem.Name = strMenuName1
                Next
            End With

        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shared click target for every generated attachment item. The item's Tag string is converted
    ''' back to the row index, and the index is passed to whichever viewer built that menu.
    ''' </summary>
    Private Sub ShowSelectedAttachment(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim oSelectedAttachMenuItem As ToolStripMenuItem
            oSelectedAttachMenuItem = TryCast(sender, ToolStripMenuItem)
            If oSelectedAttachMenuItem Is Nothing Then Return
            Dim i As Integer = CInt(oSelectedAttachMenuItem.Tag)
            ' "mnuLoaded1Attach" is exactly 16 characters, so this compares the whole prefix. Any
            ' other name, including the "mnuLoaded2Attach" items, is sent to the second viewer.
            If Mid(oSelectedAttachMenuItem.Name, 1, 16) = "mnuLoaded1Attach" Then
                _frmMenu1ForViewFiles.DisplaySelectedFile(i)
            Else
                _frmMenu2ForViewFiles.DisplaySelectedFile(i)
            End If

        Catch ex As Exception
            ' Unlike most handlers here, this one shows a failure to the user in a message box. A
            ' failure can come from a Tag that does not convert to an integer or from the display
            ' call.
            MsgBox(ex.Message, , "View Attachment")
        End Try

    End Sub

    ''' <summary>
    ''' Records "Q" as the startup screen and clears the check marks on the requisition and PO
    ''' startup items. The two handlers below do the same with "R" and "P".
    ''' </summary>
    Private Sub mnuStartupQueue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStartupQueue.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            mnuStartupReqs.Checked = False
            mnuStartupPOs.Checked = False
            DefaultStartUpScreen = "Q"
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuStartupReqs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStartupReqs.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            mnuStartupQueue.Checked = False
            mnuStartupPOs.Checked = False
            DefaultStartUpScreen = "R"
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuStartupPOs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStartupPOs.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            mnuStartupQueue.Checked = False
            mnuStartupReqs.Checked = False
            DefaultStartUpScreen = "P"
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens a read-only view of the requisition in the selected row of grdReqResults. Columns 11,
    ''' 12 and 1 supply the year, site and requisition number, and all three are passed to
    ''' RequisitionRecord.
    ''' </summary>
    Private Sub cmnuShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuShow.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Dim strSelectedYear As String
            Dim strSelectedSite As String
            Dim strSelectedRequisitionNumber As String
            Cursor = Cursors.WaitCursor

            Dim oRqMg As New Requisition

            strSelectedYear = grdReqResults.GetCellValue(11, grdReqResults.RowIndex).ToString
            strSelectedSite = grdReqResults.GetCellValue(12, grdReqResults.RowIndex).ToString
            strSelectedRequisitionNumber = grdReqResults.GetCellValue(1, grdReqResults.RowIndex).ToString
            ' A row whose requisition number is the literal "000000" is ignored and nothing opens.
            If strSelectedRequisitionNumber = "000000" Then
                Return
            End If

            oRqMg.RequisitionRecord(strSelectedYear, strSelectedSite, strSelectedRequisitionNumber, "000000")
            ' The requisition record is loaded before any checks, so that both the voided test and
            ' the site tests use oRqMg.Site and the flags from the record.
            If oRqMg.IsVoidedRequisition Then
                MsgBox("This requisition has been voided.", , "Requisition Entry")
                Return
            End If

            ' Routing superusers skip all the site checks. For other users, three separate tests
            ' can refuse access. A logon-site user must be on the requisition's own site. A
            ' remote-entry user with no site table and no remote override must also be on that
            ' site. When a site table exists and the site is not valid in it, only a remote-entry
            ' user with the override gets through.
            If Not booRoutingSuperuser Then
                If _USERSEC_GUIPURCH.LogonSiteUser Then
                    If Not UserSite = oRqMg.Site Then
                        MsgBox("You are not authorized to view Requisitions from this site.", , "Requisition Entry")
                        Return
                    End If
                End If

                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    If Not _USERSEC_PXSITE.SiteTableFilled Then
                        If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                            If Not UserSite = oRqMg.Site Then
                                MsgBox("You are not authorized to view Requisitions from this site.", , "Requisition Entry")
                                Return
                            End If
                        End If
                    End If
                End If

                If _USERSEC_PXSITE.SiteTableFilled Then
                    If Not _USERSEC_PXSITE.ValidSite(oRqMg.Site) Then
                        If _USERSEC_GUIPURCH.RemoteEntryUser Then
                            If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                                MsgBox("You are not authorized to view Requisitions from this site.", , "Requisition Entry")
                                ' The two refusal paths in this block clean up differently: the
                                ' remote-user path re-enables the form, while the other path calls
                                ' EnableDisableFields.
                                Me.Enabled = True
                                Return
                            End If
                        Else
                            MsgBox("You are not authorized to view Requisitions from this site.", , "Requisition Entry")
                            EnableDisableFields()
                            Return
                        End If
                    End If
                End If
            End If

            ' The viewer is shown modally with the loaded Requisition object. The cursor stays
            ' WaitCursor until the dialog closes and Finally runs.
            _frmShow = New frmShow("frmRQInspect", oRqMg)
            _frmShow.ShowDialog(Me)

        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Only re-applies field enabled states through EnableDisableFields, inside the usual
    ''' busy-cursor guard.
    ''' </summary>
    Private Sub mnuQueueLegend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuQueueLegend.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            EnableDisableFields()
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows the column settings dialog modally, then copies each Queue*Column setting onto the
    ''' queue grid's column visibility. Changes made during the dialog take effect as soon as it
    ''' closes.
    ''' </summary>
    Private Sub mnuQueueGridColumnSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuQueueGridColumnSettings.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor

            Dim oFrmGridColumnSettings As New frmGridColumnSettings
            oFrmGridColumnSettings.ShowDialog(Me)

            With grdQueueResults
                .Columns("Se").Visible = QueueSEColumn
                .Columns("Req#").Visible = QueueReqColumn
                .Columns("Vendor").Visible = QueueVenColumn
                .Columns("Amount").Visible = QueueAmtColumn
                .Columns("Date Added").Visible = QueueDateAddColumn
                .Columns("Del By").Visible = QueueDelByColumn
                .Columns("Subt By").Visible = QueueSubtByColumn
                .Columns("Site").Visible = QueueSiteColumn
                .Columns("Commodity").Visible = QueueCommColumn
                .Columns("PO").Visible = QueuePOColumn
                .Columns("NT").Visible = QueueAppNoteColumn
                .Columns("RQ").Visible = QueueRQNoteColumn

                ' The "AT" column is only touched when the server data type, trimmed, equals
                ' "QDBI". Otherwise its visibility is left as it was.
                If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
                    .Columns("AT").Visible = QueueATColumn
                End If

                .Columns("QueueName").Visible = QueueNameColumn

                ' The "Notes" column is likewise only updated when MustChangeOnRefer is set.
                If _UsersecRQRQMG.MustChangeOnRefer Then
                    .Columns("Notes").Visible = QueueSpecNotesColumn
                End If

                .Columns("Date Queued").Visible = QueueDateQueuedColumn
                .Columns("PO Type").Visible = QueuePOTypeColumn

                .Columns("Desc").Visible = QueueDescColumn


            End With

        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Opens the general grid settings dialog modally. Nothing is applied to the grids here once it
    ''' closes.
    ''' </summary>
    Private Sub mnuGridSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGridSettings.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            Dim oFrmGridSetting As New frmGridSetting
            oFrmGridSetting.ShowDialog(Me)
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the full attachment viewer form modally. This is separate from the quick viewers
    ''' behind the attachment drop-downs.
    ''' </summary>
    Private Sub mnuViewAttachments_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewAttachments.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            Dim frmVF As New frmViewFiles
            frmVF.ShowDialog(Me)
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Asks the help system to open the user guide in manual mode, passing an empty key string and
    ''' key type NONE.
    ''' </summary>
    Private Sub tsmTELTANORManual_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmTELTANORManual.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            HelpAddRequest(HelpDialogModeNET.MANUAL, HelpManualsNET.PurchOrd_User_Guide, "", HelpKeyTypeNET.NONE)
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Switches the queue to the current year and reloads it. The form is disabled while
    ''' RefreshQueue runs. Finally re-enables it, so an exception cannot leave the form disabled.
    ''' The chosen year also feeds the queue attachment lookup in mnuRefreshList1_Click.
    ''' </summary>
    Private Sub mnuToggleYear1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToggleYear1.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            Me.Enabled = False
            mnuToggleYear1.Checked = True
            mnuToggleYear2.Checked = False
            _QueueCurrentYear = DIYRPOXDSecurity.CurrentYear
            RefreshQueue()
            Me.Enabled = True
        Catch ex As Exception
            Return
        Finally
            Me.Enabled = True
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as mnuToggleYear1_Click, but uses the toggle year and moves the check mark to
    ''' the second item.
    ''' </summary>
    Private Sub mnuToggleYear2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToggleYear2.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            Me.Enabled = False
            mnuToggleYear1.Checked = False
            mnuToggleYear2.Checked = True
            _QueueCurrentYear = DIYRPOXDSecurity.ToggleYear
            RefreshQueue()
            Me.Enabled = True
        Catch ex As Exception
            Return
        Finally
            Me.Enabled = True
            Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region "Queue Event Procedures"

    ''' <summary>
    ''' Handles the menu, toolbar and context-menu Cancel commands. A "W" error type first shows a
    ''' warning that the user can back out of. The cancel only goes ahead when
    ''' QueueRowSelected(True) reports that a queue row is selected.
    ''' </summary>
    Private Sub mnuCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCancel.Click, tsbCancel.Click, cmnuCancel.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            ' The warning is shown before the wait cursor is set, so the dialog appears with the
            ' normal cursor.
            If DIYRPOXDSecurity.QueueMangErrorType = "W" Then
                If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Queue Warning") = MsgBoxResult.Cancel Then
                    Return
                End If
            End If
            Cursor = Cursors.WaitCursor
            If Not QueueRowSelected(True) Then Return
            CancelRequisition()
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Profile Event Procedure"
    ''' <summary>
    ''' Tries to switch to profile 1 through the server and changes nothing if the switch is not
    ''' allowed. Check marks, routing status, the queue, the status strip and field states are only
    ''' refreshed after the switch succeeds. The profile 2 and 3 handlers follow the same steps.
    ''' </summary>
    Private Sub mnuProfile1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProfile1.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            If GlobalServerCalls.CanSwitchProfile(_MySocketProxy, 1) Then
                mnuProfile1.Checked = True
                mnuProfile2.Checked = False
                mnuProfile3.Checked = False
                ' booRoutingSuperuser is read after RoutingStatus runs, so whether the queue
                ' reloads depends on the value that call leaves in it.
                RoutingStatus()
                If booRoutingSuperuser Then GetQueueRecords()
                _SSManager.setUsersecString(StatusStripDisplayLine())
                EnableDisableFields()
            End If
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuProfile2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProfile2.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            If GlobalServerCalls.CanSwitchProfile(_MySocketProxy, 2) Then
                mnuProfile1.Checked = False
                mnuProfile2.Checked = True
                mnuProfile3.Checked = False
                RoutingStatus()
                If booRoutingSuperuser Then GetQueueRecords()
                _SSManager.setUsersecString(StatusStripDisplayLine())
                EnableDisableFields()
            End If
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuProfile3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProfile3.Click
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            If GlobalServerCalls.CanSwitchProfile(_MySocketProxy, 3) Then
                mnuProfile1.Checked = False
                mnuProfile2.Checked = False
                mnuProfile3.Checked = True
                RoutingStatus()
                If booRoutingSuperuser Then GetQueueRecords()
                _SSManager.setUsersecString(StatusStripDisplayLine())
                EnableDisableFields()
            End If
        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Requisition Event Procedures"
    ''' <summary>
    ''' The add warning is checked before the Try block and before the wait cursor is set.
    ''' Cancelling that warning leaves the cursor as it was.
    ''' </summary>
    Private Sub mnuCopyReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyReq.Click
        If Cursor = Cursors.WaitCursor Then Return
        If DIYRPOXDSecurity.CanAddReqErrorType = "W" Then
            If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Add Warning") = MsgBoxResult.Cancel Then
                Return
            End If
        End If

        Try
            Cursor = Cursors.WaitCursor

            _frmCopyReq = New frmCopyReq

            ' booCopyEditFirst and HoldCopyReq are cleared before the copy dialog opens. That way,
            ' only what the dialog sets during this run decides whether the add-mode inspect form
            ' opens next.
            booCopyEditFirst = False
            HoldCopyReq = Nothing

            ' Exceptions from the dialog are caught here and ignored, so the follow-up step and
            ' the reset below still run.
            Try
                _frmCopyReq.ShowDialog(Me)
            Catch ex As Exception

            End Try

            If booCopyEditFirst Then
                ' The inspect form opens in add mode with a single-space key. It opens only when
                ' the copy dialog left booCopyEditFirst set.
                _frmRQInspect = New frmRQInspect(DATA_FORM_MODE.ADD_MODE, " ")
                Try
                    _frmRQInspect.ShowDialog(Me)
                Catch ex As Exception

                End Try

            End If

            ' Both values are cleared again afterwards, so a later copy does not start from this
            ' run's state.
            booCopyEditFirst = False
            HoldCopyReq = Nothing

        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the dialog for assigning POs to several requisitions at once, after the same optional
    ''' warning flow used for requisition changes. Exceptions raised inside the dialog are caught
    ''' and ignored in the inner Try.
    ''' </summary>
    Private Sub mnuAssignPOs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAssignPOs.Click

        If Cursor = Cursors.WaitCursor Then Return

        Try
            If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
                If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then
                    Return
                End If
            End If

            Cursor = Cursors.WaitCursor

            Dim oFrmAssignMultiPO As New frmAssignMultiPO
            Try
                oFrmAssignMultiPO.ShowDialog(Me)
            Catch ex As Exception

            End Try


        Catch ex As Exception
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
