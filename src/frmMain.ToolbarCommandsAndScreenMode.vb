Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements ITerminator

    ''' <summary>
    ''' The status strip's message panel, created by setUpStatusStrips.
    ''' </summary>
    Private _tslStatus As ToolStripStatusLabel

    ''' <summary>
    ''' Height of the queue legend panel (PanelQueue) at the bottom of grpQueue, as laid out in the
    ''' designer. The queue grid panel takes the rest of the group.
    ''' </summary>
    Private Const LegendPanelHeight As Integer = 194
    Private Const QueuePanelGap As Integer = 6
    Private Const QueueGroupBottomMargin As Integer = 10

    ''' <summary>
    ''' The master files read into the PO type and buyer tables (LoadMFIntoDataSet).
    ''' </summary>
    Private Const MF_PO_TYPE As String = "M_PO_TYPE"
    Private Const MF_BUYER_MASTER As String = "M_BUYER_MASTER"

#Region "Selected Row Properties"

    ''' <summary>
    ''' Text of a cell in the current row of a grid, or "" when the grid has no current row.
    ''' </summary>
    Private Function SelectedCellText(ByVal theGrid As TELTANORGridNET, ByVal intColumn As Integer) As String
        Try
            If theGrid.RowIndex < 0 Then Return ""
            Dim value As Object = theGrid.GetCellValue(intColumn, theGrid.RowIndex)
            If IsNothing(value) Then Return ""
            Return value.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes a cell in the current row of a grid. Nothing is written when the grid has no current
    ''' row.
    ''' </summary>
    Private Sub SetSelectedCellText(ByVal theGrid As TELTANORGridNET, ByVal intColumn As Integer, ByVal strValue As String)
        Try
            If theGrid.RowIndex < 0 Then Exit Sub
            theGrid.SetCellValue(intColumn, theGrid.RowIndex, strValue)
        Catch ex As Exception
        End Try
    End Sub

    'Queue grid (the current row is the selected one; QueueRowSelected moves to the first checked row)
    Public ReadOnly Property QueueSelectedReq() As String
        Get
            Return SelectedCellText(grdQueueResults, CReqNumber)
        End Get
    End Property

    ''' <summary>
    ''' The 18-character routing key (sequence and suffix) of the selected queue row.
    ''' </summary>
    Public ReadOnly Property QueueSelectedSeqSuf() As String
        Get
            Return SelectedCellText(grdQueueResults, CRoutingSeqSuf)
        End Get
    End Property

    Public ReadOnly Property QueueSelectedVenName() As String
        Get
            Return SelectedCellText(grdQueueResults, CVendorName)
        End Get
    End Property

    Public ReadOnly Property QueuePOAssignFlag() As String
        Get
            Return SelectedCellText(grdQueueResults, CPOAssignFlag)
        End Get
    End Property

    Public ReadOnly Property QueueReqReferredFlag() As String
        Get
            Return SelectedCellText(grdQueueResults, CReferredFlag)
        End Get
    End Property

    ''' <summary>
    ''' The year the queue is shown for (the user's year, or the year picked with Toggle Year).
    ''' </summary>
    Public ReadOnly Property QueueCurrentYear() As String
        Get
            Return _QueueCurrentYear
        End Get
    End Property

    'Purchase order grid
    Public ReadOnly Property POGridSelectedPO() As String
        Get
            Return SelectedCellText(grdPOResults, POGPONumber)
        End Get
    End Property

    Public ReadOnly Property POGridSelectedReq() As String
        Get
            Return SelectedCellText(grdPOResults, POGReqNumber)
        End Get
    End Property

    Public ReadOnly Property POSelectedDist() As String
        Get
            Return SelectedCellText(grdPOResults, POGDistrict)
        End Get
    End Property

    Public ReadOnly Property POSelectedFY() As String
        Get
            Return SelectedCellText(grdPOResults, POGFY)
        End Get
    End Property

    ''' <summary>
    ''' The amount shown for the selected PO. The inspect form sets it to the new PO total after an
    ''' account line changes.
    ''' </summary>
    Public Property PurchaseOrderUpdateAmount() As String
        Get
            Return SelectedCellText(grdPOResults, POGAmount)
        End Get
        Set(ByVal Value As String)
            SetSelectedCellText(grdPOResults, POGAmount, Value)
        End Set
    End Property

    'Requisition grid
    ''' <summary>
    ''' The PO number of the selected requisition. The inspect form sets it when it assigns a PO
    ''' number.
    ''' </summary>
    Public Property ReqGridSelectedPO() As String
        Get
            Return SelectedCellText(grdReqResults, RQGPONumber)
        End Get
        Set(ByVal Value As String)
            SetSelectedCellText(grdReqResults, RQGPONumber, Value)
        End Set
    End Property

    Public ReadOnly Property ReqGridSelectedReq() As String
        Get
            Return SelectedCellText(grdReqResults, RQGReqNumber)
        End Get
    End Property

    Public ReadOnly Property ReqSelectedDist() As String
        Get
            Return SelectedCellText(grdReqResults, RQGDistrict)
        End Get
    End Property

    Public ReadOnly Property ReqSelectedFY() As String
        Get
            Return SelectedCellText(grdReqResults, RQGFY)
        End Get
    End Property

#End Region

#Region "Queue Grid Checked Rows"

    ''' <summary>
    ''' Index of the first queue row whose check box (column 0) is set, or -1 when none is.
    ''' </summary>
    Public Function GridFirstCheckedRow() As Integer
        GridFirstCheckedRow = -1
        grdQueueResults.EndEdit()
        Try
            Dim i As Integer = 0
            For i = 0 To grdQueueResults.RowCount - 1
                If CBool(grdQueueResults.GetCellValue(0, i)) Then
                    Return i
                End If
            Next
        Catch ex As Exception
            'do nothing
        End Try
    End Function

    ''' <summary>
    ''' Index of the last queue row whose check box (column 0) is set, or -1 when none is.
    ''' </summary>
    Public Function GridLastCheckedRow() As Integer
        GridLastCheckedRow = -1
        grdQueueResults.EndEdit()
        Try
            Dim i As Integer = 0
            For i = grdQueueResults.RowCount - 1 To 0 Step -1
                If CBool(grdQueueResults.GetCellValue(0, i)) Then
                    Return i
                End If
            Next
        Catch ex As Exception
            'do nothing
        End Try
    End Function

#End Region

#Region "Status Strip and Caption"

    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORStatusStripMode.Normal, DATA_FORM_MODE.NONE)
        _tslStatus = _SSManager.MessagePanel
    End Sub

    ''' <summary>
    ''' Shows a message in the status strip. Other forms call it through EntryPoint._mainForm.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String)
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    Private Sub BuildFormCaption()
        CoreRoutines.SetupFormCaption(Me, "Purchase Orders / Requisitions", UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
    End Sub

#End Region

#Region "Settings"

    ''' <summary>
    ''' The user settings as they are before anything is saved (and after Clear Settings on Exit).
    ''' </summary>
    Private Sub SetDefaultSettings()
        ViewQueueGrid = ""
        DefaultStartUpScreen = ""
        NumberOfAccts = 10
        NumberOfCodes = 10
        LoadPseudoAtTop = True
        LoadAccountAtTop = True
        UseQSSPDFReader = True
        QueueSEColumn = True
        QueueReqColumn = True
        QueueVenColumn = True
        QueueDescColumn = True
        QueueAmtColumn = True
        QueueDateAddColumn = True
        QueueDelByColumn = True
        QueueSubtByColumn = True
        QueueSiteColumn = True
        QueueCommColumn = True
        QueuePOColumn = True
        QueueAppNoteColumn = True
        QueueRQNoteColumn = True
        QueueATColumn = True
        QueueNameColumn = True
        QueueSpecNotesColumn = True
        QueueDateQueuedColumn = True
        QueuePOTypeColumn = True
        POQuickPeakSettings = ""
        NotesBackColor = Color.LightYellow
        NotesFontColor = Color.Black
        AttachBackColor = Color.LightCyan
        AttachFontColor = Color.Black
        NandABackColor = Color.LightGreen
        NandAFontColor = Color.Black
        __FavoriteAccounts.Clear()
        __FavoritePseudo.Clear()
        __mruAccounts.Clear()
        __mruPseudo.Clear()
    End Sub

    ''' <summary>
    ''' Reads the user settings saved by SaveSettings. A setting that was never saved keeps its
    ''' default.
    ''' </summary>
    Private Sub LoadSettings()
        SaveCustomSettings.LoadFormSettings(Me, 862, 729, "")

        SetDefaultSettings()
        Try
            ViewQueueGrid = ReadSetting("ViewQueueGrid", ViewQueueGrid)
            DefaultStartUpScreen = ReadSetting("DefaultStartUpScreen", DefaultStartUpScreen)
            NumberOfAccts = CInt(ReadSetting("NumberOfAccts", NumberOfAccts.ToString))
            NumberOfCodes = CInt(ReadSetting("NumberOfCodes", NumberOfCodes.ToString))
            LoadPseudoAtTop = ReadSetting("LoadPseudoAtTop", BooleanToHPYesNo(LoadPseudoAtTop)) = "Y"
            LoadAccountAtTop = ReadSetting("LoadAccountAtTop", BooleanToHPYesNo(LoadAccountAtTop)) = "Y"
            UseQSSPDFReader = ReadSetting("UseQSSPDFReader", BooleanToHPYesNo(UseQSSPDFReader)) = "Y"
            QueueSEColumn = ReadSetting("QueueSEColumn", BooleanToHPYesNo(QueueSEColumn)) = "Y"
            QueueReqColumn = ReadSetting("QueueReqColumn", BooleanToHPYesNo(QueueReqColumn)) = "Y"
            QueueVenColumn = ReadSetting("QueueVenColumn", BooleanToHPYesNo(QueueVenColumn)) = "Y"
            QueueDescColumn = ReadSetting("QueueDescColumn", BooleanToHPYesNo(QueueDescColumn)) = "Y"
            QueueAmtColumn = ReadSetting("QueueAmtColumn", BooleanToHPYesNo(QueueAmtColumn)) = "Y"
            QueueDateAddColumn = ReadSetting("QueueDateAddColumn", BooleanToHPYesNo(QueueDateAddColumn)) = "Y"
            QueueDelByColumn = ReadSetting("QueueDelByColumn", BooleanToHPYesNo(QueueDelByColumn)) = "Y"
            QueueSubtByColumn = ReadSetting("QueueSubtByColumn", BooleanToHPYesNo(QueueSubtByColumn)) = "Y"
            QueueSiteColumn = ReadSetting("QueueSiteColumn", BooleanToHPYesNo(QueueSiteColumn)) = "Y"
            QueueCommColumn = ReadSetting("QueueCommColumn", BooleanToHPYesNo(QueueCommColumn)) = "Y"
            QueuePOColumn = ReadSetting("QueuePOColumn", BooleanToHPYesNo(QueuePOColumn)) = "Y"
            QueueAppNoteColumn = ReadSetting("QueueAppNoteColumn", BooleanToHPYesNo(QueueAppNoteColumn)) = "Y"
            QueueRQNoteColumn = ReadSetting("QueueRQNoteColumn", BooleanToHPYesNo(QueueRQNoteColumn)) = "Y"
            QueueATColumn = ReadSetting("QueueATColumn", BooleanToHPYesNo(QueueATColumn)) = "Y"
            QueueNameColumn = ReadSetting("QueueNameColumn", BooleanToHPYesNo(QueueNameColumn)) = "Y"
            QueueSpecNotesColumn = ReadSetting("QueueSpecNotesColumn", BooleanToHPYesNo(QueueSpecNotesColumn)) = "Y"
            QueueDateQueuedColumn = ReadSetting("QueueDateQueuedColumn", BooleanToHPYesNo(QueueDateQueuedColumn)) = "Y"
            QueuePOTypeColumn = ReadSetting("QueuePOTypeColumn", BooleanToHPYesNo(QueuePOTypeColumn)) = "Y"
            POQuickPeakSettings = ReadSetting("POQuickPeakSettings", POQuickPeakSettings)
            NotesBackColor = Color.FromArgb(CInt(ReadSetting("NotesBackColor", NotesBackColor.ToArgb.ToString)))
            NotesFontColor = Color.FromArgb(CInt(ReadSetting("NotesFontColor", NotesFontColor.ToArgb.ToString)))
            AttachBackColor = Color.FromArgb(CInt(ReadSetting("AttachBackColor", AttachBackColor.ToArgb.ToString)))
            AttachFontColor = Color.FromArgb(CInt(ReadSetting("AttachFontColor", AttachFontColor.ToArgb.ToString)))
            NandABackColor = Color.FromArgb(CInt(ReadSetting("NandABackColor", NandABackColor.ToArgb.ToString)))
            NandAFontColor = Color.FromArgb(CInt(ReadSetting("NandAFontColor", NandAFontColor.ToArgb.ToString)))
            ReadSettingList("FavoriteAccounts", __FavoriteAccounts)
            ReadSettingList("FavoritePseudo", __FavoritePseudo)
            ReadSettingList("MRUAccounts", __mruAccounts)
            ReadSettingList("MRUPseudo", __mruPseudo)
        Catch ex As Exception
            'A setting that does not convert keeps the value it had; the ones after it keep their defaults
        End Try

        mnuQSSPDFReader.Checked = UseQSSPDFReader
        mnuClassicPDFReader.Checked = Not UseQSSPDFReader
        mnuStartupQueue.Checked = (DefaultStartUpScreen = "Q")
        mnuStartupReqs.Checked = (DefaultStartUpScreen = "R")
        mnuStartupPOs.Checked = (DefaultStartUpScreen = "P")
    End Sub

    ''' <summary>
    ''' Saves the user settings and the size of the form and of its grids. With Clear Settings on
    ''' Exit chosen, the defaults are saved instead.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If ClearSettingsOnExit Then
                SetDefaultSettings()
            Else
                If mnuQueueLegend.Checked Then ViewQueueGrid = "Y" Else ViewQueueGrid = "N"
                POQuickPeakSettings = _POQuickViewInfo.ToString
            End If

            SaveCustomSettings.SaveFormSettings(Me, "")
            SaveCustomSettings.SaveGridSettings(grdPOResults, True, True, True, "POGrid")
            SaveCustomSettings.SaveGridSettings(grdReqResults, True, True, True, "RQGrid")
            SaveCustomSettings.SaveGridSettings(grdQueueResults, True, True, True, "QueueGrid")
            SaveCustomSettings.SaveGridSettings(grdLegend, True, True, True, "LegendGrid")

            WriteSetting("ViewQueueGrid", ViewQueueGrid)
            WriteSetting("DefaultStartUpScreen", DefaultStartUpScreen)
            WriteSetting("NumberOfAccts", NumberOfAccts.ToString)
            WriteSetting("NumberOfCodes", NumberOfCodes.ToString)
            WriteSetting("LoadPseudoAtTop", BooleanToHPYesNo(LoadPseudoAtTop))
            WriteSetting("LoadAccountAtTop", BooleanToHPYesNo(LoadAccountAtTop))
            WriteSetting("UseQSSPDFReader", BooleanToHPYesNo(UseQSSPDFReader))
            WriteSetting("QueueSEColumn", BooleanToHPYesNo(QueueSEColumn))
            WriteSetting("QueueReqColumn", BooleanToHPYesNo(QueueReqColumn))
            WriteSetting("QueueVenColumn", BooleanToHPYesNo(QueueVenColumn))
            WriteSetting("QueueDescColumn", BooleanToHPYesNo(QueueDescColumn))
            WriteSetting("QueueAmtColumn", BooleanToHPYesNo(QueueAmtColumn))
            WriteSetting("QueueDateAddColumn", BooleanToHPYesNo(QueueDateAddColumn))
            WriteSetting("QueueDelByColumn", BooleanToHPYesNo(QueueDelByColumn))
            WriteSetting("QueueSubtByColumn", BooleanToHPYesNo(QueueSubtByColumn))
            WriteSetting("QueueSiteColumn", BooleanToHPYesNo(QueueSiteColumn))
            WriteSetting("QueueCommColumn", BooleanToHPYesNo(QueueCommColumn))
            WriteSetting("QueuePOColumn", BooleanToHPYesNo(QueuePOColumn))
            WriteSetting("QueueAppNoteColumn", BooleanToHPYesNo(QueueAppNoteColumn))
            WriteSetting("QueueRQNoteColumn", BooleanToHPYesNo(QueueRQNoteColumn))
            WriteSetting("QueueATColumn", BooleanToHPYesNo(QueueATColumn))
            WriteSetting("QueueNameColumn", BooleanToHPYesNo(QueueNameColumn))
            WriteSetting("QueueSpecNotesColumn", BooleanToHPYesNo(QueueSpecNotesColumn))
            WriteSetting("QueueDateQueuedColumn", BooleanToHPYesNo(QueueDateQueuedColumn))
            WriteSetting("QueuePOTypeColumn", BooleanToHPYesNo(QueuePOTypeColumn))
            WriteSetting("POQuickPeakSettings", POQuickPeakSettings)
            WriteSetting("NotesBackColor", NotesBackColor.ToArgb.ToString)
            WriteSetting("NotesFontColor", NotesFontColor.ToArgb.ToString)
            WriteSetting("AttachBackColor", AttachBackColor.ToArgb.ToString)
            WriteSetting("AttachFontColor", AttachFontColor.ToArgb.ToString)
            WriteSetting("NandABackColor", NandABackColor.ToArgb.ToString)
            WriteSetting("NandAFontColor", NandAFontColor.ToArgb.ToString)
            WriteSetting("FavoriteAccounts", String.Join("|", __FavoriteAccounts.ToArray))
            WriteSetting("FavoritePseudo", String.Join("|", __FavoritePseudo.ToArray))
            WriteSetting("MRUAccounts", String.Join("|", __mruAccounts.ToArray))
            WriteSetting("MRUPseudo", String.Join("|", __mruPseudo.ToArray))

            QSSXDSProxy.UpdateSettings()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A setting of this program's GENERAL section, or strDefault when it was never saved.
    ''' </summary>
    Private Function ReadSetting(ByVal strKey As String, ByVal strDefault As String) As String
        Dim strValue As String = QSSXDSProxy.SettingValue("GENERAL", strKey, strDefault)
        If IsNothing(strValue) OrElse strValue.Trim = "" Then Return strDefault
        Return strValue.Trim
    End Function

    ''' <summary>
    ''' Fills a list from a setting saved as its entries joined by "|".
    ''' </summary>
    Private Sub ReadSettingList(ByVal strKey As String, ByVal theList As List(Of String))
        Dim strValue As String = ReadSetting(strKey, "")
        If strValue = "" Then Exit Sub
        theList.Clear()
        For Each strEntry As String In strValue.Split("|"c)
            If strEntry.Trim <> "" Then theList.Add(strEntry)
        Next
    End Sub

    Private Sub WriteSetting(ByVal strKey As String, ByVal strValue As String)
        If IsNothing(strValue) Then strValue = ""
        QSSXDSProxy.AddSettingsUpdate("GENERAL", strKey, strValue, strKey, False)
    End Sub

#End Region

#Region "Screen Mode"

    ''' <summary>
    ''' Picks the screen the form starts on: the user's Default Startup Screen choice, else the
    ''' start-up screen of the user's GUIPURCH security. A screen the user may not use is skipped
    ''' for the next one allowed (Requisitions, Purchase Orders, Queue Management).
    ''' </summary>
    Private Sub SetupScreenMode()
        Dim strStartUp As String = DefaultStartUpScreen
        If IsNothing(strStartUp) OrElse strStartUp.Trim = "" Then strStartUp = _USERSEC_GUIPURCH.StartUpScreen

        tsbQueueMgt.Visible = _USERSEC_GUIPURCH.QueueManagementEnabled
        tsbRequisition.Visible = _USERSEC_GUIPURCH.RequistionsEnabled
        tsbPurchaseOrder.Visible = _USERSEC_GUIPURCH.PurchaseOrdersEnabled

        If strStartUp = "Q" AndAlso _USERSEC_GUIPURCH.QueueManagementEnabled Then
            MainMode = LayoutMode.Queue
        ElseIf strStartUp = "P" AndAlso _USERSEC_GUIPURCH.PurchaseOrdersEnabled Then
            MainMode = LayoutMode.PurchaseOrder
        ElseIf _USERSEC_GUIPURCH.RequistionsEnabled Then
            MainMode = LayoutMode.Requisition
        ElseIf _USERSEC_GUIPURCH.PurchaseOrdersEnabled Then
            MainMode = LayoutMode.PurchaseOrder
        Else
            MainMode = LayoutMode.Queue
        End If

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Shows the panels of the current screen mode and enables the commands that apply to it, to
    ''' its grid's rows and to the user's security. It also lays out the queue legend, so it runs
    ''' again after a resize and after View Queue Legend is toggled.
    ''' </summary>
    Public Sub EnableDisableFields()
        Try
            Dim booQueueMode As Boolean = (MainMode = LayoutMode.Queue)
            Dim booReqMode As Boolean = (MainMode = LayoutMode.Requisition)
            Dim booPOMode As Boolean = (MainMode = LayoutMode.PurchaseOrder)
            Dim booCanUpdate As Boolean = (__GlobalSecurityFlag <> "R")
            Dim booQueueActions As Boolean = booCanUpdate AndAlso (DIYRPOXDSecurity.QueueMangErrorType = "W" OrElse DIYRPOXDSecurity.QueueMangErrorType = "Y")
            Dim booCanAddReq As Boolean = booCanUpdate AndAlso (DIYRPOXDSecurity.CanAddReqErrorType = "W" OrElse DIYRPOXDSecurity.CanAddReqErrorType = "Y")
            Dim booCanUpdateReq As Boolean = booCanUpdate AndAlso (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y")

            Dim booHasRows As Boolean = False
            If booQueueMode Then booHasRows = (grdQueueResults.RowCount > 0)
            If booReqMode Then booHasRows = (grdReqResults.RowCount > 0)
            If booPOMode Then booHasRows = (grdPOResults.RowCount > 0)

            'Screen mode buttons
            tsbQueueMgt.Checked = booQueueMode
            tsbRequisition.Checked = booReqMode
            tsbPurchaseOrder.Checked = booPOMode

            'Panels of the screen mode
            grpQueue.Visible = booQueueMode
            grpResults.Visible = Not booQueueMode
            TeltanorRequisitionLayout1.Visible = booReqMode
            grdReqResults.Visible = booReqMode
            TeltanorPurchaseOrderLayout1.Visible = booPOMode
            grdPOResults.Visible = booPOMode

            'Queue legend below the queue grid
            PanelQueuelbl.Visible = mnuQueueLegend.Checked
            PanelQueue.Visible = mnuQueueLegend.Checked
            Dim intBottom As Integer = grpQueue.ClientSize.Height - QueueGroupBottomMargin
            If mnuQueueLegend.Checked Then
                PanelQueue.Top = intBottom - LegendPanelHeight
                PanelQueue.Height = LegendPanelHeight
                PanelQueuelbl.Top = PanelQueue.Top - QueuePanelGap - PanelQueuelbl.Height
                PanelRequisition.Height = PanelQueuelbl.Top - QueuePanelGap - PanelRequisition.Top
            Else
                PanelRequisition.Height = intBottom - PanelRequisition.Top
            End If

            'Search applies to the requisition and purchase order screens
            tsbSearch.Enabled = Not booQueueMode
            mnuSearch.Enabled = Not booQueueMode

            'Queue commands
            tsbRefresh.Enabled = booQueueMode
            mnuRefresh.Enabled = booQueueMode
            Dim booApproveOn As Boolean = booQueueMode AndAlso booHasRows AndAlso booQueueActions
            tsbApprove.Enabled = booApproveOn
            mnuApprove.Enabled = booApproveOn
            cmnuApprove.Enabled = booApproveOn
            tsbApproveWithNote.Enabled = booApproveOn
            mnuApproveWithNote.Enabled = booApproveOn
            cmnuApproveWithNote.Enabled = booApproveOn
            tsbRefer.Enabled = booApproveOn
            mnuRefer.Enabled = booApproveOn
            cmnuRefer.Enabled = booApproveOn
            tsbReRoute.Enabled = booApproveOn
            mnuReRoute.Enabled = booApproveOn
            cmnuReRoute.Enabled = booApproveOn
            tsbAssnPO.Enabled = booApproveOn
            mnuAssnPO.Enabled = booApproveOn
            cmnuAssnPO.Enabled = booApproveOn
            tsbCancel.Enabled = booApproveOn
            mnuCancel.Enabled = booApproveOn
            cmnuCancel.Enabled = booApproveOn
            Dim booShowOn As Boolean = booQueueMode AndAlso booHasRows
            tsbShow.Enabled = booShowOn
            mnuShow.Enabled = booShowOn
            cmnuShow2.Enabled = booShowOn
            Dim booRepairRouteOn As Boolean = booQueueMode AndAlso booQueueActions
            tsbRepairRoute.Enabled = booRepairRouteOn
            mnuRepairRoute.Enabled = booRepairRouteOn
            tsbSetAbsence.Enabled = booQueueMode
            mnuSetAbsence.Enabled = booQueueMode
            mnuSuperuser.Enabled = booQueueMode AndAlso booRoutingSuperuser
            mnuQueueLegend.Enabled = booQueueMode
            mnuQueueGridColumnSettings.Enabled = booQueueMode
            mnuToggleYear.Visible = DIYRPOXDSecurity.ToggleYearsEnabled
            mnuToggleYear.Enabled = booQueueMode

            'Commands on the selected row of any screen
            tsbInspect.Enabled = booHasRows
            mnuInspect.Enabled = booHasRows
            cmnuInspect.Enabled = booHasRows
            cmnuInspect2.Enabled = booHasRows
            tsbView.Enabled = booHasRows
            mnuView.Enabled = booHasRows
            cmnuView.Enabled = booHasRows
            tsbPOQuickView.Enabled = booHasRows
            mnuPOQuickView.Enabled = booHasRows
            cmnuPOQuickView.Enabled = booHasRows
            tsbGridOutput.Enabled = booHasRows
            mnuGridOutput.Enabled = booHasRows

            'Notes and attachments of the requisition and purchase order screens
            tsbNotes.Enabled = (Not booQueueMode) AndAlso booHasRows
            Dim booPONoteOn As Boolean = _USERSEC_GLNOTEPO.NoteMode <> UserSecurityManager.Note_Mode.Disabled
            MnuPONote.Enabled = booPONoteOn
            cmnuPONote.Enabled = booPONoteOn
            Dim booRQNoteOn As Boolean = _USERSEC_GLNOTERQ.NoteMode <> UserSecurityManager.Note_Mode.Disabled
            MnuRQNote.Enabled = booRQNoteOn
            cmnuRQNote.Enabled = booRQNoteOn
            cmnuNotes2.Enabled = booRQNoteOn
            Dim booPMNoteOn As Boolean = _USERSEC_GLNOTEPM.NoteMode <> UserSecurityManager.Note_Mode.Disabled
            MnuPMNote.Enabled = booPMNoteOn
            cmnuPMNote.Enabled = booPMNoteOn
            Dim booAttachmentsOn As Boolean = (Not booQueueMode) AndAlso booHasRows AndAlso _USERSEC_ATTACH.AttachmentsEnabled
            tsbAttachments.Enabled = booAttachmentsOn
            mnuAttachments.Enabled = booAttachmentsOn
            cmnuAttachments.Enabled = booAttachmentsOn
            cmnuAttachments2.Enabled = _USERSEC_ATTACH.AttachmentsEnabled

            'Requisition maintenance
            Dim booAddOn As Boolean = booCanAddReq AndAlso _USERSEC_GUIPURCH.RequistionsEnabled
            tsbAdd.Enabled = booAddOn
            mnuAdd.Enabled = booAddOn
            mnuCopyReq.Enabled = booAddOn
            mnuAssignPOs.Enabled = booCanUpdateReq

            'Profiles
            mnuProfile2.Enabled = _USERSEC_GUIPURCH.Profile2Enabled
            mnuProfile3.Enabled = _USERSEC_GUIPURCH.Profile3Enabled

            'Grid navigation
            Dim booFirstOn As Boolean = FirstButtonEnabled()
            tsbFirst.Enabled = booFirstOn
            mnuFirst.Enabled = booFirstOn
            Dim booPreviousOn As Boolean = PreviousButtonEnabled()
            tsbPrevious.Enabled = booPreviousOn
            mnuPrevious.Enabled = booPreviousOn
            Dim booNextOn As Boolean = NextButtonEnabled()
            tsbNext.Enabled = booNextOn
            mnuNext.Enabled = booNextOn
            Dim booLastOn As Boolean = LastButtonEnabled()
            tsbLast.Enabled = booLastOn
            mnuLast.Enabled = booLastOn
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Switches the screen to the mode of the strip button clicked (Queue Management, Requisitions,
    ''' Purchase Orders); each screen keeps the rows it last showed.
    ''' </summary>
    Private Sub ChangeScreenMode(ByVal newMode As LayoutMode)
        MainMode = newMode
        EnableDisableFields()
        DisplayStatus("")
    End Sub

    Private Sub tsbQueueMgt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbQueueMgt.Click
        ChangeScreenMode(LayoutMode.Queue)
    End Sub

    Private Sub tsbRequisition_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbRequisition.Click
        ChangeScreenMode(LayoutMode.Requisition)
    End Sub

    Private Sub tsbPurchaseOrder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPurchaseOrder.Click
        ChangeScreenMode(LayoutMode.PurchaseOrder)
    End Sub

    ''' <summary>
    ''' A strip button is checked exactly while its screen shows: CheckOnClick would clear the
    ''' button of the current screen when it is clicked again, and check another one before its
    ''' Click has switched the screen.
    ''' </summary>
    Private Sub tsbQueueMgt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbQueueMgt.CheckedChanged
        tsbQueueMgt.Checked = (MainMode = LayoutMode.Queue)
    End Sub

    Private Sub tsbRequisition_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbRequisition.CheckedChanged
        tsbRequisition.Checked = (MainMode = LayoutMode.Requisition)
    End Sub

    Private Sub tsbPurchaseOrder_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPurchaseOrder.CheckedChanged
        tsbPurchaseOrder.Checked = (MainMode = LayoutMode.PurchaseOrder)
    End Sub

#End Region

#Region "File and Help Menus"

    ''' <summary>
    ''' Ends the program the way closing the window does (FormClosing saves the settings).
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbout.Click
        EntryPoint.ShowAbout()
    End Sub

#End Region

#Region "Grids"

    ''' <summary>
    ''' Empties the grid of the current screen mode and the queue legend (LoadGrid adds the legend
    ''' rows again on every call).
    ''' </summary>
    Private Sub ClearGrid()
        Try
            If MainMode = LayoutMode.Queue Then grdQueueResults.ClearGrid()
            If MainMode = LayoutMode.Requisition Then
                grdReqResults.ClearGrid()
                _RQUsedNewSearch = False
            End If
            If MainMode = LayoutMode.PurchaseOrder Then
                grdPOResults.ClearGrid()
                _POUsedNewSearch = False
            End If
            grdLegend.ClearGrid()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs the search entered in the layout of the current screen and shows what it finds.
    ''' </summary>
    Private Sub LoadSearch()
        If MainMode = LayoutMode.Queue Then Exit Sub
        Try
            DisplayStatus("Searching..")
            ClearGrid()
            modGlobal._ResultsFound = False

            Dim intFound As Integer = 0
            If MainMode = LayoutMode.PurchaseOrder Then
                _POSearchResults = TeltanorPurchaseOrderLayout1.Search()
                If Not IsNothing(_POSearchResults) Then intFound = UBound(_POSearchResults) + 1
                _POUsedNewSearch = True
            Else
                ' A search replaces the waiting list in the requisition grid.
                _RequisitionMode = ""
                _ReqSearchResults = TeltanorRequisitionLayout1.Search()
                If Not IsNothing(_ReqSearchResults) Then intFound = UBound(_ReqSearchResults) + 1
                _RQUsedNewSearch = True
            End If
            modGlobal._ResultsFound = (intFound > 0)

            LoadGrid(False)
            EnableDisableFields()

            If intFound = 0 Then
                DisplayStatus("No records found.")
            ElseIf intFound = 1 Then
                DisplayStatus("1 record found.")
            Else
                DisplayStatus(CStr(intFound) & " records found.")
            End If
        Catch ex As Exception
            DisplayStatus("")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the queue and its legend again from the server. LoadGrid(True) fills the queue grid
    ''' whatever the mode, and the grid of the current mode again from the results it holds, so
    ''' both are emptied first.
    ''' </summary>
    Private Sub RefreshQueue()
        If Not _USERSEC_GUIPURCH.QueueManagementEnabled Then Exit Sub
        Try
            ClearGrid()
            If MainMode <> LayoutMode.Queue Then grdQueueResults.ClearGrid()
            getQueueData(EntryPoint._MySocketProxy)
            getLegendData(EntryPoint._MySocketProxy)
            LoadGrid(True)
            _LastLoaded2Req = ""
            EnableDisableFields()
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Inspect"

    ''' <summary>
    ''' Opens the requisition of the selected queue row (queue screen) or of the selected
    ''' requisition row. strOption is the inspect form's action (" " only opens it).
    ''' </summary>
    Private Sub InspectReq(ByVal strOption As String)
        If MainMode = LayoutMode.Queue Then
            If Not QueueRowSelected(True) Then Exit Sub
        ElseIf grdReqResults.RowIndex = -1 Then
            Exit Sub
        End If

        booRequisitionDeleted = False
        _frmRQInspect = New frmRQInspect(DATA_FORM_MODE.INSPECT_MODE, strOption)
        Try
            _frmRQInspect.ShowDialog(Me)
        Catch ex As Exception
        End Try

        ' A requisition cancelled from the queue leaves it.
        If MainMode = LayoutMode.Queue AndAlso booRequisitionDeleted Then
            RefreshQueue()
        End If
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Opens the purchase order of the selected row of the PO grid.
    ''' </summary>
    Private Sub InspectPO()
        If grdPOResults.RowIndex = -1 Then Exit Sub
        _frmPOInspect = New frmPOInspect(DATA_FORM_MODE.INSPECT_MODE)
        Try
            _frmPOInspect.ShowDialog(Me)
        Catch ex As Exception
        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Cancels the selected queue requisition (05/07: checked first, then cancelled once the user
    ''' agrees); a cancelled requisition leaves the queue.
    ''' </summary>
    Private Sub CancelRequisition()
        Dim oReq As New Requisition
        oReq.RequisitionRecord(UserDiNo, _QueueCurrentYear, QueueSelectedReq, "000000")
        If oReq.CancelRequisitionCall(True) Then
            If MsgBox("Do you want to cancel the requistion?", MsgBoxStyle.YesNo, "Requisition Entry") <> MsgBoxResult.Yes Then Exit Sub
            If oReq.CancelRequisitionCall(False) Then
                RefreshQueue()
                Exit Sub
            End If
        End If
        MsgBox(oReq.CancelRequisitionError, MsgBoxStyle.OkOnly, "Requisition Entry")
    End Sub

    ''' <summary>
    ''' Shows the quick view of the selected PO or requisition (same steps as frmPOInspect).
    ''' </summary>
    Private Sub CreatePOQuickView()
        If MainMode = LayoutMode.Queue Then
            If Not QueueRowSelected(True) Then Exit Sub
        ElseIf MainMode = LayoutMode.Requisition Then
            If grdReqResults.RowIndex = -1 Then Exit Sub
        ElseIf grdPOResults.RowIndex = -1 Then
            Exit Sub
        End If

        GetPOQuickViewData()
        Dim _QuickView As New DisplayQuickView
        _QuickView.Initialize(_POQuickViewText, _booPOQuickViewHasData)
        _QuickView.CreatePOQuickView()
    End Sub

#End Region

#Region "Notes and Attachments"

    ''' <summary>
    ''' Sets the notes menus bold for the note types the row has. The requisition and PO grids list
    ''' them in their notes column ("RQ, PO, PM").
    ''' </summary>
    Private Sub SetupNotesMenu(ByVal intRow As Integer)
        Dim strNotes As String = ""
        Try
            If MainMode = LayoutMode.PurchaseOrder Then strNotes = CStr(grdPOResults.GetCellValue(POGNotes, intRow))
            If MainMode = LayoutMode.Requisition Then strNotes = CStr(grdReqResults.GetCellValue(RQGNotes, intRow))
        Catch ex As Exception
        End Try
        If IsNothing(strNotes) Then strNotes = ""

        _booRQNotesExist = (InStr(strNotes, "RQ") > 0)
        _booPONotesExist = (InStr(strNotes, "PO") > 0)
        _booPMNotesExist = (InStr(strNotes, "PM") > 0)

        MnuPONote.Font = MenuFont(_booPONotesExist)
        cmnuPONote.Font = MenuFont(_booPONotesExist)
        MnuRQNote.Font = MenuFont(_booRQNotesExist)
        cmnuRQNote.Font = MenuFont(_booRQNotesExist)
        MnuPMNote.Font = MenuFont(_booPMNotesExist)
        cmnuPMNote.Font = MenuFont(_booPMNotesExist)
        tsbNotes.Font = MenuFont(_booPONotesExist Or _booRQNotesExist Or _booPMNotesExist)
        cmnuNotes.Font = tsbNotes.Font
    End Sub

    ''' <summary>
    ''' Sets the attachment menus bold when the row has attachments.
    ''' </summary>
    Private Sub SetupAttachmentMenu(ByVal intRow As Integer)
        Dim booAttachmentPresent As Boolean = False
        Try
            If MainMode = LayoutMode.PurchaseOrder Then booAttachmentPresent = CBool(grdPOResults.GetCellValue(POGAttachments, intRow))
            If MainMode = LayoutMode.Requisition Then booAttachmentPresent = CBool(grdReqResults.GetCellValue(RQGAttachments, intRow))
        Catch ex As Exception
        End Try

        tsbAttachments.Font = MenuFont(booAttachmentPresent)
        mnuAttachments.Font = MenuFont(booAttachmentPresent)
        cmnuAttachments.Font = MenuFont(booAttachmentPresent)
    End Sub

    Private Function MenuFont(ByVal booBold As Boolean) As Font
        If booBold Then
            Return New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        End If
        Return New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Function

    ''' <summary>
    ''' The notes column text for the note types present, in the order LoadGrid writes them.
    ''' </summary>
    Private Function NotesDisplayText(ByVal booRQ As Boolean, ByVal booPO As Boolean, ByVal booPM As Boolean) As String
        Dim strDisplayMessage As String = ""
        If booRQ Then strDisplayMessage = "RQ"
        If booPO Then
            If strDisplayMessage = "" Then strDisplayMessage = "PO" Else strDisplayMessage = strDisplayMessage & ", PO"
        End If
        If booPM Then
            If strDisplayMessage = "" Then strDisplayMessage = "PM" Else strDisplayMessage = strDisplayMessage & ", PM"
        End If
        Return strDisplayMessage
    End Function

    ''' <summary>
    ''' Asks the server which notes the row's PO and requisition have (command 06/01), shows them in
    ''' the row's notes column and sets up the notes and attachment menus for the row.
    ''' </summary>
    Private Sub CheckForNotes(ByVal intRow As Integer)
        If MainMode = LayoutMode.Queue Then Exit Sub
        If intRow < 0 Then Exit Sub

        Dim theGrid As TELTANORGridNET = grdReqResults
        Dim intPOColumn As Integer = RQGPONumber
        Dim intReqColumn As Integer = RQGReqNumber
        Dim intDistColumn As Integer = RQGDistrict
        Dim intFYColumn As Integer = RQGFY
        Dim intNotesColumn As Integer = RQGNotes
        If MainMode = LayoutMode.PurchaseOrder Then
            theGrid = grdPOResults
            intPOColumn = POGPONumber
            intReqColumn = POGReqNumber
            intDistColumn = POGDistrict
            intFYColumn = POGFY
            intNotesColumn = POGNotes
        End If

        Dim strInput As String = ""
        Try
            Dim strDistrict As String = CStr(theGrid.GetCellValue(intDistColumn, intRow))
            Dim strYear As String = CStr(theGrid.GetCellValue(intFYColumn, intRow))
            Dim strPO As String = CStr(theGrid.GetCellValue(intPOColumn, intRow))
            Dim strReq As String = CStr(theGrid.GetCellValue(intReqColumn, intRow))
            If IsNothing(strDistrict) OrElse strDistrict.Trim = "" Then strDistrict = UserDiNo
            If IsNothing(strYear) OrElse strYear.Trim = "" Then strYear = UserYear
            If IsNothing(strPO) OrElse strPO.Trim = "" Then strPO = "000000"
            If IsNothing(strReq) OrElse strReq.Trim = "" Then strReq = "000000"

            ' Layout: district (2), year (2), then a 4-character note type and a 20-character key
            ' for PO, RQ and PM.
            strInput = strInput.PadRight(84, " "c)
            Mid(strInput, 1, 2) = strDistrict.Trim.PadLeft(2, "0"c)
            Mid(strInput, 3, 2) = Strings.Right(strYear.Trim, 2).PadLeft(2, "0"c)
            Mid(strInput, 5, 4) = "PO  "
            Mid(strInput, 9, 20) = strPO.Trim.PadLeft(6, "0"c)
            Mid(strInput, 29, 4) = "RQ  "
            Mid(strInput, 33, 20) = strReq.Trim.PadLeft(6, "0"c)
            Mid(strInput, 53, 4) = "PM  "
            Mid(strInput, 57, 20) = strPO.Trim.PadLeft(6, "0"c)
        Catch ex As Exception
            Exit Sub
        End Try

        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        modGlobal._IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False

        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessCheckForNotes
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo(lsTaskID:="GLD", lsProgram:="GLPXCM", lsDescription:="GENERAL")
        Dim structCommand As New ServerCommandInfo(_SearchSocket.TaskInfo, "06", "01", "00", "N", strInput)
        With _SearchSocket
            .CommandInfo = structCommand
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop

        Try
            theGrid.SetCellValue(intNotesColumn, intRow, NotesDisplayText(_booRQNotesExist, _booPONotesExist, _booPMNotesExist))
            SetTheGridRowColor(intRow)
        Catch ex As Exception
        End Try
        SetupNotesMenu(intRow)
        SetupAttachmentMenu(intRow)
    End Sub

    ''' <summary>
    ''' Reply of the notes check (06/01): the three flag characters follow the request's order, PO,
    ''' RQ, PM.
    ''' </summary>
    Private Sub ProcessCheckForNotes(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        If Not (MH.strCmd = "06" AndAlso MH.strOption = "01") Then Exit Sub

        Select Case MH.strStatus
            Case "01"
                _IsProcessing = True
                _booPONotesExist = False
                _booRQNotesExist = False
                _booPMNotesExist = False
            Case "02"
                _IsProcessing = True
                If Mid(strInfo, 1, 1) = "Y" Then _booPONotesExist = True
                If Mid(strInfo, 2, 1) = "Y" Then _booRQNotesExist = True
                If Mid(strInfo, 3, 1) = "Y" Then _booPMNotesExist = True
            Case "03"
                DisplayStatus("")
                remCheckForNotesHandles()
                _IsProcessing = False
            Case "04"
                DisplayStatus(strInfo.Trim)
                remCheckForNotesHandles()
                _IsProcessing = False
            Case Else
                DisplayStatus("Unknown error ocurred..")
                remCheckForNotesHandles()
                _IsProcessing = False
        End Select
    End Sub

    Private Sub remCheckForNotesHandles()
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCheckForNotes
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' After a note of strNoteType ("PO", "RQ" or "PM") was added, shows it in the selected row:
    ''' the notes column of the PO and requisition grids, the RQ notes column of the queue grid.
    ''' </summary>
    Private Sub UpdateGridNoteValue(ByVal strNoteType As String)
        Try
            If MainMode = LayoutMode.Queue Then
                If strNoteType = "RQ" AndAlso grdQueueResults.RowIndex >= 0 Then
                    grdQueueResults.SetCellValue(CRQNotePresent, grdQueueResults.RowIndex, "Yes")
                    cmnuNotes2.Font = MenuFont(True)
                End If
                Exit Sub
            End If

            Dim theGrid As TELTANORGridNET = grdReqResults
            Dim intNotesColumn As Integer = RQGNotes
            If MainMode = LayoutMode.PurchaseOrder Then
                theGrid = grdPOResults
                intNotesColumn = POGNotes
            End If
            Dim intRow As Integer = theGrid.RowIndex
            If intRow < 0 Then Exit Sub

            Dim strNotes As String = CStr(theGrid.GetCellValue(intNotesColumn, intRow))
            If IsNothing(strNotes) Then strNotes = ""
            theGrid.SetCellValue(intNotesColumn, intRow, NotesDisplayText(InStr(strNotes, "RQ") > 0 Or strNoteType = "RQ",
                                                                          InStr(strNotes, "PO") > 0 Or strNoteType = "PO",
                                                                          InStr(strNotes, "PM") > 0 Or strNoteType = "PM"))
            SetTheGridRowColor(intRow)
            SetupNotesMenu(intRow)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Toolbar and Menu Commands"

    ''' <summary>
    ''' Opens one of the queue's dialogs (approval with note, refer, re-route, assign PO, show,
    ''' repair route, set absence) over this form, which the dialog reads through its Owner. A
    ''' dialog that changed a requisition's route sets _booRereadQueue, and the queue is read again.
    ''' </summary>
    Private Sub ShowQueueForm(ByVal theForm As Form, ByVal booNeedsRow As Boolean, ByVal booQueueAction As Boolean)
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            If booQueueAction AndAlso DIYRPOXDSecurity.QueueMangErrorType = "W" Then
                If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Queue Warning") = MsgBoxResult.Cancel Then Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            If booNeedsRow AndAlso Not QueueRowSelected(True) Then Exit Sub
            _booRereadQueue = False
            Try
                theForm.ShowDialog(Me)
            Catch ex As Exception
            End Try
            If _booRereadQueue Then RefreshQueue()
            EnableDisableFields()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Approves the checked queue requisitions one after the other (03/06). When the server cannot
    ''' number the PO itself, the user enters the number in frmPONumber and the approval is sent
    ''' again with it. The queue is read again after any approval.
    ''' </summary>
    Private Sub ApproveRequisitions()
        _booRereadQueue = False
        Do While QueueRowSelected(False)
            GetReqApproval(_MySocketProxy)
            If _booUpdateSuccess = False AndAlso _booEnterPONumber Then
                _frmPONumber = New frmPONumber
                _booPONumEntered = False
                _frmPONumber.ShowDialog(Me)
                _frmPONumber.Dispose()
                If _booPONumEntered Then GetReqApproval(_MySocketProxy)
            End If
            If Not _booUpdateSuccess Then Exit Do
            _booRereadQueue = True
            ClearCheckForRow()
        Loop
        If _booRereadQueue Then RefreshQueue()
    End Sub

    Private Sub tsbSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSearch.Click, mnuSearch.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            LoadSearch()
        Catch ex As Exception
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbRefresh.Click, mnuRefresh.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            RefreshQueue()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbApprove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbApprove.Click, mnuApprove.Click, cmnuApprove.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            If DIYRPOXDSecurity.QueueMangErrorType = "W" Then
                If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Queue Warning") = MsgBoxResult.Cancel Then Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            If Not QueueRowSelected(True) Then Exit Sub
            ApproveRequisitions()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbApproveWithNote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbApproveWithNote.Click, mnuApproveWithNote.Click, cmnuApproveWithNote.Click
        _frmReqNotes = New frmReqNotes
        ShowQueueForm(_frmReqNotes, True, True)
    End Sub

    Private Sub tsbRefer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbRefer.Click, mnuRefer.Click, cmnuRefer.Click
        _frmRefer = New frmRefer
        ShowQueueForm(_frmRefer, True, True)
    End Sub

    Private Sub tsbReRoute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbReRoute.Click, mnuReRoute.Click, cmnuReRoute.Click
        _frmReRoute = New frmReRoute
        ShowQueueForm(_frmReRoute, True, True)
    End Sub

    Private Sub tsbAssnPO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAssnPO.Click, mnuAssnPO.Click, cmnuAssnPO.Click
        _frmAssignPONote = New frmAssignPONote
        ShowQueueForm(_frmAssignPONote, True, True)
    End Sub

    Private Sub tsbShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbShow.Click, mnuShow.Click, cmnuShow2.Click
        _frmShow = New frmShow()
        ShowQueueForm(_frmShow, True, False)
    End Sub

    Private Sub tsbRepairRoute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbRepairRoute.Click, mnuRepairRoute.Click
        ShowQueueForm(New frmRepairRoute, False, True)
    End Sub

    ''' <summary>
    ''' The legend shows who is absent and until when, so the queue is read again afterwards.
    ''' </summary>
    Private Sub tsbSetAbsence_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSetAbsence.Click, mnuSetAbsence.Click
        _frmSetAbsence = New frmSetAbsence
        ShowQueueForm(_frmSetAbsence, False, False)
        RefreshQueue()
    End Sub

    Private Sub tsbInspect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbInspect.Click, mnuInspect.Click, cmnuInspect.Click, cmnuInspect2.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If MainMode = LayoutMode.PurchaseOrder Then
                InspectPO()
            Else
                InspectReq(" ")
            End If
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAdd.Click, mnuAdd.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        If DIYRPOXDSecurity.CanAddReqErrorType = "W" Then
            If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Add Warning") = MsgBoxResult.Cancel Then Exit Sub
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            _frmRQInspect = New frmRQInspect(DATA_FORM_MODE.ADD_MODE, " ")
            Try
                _frmRQInspect.ShowDialog(Me)
            Catch ex As Exception
            End Try
            EnableDisableFields()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbFirst.Click, mnuFirst.Click
        MoveToFirstInGrid()
    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrevious.Click, mnuPrevious.Click
        MoveToPreviousInGrid()
    End Sub

    Private Sub tsbNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNext.Click, mnuNext.Click
        MoveToNextInGrid()
    End Sub

    Private Sub tsbLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbLast.Click, mnuLast.Click
        MoveToLastInGrid()
    End Sub

    Private Sub tsbGridOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbGridOutput.Click, mnuGridOutput.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            GridOutput()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrintScreen.Click, mnuPrintScreen.Click
        Try
            PrintForm()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuApprovedPOs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuApprovedPOs.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            _frmApprovedPOs = New frmApprovedPOs
            _frmApprovedPOs.ShowDialog(Me)
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows who is signed on to which district and year, and the profile and purchasing security
    ''' in force (the status strip's security line).
    ''' </summary>
    Private Sub mnuShowStatus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowStatus.Click
        MsgBox("User: " & UserName & vbCrLf &
               "District: " & UserDiNo & "  Year: " & UserYear & "  Queue Year: " & _QueueCurrentYear & vbCrLf &
               StatusStripDisplayLine(), MsgBoxStyle.Information, "Status")
    End Sub

    Private Sub mnuClearSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClearSettings.Click
        ClearSettingsOnExit = Not ClearSettingsOnExit
        mnuClearSettings.Checked = ClearSettingsOnExit
    End Sub

    ''' <summary>
    ''' Select All / Clear All set or clear the check box (column 0) of every queue row.
    ''' </summary>
    Private Sub CheckAllQueueRows(ByVal booChecked As Boolean)
        Try
            For i As Integer = 0 To grdQueueResults.RowCount - 1
                grdQueueResults.SetCellValue(0, i, booChecked)
            Next
            grdQueueResults.EndEdit()
        Catch ex As Exception
        End Try
        EnableDisableFields()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click
        CheckAllQueueRows(True)
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        CheckAllQueueRows(False)
    End Sub

    ''' <summary>
    ''' The date columns of the three grids sort as dates; the others keep the grid's own sort.
    ''' </summary>
    Private Sub grdResults_SortCompare(ByVal sender As Object, ByVal e As DataGridViewSortCompareEventArgs) Handles grdPOResults.SortCompare, grdReqResults.SortCompare, grdQueueResults.SortCompare
        Dim booDateColumn As Boolean
        If sender Is grdPOResults Then
            booDateColumn = (e.Column.Index = POGDate OrElse e.Column.Index = POGDateEntered OrElse e.Column.Index = POGDatePrinted)
        ElseIf sender Is grdReqResults Then
            booDateColumn = (e.Column.Index = RQGDate OrElse e.Column.Index = RQGDateEntered OrElse e.Column.Index = RQGDatePrinted OrElse e.Column.Index = RQGDateWait)
        Else
            booDateColumn = (e.Column.Index = CDateAdded OrElse e.Column.Index = CDeliveryDate OrElse e.Column.Index = CRQARDate)
        End If
        If Not booDateColumn Then Exit Sub
        e.SortResult = modGlobal.GridSortDates(e.CellValue1, e.CellValue2)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A queue row's App Notes, RQ Notes and AT cells are drawn as links (LoadGrid): a click on one
    ''' that reads "Yes" opens the route's approval notes, the requisition's notes or its attachments.
    ''' </summary>
    Private Sub grdQueueResults_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdQueueResults.CellClick
        If e.RowIndex < 0 Then Exit Sub
        If CStr(grdQueueResults.GetCellValue(e.ColumnIndex, e.RowIndex) & "").Trim <> "Yes" Then Exit Sub
        Select Case e.ColumnIndex
            Case CAppNotesPresent
                Dim oFrmApprovalNotes As New frmApprovalNotes(CStr(grdQueueResults.GetCellValue(CRoutingSeqSuf, e.RowIndex)), CStr(grdQueueResults.GetCellValue(CReqNumber, e.RowIndex)))
                oFrmApprovalNotes.ShowDialog(Me)
            Case CRQNotePresent
                cmnuNotes2_Click(sender, e)
            Case CATPresent
                cmnuAttachments2_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the toolbar (First/Previous/Next/Last and the row commands) right for the current row.
    ''' </summary>
    Private Sub grdResults_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdPOResults.CurrentCellChanged, grdReqResults.CurrentCellChanged, grdQueueResults.CurrentCellChanged
        If _booLoadingGrid Then Exit Sub
        EnableDisableFields()
    End Sub

#End Region

#Region "Start-up and Master Files"

    ''' <summary>
    ''' Brings the master files this program reads (PO types and buyers) up to date with the XDS at
    ''' start-up, and waits until the XDS reports it is done (_XDSCB.DoneGettingMF).
    ''' </summary>
    Private Sub doStartUpSynchronization()
        If _XDSBusy Then Exit Sub
        _XDSBusy = True
        _MasterfilesReceived = False
        DisplayStatus("Synchronizing master files..")
        Try
            QSSXDSProxy.SynchronizeMasterFiles(_XDSCB, MF_PO_TYPE, MF_BUYER_MASTER)
            While Not _MasterfilesReceived
                Application.DoEvents()
            End While
        Catch ex As Exception
        End Try
        _XDSBusy = False
        DisplayStatus("")
    End Sub

    Private Sub _XDSCB_DoneGettingMF(ByVal sender As Object) Handles _XDSCB.DoneGettingMF
        _MasterfilesReceived = True
    End Sub

    ''' <summary>
    ''' Starts reading the PO type and buyer master files in the background; the forms that list
    ''' them wait for booM_PO_Type and booM_Buyer_Master.
    ''' </summary>
    Private Sub StartBackgroundWorker()
        If bgrMasterFiles.IsBusy Then Exit Sub
        booM_PO_Type = False
        booM_Buyer_Master = False
        bgrMasterFiles.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the worker's thread: fills the PO type and buyer dictionaries from the XDS, one file
    ''' after the other, each time waiting for _XDSCBBackground.DoneGettingMF.
    ''' </summary>
    Private Sub bgrMasterFiles_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgrMasterFiles.DoWork
        _BackgroundMFReceived = False
        QSSXDSProxy.GetMasterFile(MF_PO_TYPE, _POTypeDictionary, _XDSCBBackground)
        While Not _BackgroundMFReceived
            Threading.Thread.Sleep(50)
        End While

        _BackgroundMFReceived = False
        QSSXDSProxy.GetMasterFile(MF_BUYER_MASTER, _BuyerCodeDictionary, _XDSCBBackground)
        While Not _BackgroundMFReceived
            Threading.Thread.Sleep(50)
        End While
    End Sub

    Private Sub _XDSCBBackground_DoneGettingMF(ByVal sender As Object) Handles _XDSCBBackground.DoneGettingMF
        _BackgroundMFReceived = True
    End Sub

    ''' <summary>
    ''' Back on the form's thread: builds the PO type and buyer tables from the dictionaries (also
    ''' after a failed read, so the waiting forms go on with what there is).
    ''' </summary>
    Private Sub bgrMasterFiles_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgrMasterFiles.RunWorkerCompleted
        LoadMFIntoDataSet()
    End Sub

#End Region

End Class
