' Handles the database server's replies for the main form and works out whether the grid
' navigation buttons should be enabled. ProcessDatabaseReturn runs once per reply message and
' branches on the header's command, option and status codes. For each request type, status 01
' resets the target buffer and 02 appends fixed-width records sliced out of strInfo. Status 03, 04
' or any unknown code ends the exchange by detaching the handlers through remDatabaseEventHandles
' and clearing _IsProcessing. HandleTimeout ends an exchange the same way when the server does not
' answer. The navigation functions read MainMode and the current row of the matching grid.
Imports System.Data.SqlClient

Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements TELTANORNetBase.ITerminator


    ''' <summary>
    ''' Within one request the 01 reply has to arrive before any 02 reply, because 01 resets the
    ''' buffer and counter that 02 appends to; several 02 replies in a row keep appending to the
    ''' same buffer. In every branch, _IsProcessing goes False only on a terminal status.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        ' Handle all returns from the Database Server

        Dim intPCTR As Integer

        ' CInt throws on a non-numeric header value, so a malformed count fails here before any
        ' branch runs.
        Dim intRecSize As Integer = CInt(MH.strRec_Size)
        ' intNumRecs sets how many fixed-width records each data branch slices out of strInfo;
        ' zero or less means nothing is appended.
        Dim intNumRecs As Integer = CInt(MH.strNum_Recs)

        Select Case MH.strCmd

            Case "03"

                Select Case MH.strOption

                    Case "01"
                        ' request to server is being processed

                        Select Case MH.strStatus

                            Case "01"
                                '' Server is reporting that request has been accepted and informs us of record size

                                _IsProcessing = True
                                ' Dropping the old array means a new query never shows rows left
                                ' over from an earlier one.
                                _QueueResults = Nothing
                                ' Starts at -1 because the data loop increments before writing, so
                                ' the first record lands at index 0. _intRecordCount therefore
                                ' ends as the last index, not the count: three records leave it at
                                ' 2.
                                _intRecordCount = -1

                            Case "02"
                                ' Server is returning data

                                _IsProcessing = True
                                If intNumRecs > 0 Then
                                    ' Records are packed end to end in strInfo, and intPointer is
                                    ' the 1-based start of the current record, as Mid expects.
                                    Dim intPointer As Integer = 1
                                    For intPCTR = 1 To intNumRecs
                                        _intRecordCount += 1
                                        ReDim Preserve _QueueResults(_intRecordCount)

                                        ' Each offset below is relative to the record start. The
                                        ' second record starts at 1 + 273 = 274, so its
                                        ' ReqDescription is characters 280 to 309.
                                        _QueueResults(_intRecordCount).ReqNumber = Mid(strInfo, intPointer, 6)
                                        _QueueResults(_intRecordCount).ReqDescription = Mid(strInfo, intPointer + 6, 30)
                                        _QueueResults(_intRecordCount).DateAdded = Mid(strInfo, intPointer + 36, 10)
                                        _QueueResults(_intRecordCount).Series = Mid(strInfo, intPointer + 46, 2)
                                        _QueueResults(_intRecordCount).QueueKey = Mid(strInfo, intPointer + 48, 12)
                                        _QueueResults(_intRecordCount).QueueSeqNo = Mid(strInfo, intPointer + 60, 2)
                                        _QueueResults(_intRecordCount).RoutingSeqSuf = Mid(strInfo, intPointer + 62, 18)
                                        _QueueResults(_intRecordCount).ReferredFlag = Mid(strInfo, intPointer + 80, 1)
                                        _QueueResults(_intRecordCount).VendorName = Mid(strInfo, intPointer + 81, 30)
                                        _QueueResults(_intRecordCount).Amount = Mid(strInfo, intPointer + 111, 14)
                                        _QueueResults(_intRecordCount).SubmittedUser = Mid(strInfo, intPointer + 125, 8)
                                        _QueueResults(_intRecordCount).SubmittedGroup = Mid(strInfo, intPointer + 133, 12)
                                        _QueueResults(_intRecordCount).NotesPresent = Mid(strInfo, intPointer + 145, 1)
                                        _QueueResults(_intRecordCount).POAssignFlag = Mid(strInfo, intPointer + 146, 1)
                                        _QueueResults(_intRecordCount).DeliveryDate = Mid(strInfo, intPointer + 147, 10)
                                        _QueueResults(_intRecordCount).SiteCode = Mid(strInfo, intPointer + 157, 4)
                                        _QueueResults(_intRecordCount).Commodity = Mid(strInfo, intPointer + 161, 12)
                                        ' These single-character flags map "Y" to True and
                                        ' anything else to False, including a blank or a missing
                                        ' character past the end of strInfo.
                                        If Mid(strInfo, intPointer + 173, 1) = "Y" Then
                                            _QueueResults(_intRecordCount).ReferedBackMode = True
                                        Else
                                            _QueueResults(_intRecordCount).ReferedBackMode = False
                                        End If
                                        If Mid(strInfo, intPointer + 174, 1) = "Y" Then
                                            _QueueResults(_intRecordCount).HasRQNote = True
                                        Else
                                            _QueueResults(_intRecordCount).HasRQNote = False
                                        End If
                                        If Mid(strInfo, intPointer + 175, 1) = "Y" Then
                                            _QueueResults(_intRecordCount).AttachmentPresent = True
                                        Else
                                            _QueueResults(_intRecordCount).AttachmentPresent = False
                                        End If
                                        ' Only "A" gives True; "N", "C" or any other character
                                        ' gives False.
                                        If Mid(strInfo, intPointer + 176, 1) = "A" Then ' may stay with "A"  may change to "N" or "C"
                                            _QueueResults(_intRecordCount).ReqWithoutAccts = True
                                        Else
                                            _QueueResults(_intRecordCount).ReqWithoutAccts = False
                                        End If
                                        If Mid(strInfo, intPointer + 177, 1) = "Y" Then
                                            _QueueResults(_intRecordCount).CanApproveWOAccts = True
                                        Else
                                            _QueueResults(_intRecordCount).CanApproveWOAccts = False
                                        End If
                                        _QueueResults(_intRecordCount).RQARDate = Mid(strInfo, intPointer + 178, 10)
                                        _QueueResults(_intRecordCount).POType = Mid(strInfo, intPointer + 188, 2)
                                        ' Each record takes 273 characters, but the fields read
                                        ' above stop at offset 190, so the rest of each record is
                                        ' skipped.
                                        intPointer = intPointer + 273


                                    Next

                                End If

                            ' A clean end of the reply stream: the status bar is cleared and the
                            ' handlers are detached so that later replies no longer reach this
                            ' method.
                            Case "03"
                                ' Server is reporting nothing went wrong but has no more to report

                                DisplayStatus("")
                                ' Remove all Event Handles
                                remDatabaseEventHandles()
                                _IsProcessing = False

                            ' For this option the error text in strInfo is not shown to the user;
                            ' only the status bar is cleared.
                            Case "04"
                                ' Server is telling us that something went wrong.. look in strinfo for usable text

                                DisplayStatus("")
                                ' Remove all Event Handles
                                remDatabaseEventHandles()
                                _IsProcessing = False

                            ' An unrecognised status is treated as terminal, so the handlers are
                            ' detached and the form does not stay in the processing state.
                            Case Else
                                '' unknown status receive

                                DisplayStatus("Unknown error ocurred..")
                                ' Remove all Event Handles
                                remDatabaseEventHandles()
                                _IsProcessing = False

                        End Select

                    Case "02"
                        ' Queue Legend

                        Select Case MH.strStatus

                            Case "01"
                                '' Server is reporting that request has been accepted and informs us of record size

                                _IsProcessing = True
                                ' The legend uses the same shared _intRecordCount as the queue
                                ' results, reset to -1 with the same index convention.
                                _QueueLegend = Nothing
                                _intRecordCount = -1

                            Case "02"
                                ' Server is returning data

                                _IsProcessing = True
                                If intNumRecs > 0 Then
                                    Dim intPointer As Integer = 1
                                    For intPCTR = 1 To intNumRecs
                                        _intRecordCount += 1
                                        ' ReDim Preserve grows the array by one element per
                                        ' record, keeping the entries already parsed.
                                        ReDim Preserve _QueueLegend(_intRecordCount)
                                        _QueueLegend(_intRecordCount).SequenceNumber = Mid(strInfo, intPointer, 2)
                                        _QueueLegend(_intRecordCount).Name = Mid(strInfo, intPointer + 2, 30)
                                        _QueueLegend(_intRecordCount).Owner = Mid(strInfo, intPointer + 32, 16)
                                        _QueueLegend(_intRecordCount).AbsentFlag = Mid(strInfo, intPointer + 48, 1)
                                        _QueueLegend(_intRecordCount).DateAbsentsEnds = Mid(strInfo, intPointer + 49, 10)

                                        ' Legend records take 109 characters each, and the fields
                                        ' read cover only the first 59.
                                        intPointer = intPointer + 109

                                    Next

                                End If


                            Case "03"
                                ' Server is reporting nothing went wrong but has no more to report

                                DisplayStatus("")
                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case "04"
                                ' Server is telling us that something went wrong.. look in strinfo for usable text

                                DisplayStatus("")
                                ' Unlike the queue results branch, the legend error path shows the
                                ' server's message text in a message box.
                                MsgBox(strInfo)
                                ' Remove all Event Handles
                                remDatabaseEventHandles()
                                _IsProcessing = False

                            Case Else
                                '' unknown status receive

                                DisplayStatus("Unknown error ocurred..")
                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                        End Select

                    Case "06"
                        Select Case MH.strStatus

                            Case "01"
                                '' Server is reporting that request has been accepted and informs us of record size

                                _IsProcessing = True
                                ' Clears the results of any earlier PO assignment so that stale
                                ' values cannot outlive this request.
                                _booEnterPONumber = False
                                _booUpdateSuccess = False
                                _AssignedPO = ""

                            Case "02"
                                ' Server is returning data

                                _IsProcessing = True

                                ' Arrival of a data reply alone marks the update as successful;
                                ' strInfo is not checked further.
                                _booUpdateSuccess = True

                                ' The assigned PO number is the 6 characters starting at position
                                ' 46 of the reply.
                                _AssignedPO = Mid(strInfo, 46, 6)

                            Case "03"
                                ' Server is reporting nothing went wrong but has no more to report

                                DisplayStatus("")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case "04"
                                ' Server is telling us that something went wrong.. look in strinfo for usable text

                                DisplayStatus("")

                                ' The match is against an exact 47-character prefix. This one
                                ' error sets _booEnterPONumber instead of showing a message box;
                                ' any other error text is shown to the user.
                                If Mid(strInfo, 1, 47) = "Error: Could not automatically assign PO number" Then
                                    _booEnterPONumber = True
                                Else
                                    MsgBox(strInfo)
                                End If

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case Else
                                '' unknown status receive

                                DisplayStatus("Unknown error ocurred..")
                                ' Remove all Event Handles
                                remDatabaseEventHandles()
                                _IsProcessing = False

                        End Select

                    ' Follows the same reset, data and error pattern as option 06, but reads the
                    ' PO number from a different position and reports success on the status bar.
                    Case "13"

                        Select Case MH.strStatus

                            Case "01"
                                '' Server is reporting that request has been accepted and informs us of record size

                                _IsProcessing = True
                                _booUpdateSuccess = False
                                _booEnterPONumber = False
                                _AssignedPO = ""

                            Case "02"
                                ' Server is returning data

                                _IsProcessing = True

                                _booUpdateSuccess = True
                                ' Here the PO number starts at position 51, not at 46 as in option
                                ' 06.
                                _AssignedPO = Mid(strInfo, 51, 6)

                            Case "03"
                                ' Server is reporting nothing went wrong but has no more to report

                                DisplayStatus("Record Updated.")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case "04"
                                ' Server is telling us that something went wrong.. look in strinfo for usable text

                                DisplayStatus("")

                                If Mid(strInfo, 1, 47) = "Error: Could not automatically assign PO number" Then
                                    _booEnterPONumber = True
                                Else
                                    MsgBox(strInfo)
                                End If

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False


                            Case Else
                                '' unknown status receive

                                DisplayStatus("Unknown error ocurred..")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                        End Select

                    Case "15"

                        Select Case MH.strStatus

                            Case "01"
                                '' Server is reporting that request has been accepted and informs us of record size

                                _IsProcessing = True

                            Case "02"
                                ' Server is returning data

                                _IsProcessing = True

                                If intNumRecs > 0 Then
                                    ' Parse This Data
                                    If Mid(strInfo, 1, 1) = "Y" Then
                                        ' Routing is enabled only when the server sends "Y" in
                                        ' position 1 and the current user is also a
                                        ' RemoteEntryUser; either condition alone leaves it False.
                                        If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                                            booRoutingEnabled = True
                                        Else
                                            booRoutingEnabled = False
                                        End If
                                    Else
                                        booRoutingEnabled = False
                                    End If

                                    ' strInfo carries four positional single-character flags, and
                                    ' this reads position 2.
                                    If Mid(strInfo, 2, 1) = "Y" Then
                                        booRoutingSuperuser = True
                                    Else
                                        booRoutingSuperuser = False
                                    End If

                                    ' Defaults to True: only an explicit "N" turns the legend off,
                                    ' so a blank or short reply leaves it on.
                                    If Mid(strInfo, 3, 1) = "N" Then
                                        booQueueLegend = False
                                    Else
                                        booQueueLegend = True
                                    End If

                                    ' The result is always one of "D", "N" or "Y"; any character
                                    ' other than "D" or "N", including a blank, becomes "Y".
                                    If Mid(strInfo, 4, 1) = "D" Then
                                        booChangeLogDisplay = "D"
                                    ElseIf Mid(strInfo, 4, 1) = "N" Then
                                        booChangeLogDisplay = "N"
                                    Else
                                        booChangeLogDisplay = "Y"
                                    End If
                                End If

                            ' Unlike the other options, the terminal statuses here leave the
                            ' status bar untouched.
                            Case "03"
                                ' Server is reporting nothing went wrong but has no more to report

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case "04"
                                ' Server is telling us that something went wrong.. look in strinfo for usable text

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False


                            Case Else
                                '' unknown status receive

                                DisplayStatus("Unknown error ocurred..")
                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                        End Select

                End Select

            Case "05"

                Select Case MH.strOption

                    Case "02"
                        ' req to server is being processed 

                        Select Case MH.strStatus

                            Case "01"
                                '' Server is reporting that request has been accepted and informs us of record size

                                _IsProcessing = True
                                ' Starts with a one-element array and a pointer of -1. The first
                                ' record increments the pointer to 0 and overwrites that
                                ' placeholder element.
                                _POQuickViewText = New POQuickViewData(0) {}
                                _RecordPointer = -1

                            Case "02"
                                ' Server is returning data

                                _booPOQuickViewHasData = True

                                If intNumRecs > 0 Then

                                    Dim loopctr As Integer = 0

                                    Dim intPointer As Integer = 1
                                    For loopctr = 0 To intNumRecs - 1

                                        _RecordPointer += 1
                                        ReDim Preserve _POQuickViewText(_RecordPointer)
                                        _POQuickViewText(_RecordPointer).Type = Mid$(strInfo, intPointer, 2)
                                        _POQuickViewText(_RecordPointer).SubType = Mid$(strInfo, intPointer + 2, 2)
                                        _POQuickViewText(_RecordPointer).LineNumber = Mid$(strInfo, intPointer + 4, 4)
                                        _POQuickViewText(_RecordPointer).SpecialSubType = Mid$(strInfo, intPointer + 8, 2)
                                        ' The text begins at the offset held in CCanApproveWOAccts
                                        ' rather than at a literal, and takes 100 characters.
                                        _POQuickViewText(_RecordPointer).Text = Mid$(strInfo, intPointer + CCanApproveWOAccts, 100)
                                        ' PO quick-view records take 120 characters each.
                                        intPointer = intPointer + 120
                                    Next
                                End If

                            Case "03"
                                ' Server is reporting nothing went wrong but has no more to report

                                DisplayStatus("")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case "04"
                                ' Server is telling us that something went wrong.. look in strinfo for usable text

                                DisplayStatus("")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case Else

                                '' unknown status receive

                                DisplayStatus("Unknown error ocurred..")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                        End Select

                End Select
            Case "13"

                Select Case CType(MH.strOption, String)

                    Case "05"

                        Select Case MH.strStatus

                            Case "01"
                                '' Server is reporting that request has been accepted and informs us of record size

                                _IsProcessing = True
                                ' This buffer uses a different convention from the queue results:
                                ' the counter starts at 0 and is incremented after each write.
                                ' _intRecordCount therefore ends as the record count, so three
                                ' records give 3 with indexes 0 to 2.
                                _QueueRecord = Nothing
                                _intRecordCount = 0

                            Case "02"
                                ' Server is returning data

                                _IsProcessing = True

                                ' The row width comes from M_REQ_QUEUE for the socket's server
                                ' data type, not from the header's strRec_Size.
                                Dim intRowSize As Integer = M_REQ_QUEUE.GetSize(_SearchSocket.ServerDataType)
                                Dim intPointer As Integer = 1

                                If intNumRecs > 0 Then
                                    Dim strTempBuffer As String

                                    For intPCTR = 1 To intNumRecs
                                        ReDim Preserve _QueueRecord(_intRecordCount)
                                        _QueueRecord(_intRecordCount) = New M_REQ_QUEUE("Initialize")
                                        ' Mid returns a shorter or empty slice when strInfo holds
                                        ' fewer characters than intNumRecs times intRowSize.
                                        strTempBuffer = Mid(strInfo, intPointer, intRowSize)
                                        ' The value returned by FromString replaces the freshly
                                        ' constructed instance in the array slot.
                                        _QueueRecord(_intRecordCount) = _QueueRecord(_intRecordCount).FromString(strTempBuffer, _SearchSocket.ServerDataType)
                                        _intRecordCount += 1
                                        intPointer = intPointer + intRowSize
                                    Next
                                End If

                            Case "03"
                                ' Server is reporting nothing went wrong but has no more to report

                                DisplayStatus("")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case "04"
                                ' Server is telling us that something went wrong.. look in strinfo for usable text

                                DisplayStatus("")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case Else
                                '' unknown status receive

                                DisplayStatus("Unknown error ocurred..")

                                ' Remove all Event Handles
                                remDatabaseEventHandles()

                                _IsProcessing = False

                        End Select
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Runs when the server does not answer. Each RemoveHandler sits in its own Try, so a failure
    ''' on one does not stop the others. It also detaches ProcessCheckForNotes, which
    ''' remDatabaseEventHandles does not.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCheckForNotes
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch ex As Exception
        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        ' Clears the processing state just as a terminal reply would, so the form does not stay
        ' busy after a timeout.
        _IsProcessing = False

        DisplayStatus("Server timed out")

        Try
            ' Any error raised while closing the progress display is ignored, so the timeout path
            ' always completes.
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Every terminal status calls this. Both removals share one Try, so if the first throws, the
    ''' second is skipped. Detaching HandleTimeout together with the reply handler stops a later
    ''' timeout notification from reporting "Server timed out" for an exchange that has already
    ''' finished.
    ''' </summary>
    Private Sub remDatabaseEventHandles()

        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ShowSecurityToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowSecurityToolStripMenuItem.Click
        ' A new frmSecurity is created on every click and shown modally, owned by this form. Any
        ' exception from the dialog is swallowed.
        _frmsecurity = New frmSecurity

        Try
            _frmsecurity.ShowDialog(Me)
        Catch ex As Exception

        End Try
    End Sub

#Region "GridNavigation"


    ''' <summary>
    ''' All the navigation functions below branch on this value to pick the grid and the rules they
    ''' apply.
    ''' </summary>
    Public Property MainMode() As LayoutMode

    ''' <summary>
    ''' In Queue mode, navigation moves only among checked rows. At least two grid rows are
    ''' required, and the function returns False when GridFirstCheckedRow and GridLastCheckedRow
    ''' give the same row.
    ''' </summary>
    Public Function FirstButtonEnabled() As Boolean

        FirstButtonEnabled = False
        If Me.MainMode = LayoutMode.Queue Then
            If Me.GridHasCheckedRow = True Then
                If Me.grdQueueResults.RowCount >= 2 Then
                    Dim intFirstChecked As Integer = GridFirstCheckedRow()
                    If GridLastCheckedRow() = intFirstChecked Then
                        Exit Function
                    End If
                    If Me.grdQueueResults.GetCurrentRow <> intFirstChecked Then
                        FirstButtonEnabled = True
                    End If
                End If
            End If
        End If
        ' The modes are tested with separate Ifs, but MainMode holds one value, so at most one
        ' block can set the result.
        If Me.MainMode = LayoutMode.Requisition Then
            ' And evaluates both operands. The button is enabled whenever there are two or more
            ' rows and the current row is not row 0.
            If Me.grdReqResults.RowCount > 1 And Me.grdReqResults.GetCurrentRow <> 0 Then
                FirstButtonEnabled = True
            End If
        End If
        If Me.MainMode = LayoutMode.PurchaseOrder Then
            If Me.grdPOResults.RowCount > 1 And Me.grdPOResults.GetCurrentRow <> 0 Then
                FirstButtonEnabled = True
            End If
        End If
    End Function

    Public Function NextButtonEnabled() As Boolean
        NextButtonEnabled = False
        If Me.MainMode = LayoutMode.Queue Then
            If Me.GridHasCheckedRow = True Then
                If Me.grdQueueResults.RowCount >= 2 Then
                    Dim intFirstChecked As Integer = GridFirstCheckedRow()
                    Dim intLastChecked As Integer = GridLastCheckedRow()
                    If intLastChecked = intFirstChecked Then
                        Exit Function
                    End If
                    ' Next stays enabled while the current row is above the last checked row. With
                    ' rows 1 and 4 checked and the current row at 4, it is disabled.
                    If Me.grdQueueResults.GetCurrentRow < intLastChecked Then
                        NextButtonEnabled = True
                    End If
                End If
            End If
        End If
        If Me.MainMode = LayoutMode.Requisition Then
            ' The current row index is 0-based: with RowCount 5 and current row 4, 4 + 1 = 5, so
            ' Next is disabled on the last row.
            If Me.grdReqResults.RowCount > 1 And Not (Me.grdReqResults.GetCurrentRow + 1 = Me.grdReqResults.RowCount) Then
                NextButtonEnabled = True
            End If
        End If
        If Me.MainMode = LayoutMode.PurchaseOrder Then
            If Me.grdPOResults.RowCount > 1 And Not (Me.grdPOResults.GetCurrentRow + 1 = Me.grdPOResults.RowCount) Then
                NextButtonEnabled = True
            End If
        End If

    End Function

    Public Function PreviousButtonEnabled() As Boolean

        PreviousButtonEnabled = False
        If Me.MainMode = LayoutMode.Queue Then
            If Me.GridHasCheckedRow = True Then
                If Me.grdQueueResults.RowCount >= 2 Then
                    Dim intFirstChecked As Integer = Me.GridFirstCheckedRow()
                    If Me.GridLastCheckedRow = intFirstChecked Then
                        Exit Function
                    End If
                    ' Previous is enabled only when the current row lies below the first checked
                    ' row.
                    If Me.grdQueueResults.GetCurrentRow > intFirstChecked Then
                        PreviousButtonEnabled = True
                    End If
                End If
            End If
        End If
        If Me.MainMode = LayoutMode.Requisition Then
            If Me.grdReqResults.RowCount > 1 And Not (Me.grdReqResults.GetCurrentRow = 0) Then
                PreviousButtonEnabled = True
            End If
        End If
        If Me.MainMode = LayoutMode.PurchaseOrder Then
            If Me.grdPOResults.RowCount > 1 And Not (Me.grdPOResults.GetCurrentRow = 0) Then
                PreviousButtonEnabled = True
            End If
        End If

    End Function

    Public Function LastButtonEnabled() As Boolean

        LastButtonEnabled = False
        If Me.MainMode = LayoutMode.Queue Then
            If Me.GridHasCheckedRow = True Then
                If Me.grdQueueResults.RowCount >= 2 Then
                    Dim intFirstChecked As Integer = GridFirstCheckedRow()
                    Dim intLastChecked As Integer = GridLastCheckedRow()
                    If intLastChecked = intFirstChecked Then
                        Exit Function
                    End If
                    ' Last is enabled whenever the current row is not the last checked row, even
                    ' if the current row is past it.
                    If Me.grdQueueResults.GetCurrentRow <> intLastChecked Then
                        LastButtonEnabled = True
                    End If
                End If
            End If
        End If
        If Me.MainMode = LayoutMode.Requisition Then
            If Me.grdReqResults.RowCount > 1 And Not (Me.grdReqResults.GetCurrentRow + 1 = Me.grdReqResults.RowCount) Then
                LastButtonEnabled = True
            End If
        End If
        If Me.MainMode = LayoutMode.PurchaseOrder Then
            If Me.grdPOResults.RowCount > 1 And Not (Me.grdPOResults.GetCurrentRow + 1 = Me.grdPOResults.RowCount) Then
                LastButtonEnabled = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Moves the queue grid to the first checked row and returns True. It returns False when no row
    ''' is checked, showing a message only if booGiveError is set.
    ''' </summary>
    Public Function QueueRowSelected(ByVal booGiveError As Boolean) As Boolean

        QueueRowSelected = False

        ' EndEdit commits any pending checkbox edit, so the checked state read below includes a
        ' click the user has not yet left.
        Me.grdQueueResults.EndEdit()
        If Me.GridHasCheckedRow = False Then
            If booGiveError Then
                MsgBox("You must select a row in the Queue grid.")
            End If
        Else
            Try
                Dim intCtr As Integer = 0
                ' An exception during the scan is swallowed, and the function then returns False.
                For intCtr = 0 To Me.grdQueueResults.RowCount - 1
                    ' Column 0 holds the check value. The first checked row becomes the current
                    ' row, and the scan stops there.
                    If CBool(Me.grdQueueResults.GetCellValue(0, intCtr)) Then
                        Me.grdQueueResults.GoToRow(intCtr)
                        QueueRowSelected = True
                        Exit Function
                    End If
                Next
            Catch ex As Exception
            End Try
        End If

    End Function

#End Region

End Class
