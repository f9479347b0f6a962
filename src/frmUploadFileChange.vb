' Dialog for changing the reference text and description of an existing attachment, keyed by the
' district, document number, type and description passed to the constructor. On load it fills the
' two drop-downs, restores saved control settings, then asks the server for the current attachment
' through RetrieveFile and shows the returned text. Saving sends the edited text and description
' through UpdateFile and raises AttachmentAdded on success. Both server calls follow one blocking
' pattern: wait on the _IsProcessing flag, attach a reply handler and HandleTimeout to the shared
' socket callback object, send a fixed-width request built by a nested data class's ToString, and
' pump messages until a handler clears the flag. Results come back through the Shared fields
' holdRetreiveData, hadDBError and holdDBError, so only one request can be in flight at a time.
Option Explicit On

Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
Imports TELTANORSystem.TELTANORNetBase.TELTANORStrings

Public Class frmUploadFileChange

#Region "Component Declarations"

    'Component level variables
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Read by the Mode setter; while True the setter skips EnableDisableFields.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE

    ''' <summary>
    ''' Target of ProcessRetrieveFile. RetrieveFile points it at the caller's RetrieveFileData
    ''' before sending, so header and file records land in that object. Being Shared, it is common
    ''' to every instance of this form.
    ''' </summary>
    Private Shared holdRetreiveData As RetrieveFileData

    ''' <summary>
    ''' Raised by SaveData only after the server accepts the change and before the form closes, so a
    ''' listener can refresh its attachment list.
    ''' </summary>
    Public Event AttachmentAdded()

    ''' <summary>
    ''' Set by the text-change handlers and cleared once LoadData has filled the fields;
    ''' EnableDisableFields enables both Save commands only while it is True.
    ''' </summary>
    Private _booDirty As Boolean = False
    ''' <summary>
    ''' Failure text and flag shared by both server calls. Each call resets them, and a reply
    ''' handler or HandleTimeout sets them; the calls return Not hadDBError.
    ''' </summary>
    Private Shared holdDBError As String = ""
    Private Shared hadDBError As Boolean = False
    ''' <summary>
    ''' True means the next data record is the header: the first record of the first status 02 reply
    ''' goes to AddHeaderInformation, every later one to AddFileString.
    ''' </summary>
    Private Shared FirstReturn As Boolean = False
    Private Shared mySocket As TELTANORSocketProxy

    Private _FileNumber As String = ""
    Private _District As String = ""
    Private _DocNum As String = ""
    Private _DocType As String = ""
    Private _Desc As String = ""

#End Region

    ''' <summary>
    ''' _DocNum identifies the attachment in both requests, but _District is sent only in the
    ''' retrieve request. _DocType and _Desc only prefill the form.
    ''' </summary>
    Public Sub New(pDistrict As String, pDocNum As String, pDocType As String, pDesc As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Setup the forms icon
        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")
        _District = pDistrict
        _DocNum = pDocNum
        _DocType = pDocType
        _Desc = pDesc
    End Sub

#Region "Component Properties"

    '------------------------------------------------------------------------------------
    ' Property: Mode
    ' Overview: Get/Set the mode of the data form
    '------------------------------------------------------------------------------------
    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = value

            '---------------------------------------
            'Setup The StatusStrip Manager
            '---------------------------------------
            Try
                ' _SSManager is created in the Load handler, so setting Mode before the form loads
                ' fails here. The exception is swallowed, and Load sets up the strip again with
                ' the stored mode.
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.AutoNumber, Mode)
            Catch ex As Exception

            End Try

            'Enable/Disable fields based on use settings and mode
            If Not _InitialLoad Then
                EnableDisableFields()
            End If

        End Set
    End Property

#End Region

#Region "Form Event Handlers"

    '------------------------------------------------------------------------------------
    ' Event: frmUploadFileChange_Load
    ' Overview: Main form loading routine.
    '           1. Sets the forms title and other formating options
    '------------------------------------------------------------------------------------
    Private Sub frmUploadFileChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Setup System Icons
        SetupIcons()

        'Load Drop down information
        LoadDropdowns()

        'Setup The Form Caption
        setupFormCaption()

        '---------------------------------------
        'Setup The StatusStrip Manager
        '---------------------------------------
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.AutoNumber, Mode)

        'Loading Saved Form Control Settings 
        LoadSettings()

        'Enable/Disable fields based on use settings and mode
        EnableDisableFields()

        ' These defaults replace the designer text. The file-type list holds only a URL row, so
        ' selecting it and locking both drop-downs leaves just the reference and description
        ' editable. LoadData runs after this, so its values win.
        lblFile.Text = "Reference :"
        lblType.Text = "Reference Type:"
        txtURL.Visible = True
        cboFileType.SelectedValue = "URL"
        cboFileType.Editable = False
        cboDocType.Editable = False

        'Load data if any exists
        LoadData()

    End Sub

    Private Sub frmUploadFileChange_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Runs on every close path, including the Me.Close in SaveData.
        SaveSettings()

    End Sub


    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        SaveData()
    End Sub

    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click, mnuClose.Click
        Me.Close()
    End Sub

    Private Sub txtURL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged
        ' Any change, including the programmatic fill in LoadData, marks the form dirty and
        ' enables Save.
        _booDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged
        _booDirty = True
        EnableDisableFields()
    End Sub


#End Region

#Region "Control Events"


#End Region

#Region "Form Routines"


    ''' <summary>
    ''' Builds each drop-down from an in-memory two-column table, binding Value as the selected
    ''' value and showing Description. The file-type list has the single row URL; the document-type
    ''' list has REQ and PO.
    ''' </summary>
    Private Sub LoadDropdowns()

        'Load Data Information
        Try

            Dim hDT As New DataTable("holdDataSet")
            hDT.Columns.Add("Value", Type.GetType("System.String"))
            hDT.Columns.Add("Description", Type.GetType("System.String"))

            Dim hDR As DataRow
            hDR = hDT.NewRow
            hDR.Item("Value") = "URL"
            hDR.Item("Description") = "URL"
            hDT.Rows.Add(hDR)

            ' Sort table
            Dim strKey As String = "Description"
            Dim strDirection As String = " ASC"
            Dim strFormat As String = "{0} {1}"
            ' Sorts by the shown text, so with two rows "PO ..." comes before "REQ ...".
            hDT.DefaultView.Sort = String.Format(strFormat, strKey, strDirection)
            cboFileType.DataSource = hDT
            cboFileType.DisplayMember = "Description"
            cboFileType.ValueMember = "Value"
            ' No row has this value; the Load handler later selects URL.
            cboFileType.SelectedValue = " "

        Catch ex As Exception

        End Try

        'Load Data Information
        Try

            Dim hDT As New DataTable("holdDataSet")
            hDT.Columns.Add("Value", Type.GetType("System.String"))
            hDT.Columns.Add("Description", Type.GetType("System.String"))

            Dim hDR As DataRow
            hDR = hDT.NewRow
            hDR.Item("Value") = "REQ"
            hDR.Item("Description") = "REQ    - Requisition"
            hDT.Rows.Add(hDR)

            hDR = hDT.NewRow
            hDR.Item("Value") = "PO"
            hDR.Item("Description") = "PO     - Purchase Order"
            hDT.Rows.Add(hDR)

            ' Sort table
            Dim strKey As String = "Description"
            Dim strDirection As String = " ASC"
            Dim strFormat As String = "{0} {1}"

            ' Catching a sort failure separately still lets the table be bound below.
            Try
                hDT.DefaultView.Sort = String.Format(strFormat, strKey, strDirection)
            Catch ex As Exception

            End Try


            cboDocType.DataSource = hDT
            cboDocType.DisplayMember = "Description"
            cboDocType.ValueMember = "Value"


        Catch ex As Exception

        End Try

    End Sub

    Private Sub SaveSettings()

        'Saving Form Control Settings 
        SaveFormSettings(Me, "")

    End Sub

    ''' <summary>
    ''' Requests the attachment keyed by _District and _DocNum. On success it shows the concatenated
    ''' file records as the reference text. Any failure leaves the fields empty and Save disabled.
    ''' </summary>
    Private Sub LoadData()
        Try

            'Data Properties
            Dim holdData As New RetrieveFileData

            'Set Properties
            With holdData
                .District = _District
                .DocID = _DocNum
            End With

            'Retrieve Data
            If RetrieveFile(holdData, False) Then

                Try
                    holdData.FileAsString.Trim()
                    ' Setting Text fires TextChanged, which sets _booDirty, so the flag is reset
                    ' after the fill. Save then stays disabled until the user edits.
                    txtURL.Text = holdData.FileAsString.Trim
                    txtDesc.Text = _Desc
                    ' Needs LoadDropdowns to have bound the table first, so that REQ or PO can
                    ' match a row.
                    cboDocType.SelectedValue = _DocType
                    _booDirty = False
                    EnableDisableFields()
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub LoadSettings()

        'Loading Form Control Settings 
        LoadFormSettings(Me, 626, 274, "")

    End Sub

    '------------------------------------------------------------------------------------
    ' Procedure: SaveData
    ' Overview: Checks the form fields and sends the changed attachment
    '           reference and description to the server.
    '------------------------------------------------------------------------------------
    Private Sub SaveData()
        Try

            ' The description is checked before the reference. Each check shows a message and
            ' returns before anything is sent.
            If txtDesc.Text.Trim = "" Then
                MsgBox("A description must be entered.", MsgBoxStyle.OkOnly, "Upload File")
                Exit Sub
            End If

            If txtURL.Text.Trim = "" Then
                MsgBox("A reference must be entered.", MsgBoxStyle.OkOnly, "Upload File")
                Exit Sub
            End If

            ' Disabling the form blocks a second save or a close while UpdateFile pumps messages
            ' with DoEvents.
            Me.Enabled = False

            'Data Properties
            Dim holdData As New UpdateFileData

            'Set Properties
            With holdData
                .DocID = _DocNum
                .Desc = txtDesc.Text.ToString
                ' Path carries the reference text. UpdateFileData.ToString keeps at most 1000
                ' characters of it and 60 of the description.
                .Path = txtURL.Text.ToString
            End With

            ' False covers both a server error and a timeout; holdDBError then holds the server
            ' text or the timeout message.
            If UpdateFile(holdData) Then
                RaiseEvent AttachmentAdded()
                Me.Enabled = True
                Me.Close()
            Else
                MsgBox(holdDBError, MsgBoxStyle.OkOnly, "Change Attachment")
                Me.Enabled = True
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Change Attachment")
        Finally

            ' Re-enables the form on every path, including when an exception was shown.
            Me.Enabled = True

        End Try
    End Sub

    '------------------------------------------------------------------------------------
    ' Procedure: DisplayStatus
    ' Parameters: (string) msg - message to be displayed
    ' Overview: Displays a status message to the user
    '------------------------------------------------------------------------------------
    Private Sub DisplayStatus(ByVal msg As String)
        setStatusMessage(Me, msg)
    End Sub

    '------------------------------------------------------------------------------------
    ' Procedure: EnableDisableFields()
    ' Overview: Enable/disable certain fields based on same control settings 
    '------------------------------------------------------------------------------------
    Private Sub EnableDisableFields()
        ' Save is available only after an edit since the last load.
        If _booDirty Then
            mnuSave.Enabled = True
            tsbSave.Enabled = True
        Else
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        End If
    End Sub

    '------------------------------------------------------------------------------------
    ' Procedure: SetupIcons
    ' Overview: Set all the icons
    '------------------------------------------------------------------------------------
    Private Sub SetupIcons()
        'Setup Menu Bar Icons
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        'Setup Menu Bar Icons
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap

        'Setup ToolBar Icons
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap
    End Sub

    '------------------------------------------------------------------------------------
    ' Procedure: setupFormCaption
    ' Overview: Build and Set form title
    '------------------------------------------------------------------------------------
    Private Sub setupFormCaption()
        Try
            ' If building the district part of the title throws, the fallback uses "NO NAME" in
            ' its place.
            CoreRoutines.SetupFormCaption(Me, "Change Attachment", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "Sample/Suite")
        Catch ex As Exception
            CoreRoutines.SetupFormCaption(Me, "Change Attachment", TELTANORClass.UserDiNo & " - NO NAME", "Sample/Suite")
        End Try
    End Sub

    Private Sub UpdateProgressBar(ByVal Percent As Integer, ByVal ProgressBarOn As Boolean)
        'Progress Bar Status
        If ProgressBarOn Then
            _SSManager.ProgressbarPanel.Visible = True
        Else
            _SSManager.ProgressbarPanel.Visible = False
        End If

        ' The value is set even when the panel is hidden.
        _SSManager.ProgressbarPanel.Value = Percent
    End Sub

#End Region

#Region "File Related Routines"

#Region "Upload File"

    ''' <summary>
    ''' Sends command 14 option 02 and blocks until the reply handler or HandleTimeout ends the
    ''' exchange, filling holdData with the header and file records. Returns True unless a database
    ''' error or timeout was recorded.
    ''' </summary>
    Friend Function RetrieveFile(ByRef holdData As RetrieveFileData, ByVal DisplayProgress As Boolean) As Boolean

        'Display Status
        DisplayStatus("Loading File...")

        'Get Data To Send
        Dim mstring As String = holdData.ToString

        'Attach Appropriate Callbacks
        While _IsProcessing
            ' Waits for any earlier request that uses the same flag, so the shared state below is
            ' not overwritten mid-exchange.
            Application.DoEvents()
        End While
        _IsProcessing = True
        holdDBError = ""
        hadDBError = False
        ' The reply handler writes into this reference, so the caller's object receives the data.
        holdRetreiveData = holdData
        FirstReturn = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' Handlers are attached before SendCommand so no reply is missed. They are removed after
        ' the wait whatever the outcome.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        With mySocket
            ' The payload is the 98-character string from RetrieveFileData.ToString.
            .CommandInfo = New ServerCommandInfo(.TaskInfo, "14", "02", "00", "N", mstring)
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for the server to finish
        While _IsProcessing
            ' DoEvents lets socket callbacks and UI messages run. The loop ends when a status 03
            ' or error reply, or HandleTimeout, clears _IsProcessing.
            Application.DoEvents()
        End While

        'Turn Off Status
        DisplayStatus("")

        'Remove Handlers
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        'Return Value 
        Return Not hadDBError

    End Function

    ''' <summary>
    ''' Handles only command 14 option 02 replies; other traffic on the shared callback is ignored.
    ''' </summary>
    Private Sub ProcessRetrieveFile(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)
        '
        'Processing Code
        ' Command: 14 (Purchase Orders)
        'Option: 02 (Retrieve Attached File)
        If (MH.strCmd = "14") And (MH.strOption = "02") Then
            'Command Received from Server 
            Dim nRecordSize As Integer = MH.strRec_Size
            Dim nNumRecs As Integer = MH.strNum_Recs

            ' Status 01 and 02 keep the wait going, 03 ends it as success, and 04 or any other
            ' code ends it with strInfo kept as the error text.
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                Case "02"
                    '02   Success
                    Try
                        _IsProcessing = True

                        'Loop Variables
                        Dim X As Integer
                        Dim Pos As Integer = 1
                        ' Records are fixed width and packed end to end. With nRecordSize 100 and
                        ' nNumRecs 3, they are read from positions 1, 101 and 201. On the first 02
                        ' reply the first record is the header and the other two are file data.
                        For X = 1 To nNumRecs
                            If FirstReturn Then
                                holdRetreiveData.AddHeaderInformation(Mid(strInfo, Pos, nRecordSize))
                                FirstReturn = False
                            Else
                                holdRetreiveData.AddFileString(Mid(strInfo, Pos, nRecordSize))

                            End If
                            ' A later 02 reply clears any earlier error flag.
                            hadDBError = False
                            Pos += nRecordSize
                        Next X
                    Catch ex As Exception

                    End Try
                Case "03"
                    '03   Complete
                    _IsProcessing = False

                Case "04"
                    '04   Database Error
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
    ''' Sends command 14 option 05 with the fixed-width string from UpdateFileData.ToString, using
    ''' the same wait-and-pump pattern as RetrieveFile. The reply carries no records.
    ''' </summary>
    Friend Function UpdateFile(ByRef holdData As UpdateFileData) As Boolean
        ' Cleared before the wait so a result left over from an earlier call cannot leak into this
        ' one.
        holdDBError = ""
        hadDBError = False

        'Display Status
        DisplayStatus("Loading File...")

        'Get Data To Send
        Dim mstring As String = holdData.ToString

        'Attach Appropriate Callbacks
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        With mySocket
            ' The payload is the 1113-character string from UpdateFileData.ToString.
            .CommandInfo = New ServerCommandInfo(.TaskInfo, "14", "05", "00", "N", mstring)
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for the server to finish
        While _IsProcessing
            Application.DoEvents()
        End While

        'Turn Off Status
        DisplayStatus("")

        'Remove Handlers
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateFile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        'Return Value 
        Return Not hadDBError

    End Function


    ''' <summary>
    ''' Handles only command 14 option 05 replies, mapping status codes the same way as
    ''' ProcessRetrieveFile but ignoring any data.
    ''' </summary>
    Private Sub ProcessUpdateFile(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)
        '
        'Processing Code
        ' Command: 14 (Purchase Orders)
        'Option: 05 (Update Attached File)
        If (MH.strCmd = "14") And (MH.strOption = "05") Then
            'Command Received from Server 
            Dim nRecordSize As Integer = MH.strRec_Size
            Dim nNumRecs As Integer = MH.strNum_Recs

            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                ' An acknowledgement only; the wait continues until status 03.
                Case "02"
                    '02   Success
                    _IsProcessing = True
                Case "03"
                    '03   Complete
                    _IsProcessing = False

                Case "04"
                    '04   Database Error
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
    ''' Removes every handler this form might have attached, since it cannot tell which request
    ''' timed out. Removing a handler that is not attached has no effect. hadDBError is set, so the
    ''' waiting call reports the request as failed.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        'Remove Handlers
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateFile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        ' Marking a failure makes the waiting call return False, so SaveData shows this message.
        hadDBError = True
        holdDBError = "The server did not respond in time."
        _IsProcessing = False

        Try
            ' The flag is already cleared, so a failure here cannot leave the caller stuck.
            CloseProgress()
        Catch ex As Exception

        End Try

    End Sub


#End Region

#Region "Helper Classes"
    '
    Public Class RetrieveFileData
        '
        Public District As String = ""
        Public Year As String = ""
        Public DocID As String = ""
        Public AppID As String = ""
        Public RecordType As String = ""
        Public RecordKey As String = ""
        Private holdFileType As String = ""
        Private holdDocIDCode As String = ""
        Private holdFileSize As Integer = 0
        Private holdFileDesc As String = ""
        Private holdEstimate As Integer = 0
        ''' <summary>
        ''' File records in arrival order; FileAsString joins them.
        ''' </summary>
        Private holdRecords() As String = Nothing
        '
        Public Function FileName() As String
            ' With a doc code "12345" and a stored type "PDF ", this returns "12345.PDF ".
            Return holdDocIDCode & "." & holdFileType
        End Function
        '
        Public Function FileAsString() As String
            ' No records returns an empty string instead of failing on UBound.
            If IsNothing(holdRecords) Then Return ""
            Dim holdFileString As New StringBuilder
            For X As Integer = 0 To UBound(holdRecords)
                holdFileString.Append(holdRecords(X))
            Next X
            Return holdFileString.ToString
        End Function
        '
        Public Function PercentComplete(ByVal pRecCount As Integer) As Integer
            ' With 3 records received and an estimate of 8: 3 / 8 * 100 = 37.5, plus 0.5 gives 38.
            Return CType((pRecCount / holdEstimate) * 100 + 0.5, Integer)
        End Function
        '
        Public Sub AddFileString(ByVal pData As String)
            Try
                If IsNothing(holdRecords) Then
                    ReDim holdRecords(0)
                    holdRecords(0) = pData
                Else
                    ' Grows the array by one slot per record with ReDim Preserve.
                    Dim nIndex As Integer = UBound(holdRecords) + 1
                    ReDim Preserve holdRecords(nIndex)
                    holdRecords(nIndex) = pData
                End If

            Catch ex As Exception

            End Try
        End Sub
        '
        Public Sub AddHeaderInformation(ByVal pData As String)
            Try
                ' Header layout: type in 1-4, doc code in 5-13, size in 14-25, description in
                ' 26-85, record estimate in 86-95, all trimmed.
                holdFileType = Mid(pData, 1, 4).Trim
                If holdFileType = "PDFX" Then
                    holdFileType = "PDF "
                End If
                holdDocIDCode = Mid(pData, 5, 9).Trim
                Try
                    ' Nested Try: a non-numeric size keeps 0 and parsing continues with the
                    ' description.
                    holdFileSize = Mid(pData, 14, 12).Trim
                Catch ex As Exception

                End Try
                holdFileDesc = Mid(pData, 26, 60).Trim
                Try
                    holdEstimate = Mid(pData, 86, 10).Trim
                Catch ex As Exception

                End Try
            Catch ex As Exception

            End Try
        End Sub


        '
        Public Overrides Function ToString() As String
            ' Builds a 98-character request. District goes in 1-3, year in 4-7, DocID in 8-16,
            ' AppID in 17-22, RecordType in 23-28 and RecordKey in 29-48. Positions 49-98 stay
            ' spaces.
            Dim str As String = ""
            Try
                str = str.PadRight(98, " "c)
                ' The Mid statement never writes past the given length or lengthens the string.
                ' District "7" becomes "007", and a longer value is cut to its first three
                ' characters.
                Mid(str, 1, 3) = District.PadLeft(3, "0"c)
                Mid(str, 4, 4) = Year
                Mid(str, 8, 9) = DocID.PadRight(9, " "c)
                Mid(str, 17, 6) = AppID.PadRight(6, " "c)
                Mid(str, 23, 6) = RecordType.PadRight(6, " "c)
                Mid(str, 29, 20) = RecordKey.PadRight(20, " "c)
            Catch ex As Exception

            End Try

            Return str
        End Function
        '
    End Class


    Public Class UpdateFileData
        '
        Public DocID As String = ""
        Public Desc As String = ""
        Public Path As String = ""

        '
        Public Overrides Function ToString() As String
            ' Builds a 1113-character update request. DocID is zero-filled in 1-9 ("1234" becomes
            ' "000001234"), Desc goes in 10-69 and Path in 70-1069, with 1070-1113 left as spaces.
            Dim str As String = ""
            Try
                str = str.PadRight(1113, " "c)
                Mid(str, 1, 9) = DocID.PadLeft(9, "0"c)
                ' A description over 60 characters is cut to 60 by the Mid statement.
                Mid(str, 10, 60) = Desc.PadRight(60, " "c)
                Mid(str, 70, 1000) = Path.PadRight(1000, " "c)
            Catch ex As Exception

            End Try

            Return str
        End Function
        '
    End Class
    '
#End Region

#End Region

End Class
