' Shows the approval comments recorded against one requisition in a grid whose columns are
' read-only. On load the form sets up its status strip, icons and grid columns, then GetData sends
' a key built from the constructor's key to a server task and pumps the message loop until
' ProcessGetData or HandleTimeout clears the shared _IsProcessing flag. ProcessGetData slices the
' fixed-width reply into header fields and an array of RoutingData entries, and LoadData then
' turns each comment of each entry into one grid row. Window and grid layout are restored on load
' and saved on close under the same grid settings name.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations


Public Class frmApprovalNotes
    Private _Mode As DATA_FORM_MODE
    Private _HatchColor As Color

    ''' <summary>
    ''' Shared across instances and pointed at _MySocketProxy by GetData, so every open copy of this
    ''' form sends through the same proxy object.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORNetBase.TELTANORSocketProxy
    Private _tslEmployee As ToolStripStatusLabel
    ''' <summary>
    ''' Index of the last filled _RoutingData slot; the start-of-data reply sets it to -1 so the
    ''' first increment yields index 0.
    ''' </summary>
    Private _intRecordCount As Integer = 0
    ''' <summary>
    ''' True once the leading header block of the first data record has been parsed; after that,
    ''' every data record is read as routing entries starting at position 1.
    ''' </summary>
    Private _booHeaderReceived As Boolean
    ''' <summary>
    ''' Must hold at least 18 characters, or GetData refuses to query; only its first 18 characters
    ''' are sent.
    ''' </summary>
    Private _HoldKey As String = ""
    Private _RequisitionNumber As String = ""
    Private _SSManager As TELTANORNetBase.TELTANORStatusStripManager
    Private _ReqDescription As String = ""
    Private _AssignedPO As String = ""
    Private _DatePrinted As String = ""
    Private _TimesPrinted As String = ""
    Private _RountingGroupID As String = ""
    Private _RountingGroupDesc As String = ""
    Private _POAssignedBy As String = ""
    ''' <summary>
    ''' Filled by ProcessGetData with one element per routing entry and read by LoadData; it is
    ''' reset to Nothing when a new reply starts and stays Nothing if no routing entries arrive.
    ''' </summary>
    Private _RoutingData As RoutingData()

    ''' <summary>
    ''' One routing entry sliced from the reply. Every field keeps the raw fixed-width text, padding
    ''' included, and Comments stays Nothing when the comment count is zero or cannot be converted
    ''' to a number.
    ''' </summary>
    Private Structure RoutingData
        Dim SeriesValue As String
        Dim SequenceValue As String
        Dim SuffixVaule As String
        Dim QueueName As String
        Dim ReferredQueueName As String
        Dim ApprovalUser As String
        Dim ReferredSequence As String
        Dim ApproveWaitingDate As String
        Dim ApproveWaitingTime As String
        Dim Status As String
        Dim NumberOfComments As String
        Dim Comments As String()
        Dim RuleField As String
    End Structure

    ''' <summary>
    ''' Stores the key used by GetData and the requisition number drawn in the status strip; both
    ''' must be set before Load runs, since Load queries the server at once.
    ''' </summary>
    Public Sub New(Key As String, RequisitionNumber As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _HoldKey = Key
        _RequisitionNumber = RequisitionNumber
    End Sub

    Private Sub frmApprovalNotes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Order matters: grid columns must exist before saved grid settings are applied, and the query
    ''' must finish before LoadData reads _RoutingData, which works because GetData blocks until the
    ''' reply is complete.
    ''' </summary>
    Private Sub frmApprovalNotes_Load(sender As Object, e As EventArgs) Handles Me.Load
        setUpStatusStrips()
        SetupIcons()
        LoadSettings()
        FormatGrid()
        GetData()
        LoadData()
        grdData.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser + "\temp\"
    End Sub

    Private Sub mnuPrintGrid_Click(sender As Object, e As EventArgs) Handles mnuPrintGrid.Click, tsbPrintGrid.Click
        grdData.OutputGrid()
    End Sub

    Private Sub tsbPrintForm_Click(sender As Object, e As EventArgs) Handles tsbPrintForm.Click
        PrintForm()
    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click
        PrintForm()
    End Sub

    Private Sub tsmClose_Click(sender As Object, e As EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
    End Sub

    Private Sub FormatGrid()
        With grdData
            .Editable = True
            .ReadOnly = False
            .GridFont = New Font("Courier New", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True
            .Columns.Add("User", "User")
            .Columns("User").HeaderText = "User"
            .Columns("User").Width = 90
            .Columns("User").ReadOnly = True
            .Columns("User").Visible = True
            .Columns("User").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("User").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Queue", "Queue")
            .Columns("Queue").HeaderText = "Queue"
            .Columns("Queue").Width = 100
            .Columns("Queue").ReadOnly = True
            .Columns("Queue").Visible = True
            .Columns("Queue").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Queue").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Comment", "Comment")
            .Columns("Comment").HeaderText = "Comment"
            .Columns("Comment").Width = 500
            .Columns("Comment").ReadOnly = True
            .Columns("Comment").Visible = True
            .Columns("Comment").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Comment").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Runs after the three columns are added so saved widths and column order have columns
            ' to map onto; the name matches the one SaveSettings writes on close.
            TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdData, True, True, False, "frmApprovalNotesGrid")
        End With
    End Sub

    Private Sub DisplayStatus(msg As String)
        tslStatus.Text = msg
    End Sub


    Private Sub setUpStatusStrips()
        'Set up the status strips...
        'Note, we do not set a panel id for Employee number because we do not want
        'this panel to be visible. It will get filled in later programmatically.
        _SSManager = New TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Startup, TELTANOREnumerations.DATA_FORM_MODE.READ_ONLY)
        ' The message panel is hijacked for custom drawing instead of plain text, so its content
        ' comes from PaintMessagePanel.
        _tslEmployee = _SSManager.MessagePanel
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        ssStatus.BringToFront()

    End Sub

    Private Sub PaintMessagePanel(sender As Object, e As PaintEventArgs)
        Dim sBgBrush As New SolidBrush(Color.LightBlue)
        Dim s As New SolidBrush(Color.Black)
        With _tslEmployee
            e.Graphics.FillRectangle(sBgBrush, .ContentRectangle)
            '???? Vertically center the text.
            Dim s2 As String = "Requisition: " + _RequisitionNumber
            Dim sizeF As SizeF = e.Graphics.MeasureString(s2, .Font)
            Dim h As Single = 5
            ' Centres the text vertically: with a content height of 22 and a measured text height
            ' of 14, v is (22 - 14) / 2 = 4.
            Dim v As Single = (.ContentRectangle.Height - sizeF.Height) / 2
            e.Graphics.DrawString(s2, .Font, s, h, v)
            ' The window title is reassigned on every repaint of the panel.
            Me.Text = "Approval Notes"
        End With
        ' Both brushes are created on each paint, so they are disposed here to avoid leaking GDI
        ' handles.
        sBgBrush.Dispose()
        s.Dispose()
    End Sub


    Private Sub LoadData()
        Try
            grdData.Rows.Clear()
            ' Leaves the grid empty when the query produced no routing entries or timed out.
            If IsNothing(_RoutingData) Then Return
            ' Running row index: rows were just cleared, so the row added for the first comment is
            ' row 0 and each later comment is the next row.
            Dim CommentCount = -1
            For Each rd In _RoutingData
                ' Entries whose comment count was zero or unreadable have no Comments array and
                ' add no rows.
                If IsNothing(rd.Comments) Then
                    Continue For
                End If
                For Each Comment In rd.Comments
                    CommentCount += 1
                    grdData.AddRow()
                    grdData.SetCellValue(0, CommentCount, rd.ApprovalUser)
                    grdData.SetCellValue(1, CommentCount, rd.QueueName)
                    ' Comments arrive as 50-character slices, so trailing padding is trimmed; user
                    ' and queue keep their padding.
                    grdData.SetCellValue(2, CommentCount, Comment.Trim)
                Next
            Next

        Catch ex As Exception
            'If you're here, there was a problem with the layout of teh form...

        End Try
    End Sub

    Private Sub SetFormMode(ByVal formMode As DATA_FORM_MODE)

    End Sub

    Private Sub SetupIcons()

        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        'Menu options
        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap

        'Toolbar options
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap
    End Sub

    Private Sub PrintForm()
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub SaveSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(grdData, True, True, True, "frmApprovalNotesGrid")
    End Sub

    Private Sub LoadSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 765, 400, "")
    End Sub

    Protected Friend Function GetData() As String()
        Dim Data() As String = Nothing
        Dim Key As String = ""
        Try
            ' The server key needs at least 18 characters of input; a shorter or missing key stops
            ' the query before the busy flag is touched.
            If _HoldKey Is Nothing OrElse _HoldKey.Length < 18 Then
                DisplayStatus("GetData called with a mal-formed key")
                Return Nothing
            End If
            ' Builds a 68-character space-filled request, then overwrites its first 18 positions
            ' with the key; characters of _HoldKey beyond 18 are dropped.
            Key = Key.PadRight(68, " "c)
            Mid(Key, 1, 18) = _HoldKey
        Catch ex As Exception

        End Try
        ' Waits for any other request that holds the shared busy flag, pumping messages so the UI
        ' and socket callbacks keep running.
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        _IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        ' The handlers are attached only for this request and removed after the wait, so callbacks
        ' meant for other requests on _SCB do not reach this form afterwards.
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetData
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout


        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy

        ' Command "03" with option "03" is what ProcessGetData checks for in each reply header, so
        ' replies to other commands are ignored.
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM",
                                                                      "GENERAL")

        Dim lcmd As New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo,
                                                            "03", "03", "00", "N",
                                                            Key)
        With _SearchSocket
            .CommandInfo = lcmd
            .SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")

        ' Blocks here until ProcessGetData sees a success, error or unknown status, or
        ' HandleTimeout fires; each of those clears _IsProcessing.
        Do While _IsProcessing
            Application.DoEvents()
        Loop
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetData
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
        Return Data
    End Function

    Private Sub ProcessGetData(sender As Object, ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, strInfo As String,
                               ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        ' The reply arrives in several callbacks, told apart by strStatus: "01" starts, "02"
        ' carries records, "03" ends successfully, "04" carries an error text.
        If MH.strCmd = "03" And MH.strOption = "03" Then
            'Status Stuff is here
            'Array base is 1 so databse indexing is 1 based.
            Dim RecSize As Integer = MH.strRec_Size
            ' NumRecs counts the 620-character records packed in strInfo; in the first data record
            ' the header block counts as one of them.
            Dim NumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01" 'Start of data 
                    _IsProcessing = True
                    _booHeaderReceived = False
                    _RoutingData = Nothing
                    ' Clears the previous result so a new reply rebuilds the array from index 0.
                    _intRecordCount = -1
                Case "02" 'Data record
                    _IsProcessing = True
                    Dim Ptr As Integer = 1
                    Dim i As Integer
                    ' Header fields occupy positions 1 to 106 of the first 620-character block, so
                    ' routing entries in that first message begin at position 621.
                    If Not _booHeaderReceived Then
                        _ReqDescription = Mid(strInfo, 1, 30)
                        _AssignedPO = Mid(strInfo, 31, 6)
                        _DatePrinted = Mid(strInfo, 37, 10)
                        _TimesPrinted = Mid(strInfo, 47, 2)
                        _RountingGroupID = Mid(strInfo, 49, 12)
                        _RountingGroupDesc = Mid(strInfo, 61, 30)
                        _POAssignedBy = Mid(strInfo, 91, 16)
                        _booHeaderReceived = True
                        Ptr += 620
                        ' The loop starts at 2 because record 1 was the header; with NumRecs = 3,
                        ' two routing entries are read, at positions 621 and 1241.
                        If NumRecs > 1 Then
                            For i = 2 To NumRecs
                                _intRecordCount += 1
                                ' Grows the array by one slot per entry and keeps the entries
                                ' already read from earlier messages.
                                ReDim Preserve _RoutingData(_intRecordCount)
                                _RoutingData(_intRecordCount).SeriesValue = Mid(strInfo, Ptr, 2)
                                _RoutingData(_intRecordCount).SequenceValue = Mid(strInfo, Ptr + 2, 2)
                                _RoutingData(_intRecordCount).SuffixVaule = Mid(strInfo, Ptr + 4, 2)
                                _RoutingData(_intRecordCount).QueueName = Mid(strInfo, Ptr + 6, 12)
                                _RoutingData(_intRecordCount).ReferredQueueName = Mid(strInfo, Ptr + 18, 12)
                                _RoutingData(_intRecordCount).ApprovalUser = Mid(strInfo, Ptr + 30, 16)
                                _RoutingData(_intRecordCount).ReferredSequence = Mid(strInfo, Ptr + 46, 2)
                                _RoutingData(_intRecordCount).ApproveWaitingDate = Mid(strInfo, Ptr + 48, 10)
                                _RoutingData(_intRecordCount).ApproveWaitingTime = Mid(strInfo, Ptr + 58, 8)
                                _RoutingData(_intRecordCount).Status = Mid(strInfo, Ptr + 66, 2)
                                _RoutingData(_intRecordCount).NumberOfComments = Mid(strInfo, Ptr + 68, 2)
                                'Comments are broken into 50 byte pieces at this location: Postiion 70
                                Try
                                    ' With a count of "03", three slices are read at Ptr+70,
                                    ' Ptr+120 and Ptr+170. A count that is blank or not numeric
                                    ' makes CInt throw, the catch swallows it and Comments stays
                                    ' Nothing.
                                    If CInt(_RoutingData(_intRecordCount).NumberOfComments) > 0 Then
                                        ReDim _RoutingData(_intRecordCount).Comments(CInt(_RoutingData(_intRecordCount).NumberOfComments) - 1)
                                        Dim Index As Integer = 0
                                        Dim Ptr1 As Integer = Ptr + 70
                                        For Index = 0 To CInt(_RoutingData(_intRecordCount).NumberOfComments) - 1
                                            _RoutingData(_intRecordCount).Comments(Index) = Mid(strInfo, Ptr1, 50)
                                            Ptr1 += 50
                                        Next
                                    End If
                                Catch ex As Exception

                                End Try


                                ' Ten 50-character comment slots fit between offset 70 and this
                                ' rule field at offset 570, inside the 620-character entry.
                                _RoutingData(_intRecordCount).RuleField = Mid(strInfo, Ptr + 570, 12)
                                Ptr += 620
                            Next
                        End If
                    Else
                        ' Later data messages have no header block, so every one of the NumRecs
                        ' records is a routing entry starting at position 1; this branch does not
                        ' read RuleField.
                        For i = 1 To NumRecs
                            _intRecordCount += 1
                            ReDim Preserve _RoutingData(_intRecordCount)
                            _RoutingData(_intRecordCount).SeriesValue = Mid(strInfo, Ptr, 2)
                            _RoutingData(_intRecordCount).SequenceValue = Mid(strInfo, Ptr + 2, 2)
                            _RoutingData(_intRecordCount).SuffixVaule = Mid(strInfo, Ptr + 4, 2)
                            _RoutingData(_intRecordCount).QueueName = Mid(strInfo, Ptr + 6, 12)
                            _RoutingData(_intRecordCount).ReferredQueueName = Mid(strInfo, Ptr + 18, 12)
                            _RoutingData(_intRecordCount).ApprovalUser = Mid(strInfo, Ptr + 30, 16)
                            _RoutingData(_intRecordCount).ReferredSequence = Mid(strInfo, Ptr + 46, 2)
                            _RoutingData(_intRecordCount).ApproveWaitingDate = Mid(strInfo, Ptr + 48, 10)
                            _RoutingData(_intRecordCount).ApproveWaitingTime = Mid(strInfo, Ptr + 58, 8)
                            _RoutingData(_intRecordCount).Status = Mid(strInfo, Ptr + 66, 2)
                            _RoutingData(_intRecordCount).NumberOfComments = Mid(strInfo, Ptr + 68, 2)
                            'Comments are broken into 50 byte pieces at this location: Postiion 70
                            Try
                            If CInt(_RoutingData(_intRecordCount).NumberOfComments) > 0 Then
                                ReDim _RoutingData(_intRecordCount).Comments(CInt(_RoutingData(_intRecordCount).NumberOfComments) - 1)
                                Dim Index As Integer = 0
                                Dim Ptr1 As Integer = Ptr + 70
                                For Index = 0 To CInt(_RoutingData(_intRecordCount).NumberOfComments) - 1
                                    _RoutingData(_intRecordCount).Comments(Index) = Mid(strInfo, Ptr1, 50)
                                    Ptr1 += 50
                                Next
                            End If
                            Catch ex As Exception

                            End Try

                            Ptr += 620
                        Next
                    End If
                    ' Tells the success branch that at least one data message arrived, so it can
                    ' decide whether to report an empty result.
                    _ResultsFound = True

                ' Clearing _IsProcessing here is what releases the wait loop in GetData.
                Case "03" 'Success
                    If _ResultsFound Then
                        DisplayStatus("")
                    Else
                        MsgBox("No records were found.", MsgBoxStyle.OkOnly)
                        DisplayStatus("")
                    End If
                    DisplayStatus("")
                    _IsProcessing = False
                ' The server's error text is shown to the user as-is, then the waiting query is
                ' released.
                Case "04"
                    DisplayStatus("")
                    MsgBox(strInfo, MsgBoxStyle.OkOnly)

                    _IsProcessing = False
                ' Any other status ends the wait too, so GetData never spins forever on an
                ' unexpected reply.
                Case Else
                    DisplayStatus("Unknown error ocurred..")
                    _IsProcessing = False
            End Select
        End If
    End Sub



    ''' <summary>
    ''' Detaches both callbacks first so a late reply cannot update the form, then clears the busy
    ''' flag so the wait loop in GetData returns with whatever data had arrived.
    ''' </summary>
    Private Sub HandleTimeout(sender As Object)
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetData
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        _IsProcessing = False
        Try
            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try
    End Sub

End Class
