' Lets the user edit a document's description and sends the change to the server. On load it
' restores the form's saved settings and fills the text box with the description passed to the
' constructor. Save checks the text, packs the document ID and description into a fixed-width
' record, and sends it through the shared socket proxy. It then pumps UI messages until the reply
' callback or the timeout handler clears _IsProcessing. Errors come back through the shared
' holdDBError and hadDBError fields; on success the form raises DescriptionChanged and closes.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Public Class frmUploadChgDesc

    Private _SSManager As TELTANORStatusStripManager
    Private _InitialLoad As Boolean = False
    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE

    ''' <summary>
    ''' Set to EntryPoint._MySocketProxy on each send, so every instance of the form shares it.
    ''' </summary>
    Private Shared mySocket As TELTANORSocketProxy

    Public Event DescriptionChanged(ByVal NewDescription As String)

    ' Local variables to hold passed values
    Private _DocID As String = ""
    Private _Description As String = ""

#Region "Properties"
    Public Sub New(ByVal pDocID As String, ByVal pDesc As String)

        ' This call is required by the Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        ' Set data values
        _DocID = pDocID
        _Description = pDesc

    End Sub

    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get

        Set(ByVal value As TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = value

            ' _SSManager stays Nothing until Load runs, so setting Mode before the form is shown
            ' throws here and the error is ignored; Load applies the stored Mode afterwards.
            Try
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.ssSubformStatus, Mode)
            Catch ex As Exception
                'nothing for now.
            End Try
        End Set
    End Property

#End Region

#Region "Form level events"
    Private Sub frmUploadChgDesc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetupIcons()
        setupFormCaption()
        ' The status strip manager exists only from here on, which is why the Mode setter guards
        ' its call.
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.ssSubformStatus, Mode)

        LoadSettings()
        ' Set after LoadSettings so the text passed to the constructor is what the user sees.
        txtDesc.Text = _Description
    End Sub

    Private Sub frmUploadChgDesc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

#End Region

#Region "Toolstrip events"

    Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        ' The wait cursor doubles as a busy flag, so a second click that DoEvents lets through
        ' during a save is ignored.
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If

        Try
            Cursor = Cursors.WaitCursor
            SaveData()
        Catch ex As System.Exception
            Exit Sub
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuClose.Click, tsbClose.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If

        Try
            Cursor = Cursors.WaitCursor
            ' Closing raises FormClosing, which saves the form's settings.
            Me.Close()
        Catch ex As System.Exception
            Exit Sub
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Private methods"

    Private Sub SaveSettings()
        'Save the form data to the registry
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub LoadSettings()
        SaveCustomSettings.LoadFormSettings(Me, 524, 202, "")
    End Sub

    Private Sub SaveData()

        Try
            ' Text made only of spaces is rejected, but the untrimmed text is what gets sent.
            If (txtDesc.Text.Trim = "") Then
                MsgBox("A description must be entered.", , "Upload File")
                Exit Sub
            End If

            ' Disables the form so the user can't edit or click while DescriptionUpdated pumps
            ' messages.
            Enabled = False

            Dim data As New UpdateDescriptionData
            With data
                .DocID = _DocID
                .Description = txtDesc.Text

                ' Blocks until the server replies or times out; a False result leaves the reason
                ' in holdDBError.
                If DescriptionUpdated(data) Then
                    RaiseEvent DescriptionChanged(txtDesc.Text)
                    Enabled = True
                    Me.Close()
                Else
                    Enabled = True

                    ' Display error                
                    MsgBox(holdDBError, , "Change Description")
                End If
            End With
        Catch ex As System.Exception
            MsgBox(ex.Message, , "Change Description")
        Finally
            Enabled = True
        End Try


    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        'Display the passed message
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    Private Sub SetupIcons()
        'TOOLSTRIP BUTTON STYLE ICON
        'Close
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        'Save
        mnuSave.ToolTipText = "Upload File"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        'TOOLSTRIP ICONS
        'Close
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        'Save
        tsbSave.ToolTipText = "Upload File [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
    End Sub

    Private Sub setupFormCaption()
        Try
            CoreRoutines.SetupFormCaption(Me, "Change Description", (TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo + " - " + CurrentDistRecord.Name), "TELTANOR/OASIS")
        Catch ex As System.Exception
            CoreRoutines.SetupFormCaption(Me, "Change Description", (TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo + " - NO NAME"), "TELTANOR/OASIS")
        End Try
    End Sub

#End Region

#Region "Change Description"

    Public Class UpdateDescriptionData
        Public DocID As String = ""
        Public Description As String = ""

        Public Overrides Function ToString() As String
            ' Builds an 89-character record: DocID in columns 1 to 9 and Description in columns 10
            ' to 69, with the rest left as spaces. Mid$ assignment never changes the string's
            ' length, so longer values are cut off; for example, a 70-character description keeps
            ' only its first 60 characters.
            Dim strData As String = Space(89)

            Mid$(strData, 1, 9) = DocID
            Mid$(strData, 10, 60) = Description

            Return (strData)
        End Function

    End Class

    Private Shared holdDBError As String = ""
    Private Shared hadDBError As Boolean = False
    Friend Function DescriptionUpdated(ByRef holdData As UpdateDescriptionData) As Boolean

        'Initialize
        holdDBError = ""
        hadDBError = False

        Dim cmdInfo As String = holdData.ToString

        ' Waits for any other request still using the shared callback before taking it over.
        Do While _IsProcessing
            Application.DoEvents()
        Loop


        _IsProcessing = True

        'Setup callback handler
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        ' The handlers are attached for this request only and removed in the Finally block, so
        ' repeated saves don't stack handlers.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDescriptionUpdated
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Try
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        With mySocket
            ' Command "14" with option "06" must match the filter in ProcessDescriptionUpdated, or
            ' the reply is never seen and only the timeout can end the wait.
            .CommandInfo = New TELTANORDataStructures.ServerCommandInfo(.TaskInfo, "14", "06", "00", "N", cmdInfo)
            .SendCommand(.TaskInfo, .CommandInfo)
            'While New command is processing, wait for it   
        End With

        ' Ends when the callback receives status "03", "04" or an unknown status, or when
        ' HandleTimeout runs.
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Finally
        ' Runs even if sending throws, so the handlers don't stay attached to the shared callback.
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDescriptionUpdated
        Catch ex As Exception
            'nothing for now
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
            'nothing for now
        End Try
        End Try

        ' Success only means no error status or timeout was seen; status "02" explicitly clears
        ' the flag.
        Return (Not hadDBError)

    End Function

    Private Sub ProcessDescriptionUpdated(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        ' Replies to any other command are ignored, leaving the wait running.
        If MH.strCmd = "14" And MH.strOption = "06" Then
            Dim recSize As Integer = CInt(MH.strRec_Size)
            Dim numRecs As Integer = CInt(MH.strNum_Recs)

            ' Statuses "01" and "02" keep waiting, and "03" ends the wait without an error. Status
            ' "04" or any unknown status ends it and stores strInfo as the message shown to the
            ' user.
            Select Case MH.strStatus
                Case "01"
                    'Nothing for now
                    _IsProcessing = True
                Case "02" 'Data Completed
                    _IsProcessing = True

                    hadDBError = False
                Case "03" 'Server Completed
                    _IsProcessing = False

                Case "04" 'Server error
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False

                Case Else
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Detaches both handlers itself so a late reply can't overwrite the timeout error. It then
    ''' marks the request as failed and releases the wait loop in DescriptionUpdated, whose Finally
    ''' block tries the same removals again.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDescriptionUpdated
        Catch ex As Exception
            'nothing for now
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
            'nothing for now
        End Try

        hadDBError = True
        holdDBError = "The server did not respond. The description was not changed."
        _IsProcessing = False


        Try
            ' Any failure while closing the progress display is ignored so the timeout still ends
            ' the wait.
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception
            'nothing for now
        End Try


    End Sub

#End Region

End Class
