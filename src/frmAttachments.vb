Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

''' <summary>
''' The traditional attachments of one requisition and its PO: the path and comment that the
''' server keeps for each (07/01, GlobalServerCalls.GetAttachments). Opening one hands its path
''' to the shell, as the quick file viewer does with its "*REQ" and "*PO" rows.
''' </summary>
Public Class frmAttachments

    ''' <summary>
    ''' Raised when the form closes, so that the opener reads its attachment list again.
    ''' </summary>
    Public Event DataUpdated()

    Private Shared mySocket As TELTANORSocketProxy
    Private _SSManager As TELTANORStatusStripManager
    Private _Attachments As New GlobalServerCalls.AttachmentData

    Private _District As String = ""
    Private _Year As String = ""
    Private _ReqNum As String = ""
    Private _PONum As String = ""

    ''' <summary>
    ''' No keys given: Load takes them from the row selected in the owner (frmMain).
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub

    ''' <summary>
    ''' The year may have two or four digits.
    ''' </summary>
    Public Sub New(ByVal pDistrict As String, ByVal pYear As String, ByVal pReqNumber As String, ByVal pPONumber As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        _District = pDistrict
        _Year = pYear
        _ReqNum = pReqNumber
        _PONum = pPONumber
    End Sub

#Region "Form Event Handlers"

    Private Sub frmAttachments_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetupIcons()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, False, True, False, False, False, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Standard, TELTANOREnumerations.DATA_FORM_MODE.READ_RECORD)
        SaveCustomSettings.LoadFormSettings(Me, 560, 330, "")
        If _ReqNum = "" AndAlso _PONum = "" Then
            GetKeysFromOwner()
        End If
        setupFormCaption()
        GetData()
    End Sub

    Private Sub frmAttachments_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub frmAttachments_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent DataUpdated()
    End Sub

    Private Sub tsbOpenReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenReq.Click, tsbOpenReq.Click
        OpenAttachment(_Attachments.ReqAttachmentPath)
    End Sub

    Private Sub tsbOpenPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenPO.Click, tsbOpenPO.Click
        OpenAttachment(_Attachments.POAttachmentPath)
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            TELTANORFormPrinter.PrintForm(Me, True, True)
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
    End Sub

#End Region

#Region "Procedures"

    ''' <summary>
    ''' Takes district, year, requisition and PO from the grid of the owner's current layout. In
    ''' the queue layout the keys stay blank.
    ''' </summary>
    Private Sub GetKeysFromOwner()
        Try
            Dim objMain As frmMain = TryCast(Me.Owner, frmMain)
            If objMain Is Nothing Then Exit Sub
            If objMain.MainMode = frmMain.LayoutMode.PurchaseOrder Then
                _District = objMain.POSelectedDist
                _Year = objMain.POSelectedFY
                _ReqNum = objMain.POGridSelectedReq
                _PONum = objMain.POGridSelectedPO
            End If
            If objMain.MainMode = frmMain.LayoutMode.Requisition Then
                _District = objMain.ReqSelectedDist
                _Year = objMain.ReqSelectedFY
                _ReqNum = objMain.ReqGridSelectedReq
                _PONum = objMain.ReqGridSelectedPO
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GetData()
        Try
            _Attachments = GlobalServerCalls.GetAttachments(mySocket, _District, _Year, _ReqNum, _PONum)
        Catch ex As Exception
            _Attachments = New GlobalServerCalls.AttachmentData
        End Try
        DisplayData()
        EnableDisableFields()
    End Sub

    Private Sub DisplayData()
        txtReqNumber.Text = _ReqNum
        txtReqPath.Text = _Attachments.ReqAttachmentPath.Trim
        txtReqComment.Lines = _Attachments.ReqAttachmentComment
        txtPONumber.Text = _PONum
        txtPOPath.Text = _Attachments.POAttachmentPath.Trim
        txtPOComment.Lines = _Attachments.POAttachmentComment
    End Sub

    Private Sub EnableDisableFields()
        Dim booReq As Boolean = _Attachments.ReqHasAttachment AndAlso _Attachments.ReqAttachmentPath.Trim <> ""
        Dim booPO As Boolean = _Attachments.POHasAttachment AndAlso _Attachments.POAttachmentPath.Trim <> ""
        mnuOpenReq.Enabled = booReq
        tsbOpenReq.Enabled = booReq
        mnuOpenPO.Enabled = booPO
        tsbOpenPO.Enabled = booPO
    End Sub

    Private Sub OpenAttachment(ByVal pPath As String)
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Process.Start(pPath.Trim)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Attachments")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub SetupIcons()
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuOpenReq.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap
        mnuOpenPO.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbOpenReq.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap
        tsbOpenPO.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap
    End Sub

    Private Sub setupFormCaption()
        Try
            CoreRoutines.SetupFormCaption(Me, "Attachments", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        Catch ex As Exception
            CoreRoutines.SetupFormCaption(Me, "Attachments", TELTANORClass.UserDiNo & " - NO NAME", "TELTANOR/OASIS")
        End Try
    End Sub

#End Region

End Class
