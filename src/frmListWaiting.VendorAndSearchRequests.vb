' Fetches a single vendor record and the list of waiting requisitions from the server. Both
' requests use the same pattern: build a fixed-width request string from the form's controls,
' register a callback on _SCB, send the command through _MySocketProxy, then pump Windows messages
' until the callback clears _IsProcessing. The callbacks hand their results back through form
' fields (_Vendor, _LWSearchResults, _intRecordCount, _ResultsFound), not through the functions'
' return values. _IsProcessing also serialises requests: each sender waits for it to be False
' before claiming it, and in the callbacks shown only a terminal status (03, 04 or any other
' non-progress code) sets it back to False.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmListWaiting
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Looks up the vendor typed in txtVenNum for the user's district. Callers read the decoded
    ''' vendor from _Vendor after this returns.
    ''' </summary>
    Protected Friend Function VendorRecord() As String()
        Dim _ReturnArray As String() = Nothing
        Dim _SearchString As String = ""
        Try
            ' The key is 8 characters: district in 1-2, vendor number in 3-8. Mid$ writes no more
            ' than the target width or the source length, so a 4-digit vendor number fills 3-6 and
            ' leaves 7-8 as spaces. An exception leaves whatever was filled so far.
            _SearchString = _SearchString.PadRight(8)
            Mid$(_SearchString, 1, 2) = TELTANORClass.UserDiNo
            Mid$(_SearchString, 3, 6) = txtVenNum.Text
        Catch ex As Exception
        End Try

        ' A district that is not numeric, including a key left blank by an exception, stops the
        ' lookup before anything is sent.
        If Not IsNumeric(Mid$(_SearchString, 1, 2)) Then
            Return _ReturnArray
        End If
        ' Waits for any request already in flight to finish, while DoEvents keeps the form
        ' responsive.
        While _IsProcessing
            Application.DoEvents()
        End While
        ' The busy flag is claimed before the callback is registered, so a second caller blocks in
        ' its own wait loop.
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' Cleared so that a response without records leaves _Vendor as Nothing rather than a
        ' previous vendor.
        _Vendor = Nothing

        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessVendorRecordReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")
        ' Command 50, option 21 is the pair that ProcessVendorRecordReturn filters on. The key
        ' travels as the command's data.
        _SearchSocket.CommandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "50", "21", "00", "N", _SearchString)
        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)
        DisplayStatus("Query sent waiting for server..")
        ' Returns only after a callback sets _IsProcessing to False.
        While _IsProcessing
            Application.DoEvents()
        End While
        DisplayStatus("")
        Return _ReturnArray


    End Function
    Private Sub ProcessVendorRecordReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ' Responses for any other command are ignored and leave the sender's wait loop running.
        If MH.strCmd = "50" And MH.strOption = "21" Then
            Dim lngRecSize As Integer = MH.strRec_Size
            Dim lngNumRecords As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                ' Statuses 01 and 02 keep the request open; only 02 carries data.
                Case "01"
                    _IsProcessing = True
                Case "02"
                    If lngNumRecords > 0 Then
                        ' Each 02 block with records replaces _Vendor, so the last such block
                        ' wins.
                        _Vendor = New GLDSYS.VENDOR("Initialize")
                        _Vendor = _Vendor.FromString(strInfo, _MySocketProxy.ServerDataType)

                    End If
                    _IsProcessing = True
                ' A terminal status calls remDatabaseEventHandles and then releases the sender's
                ' wait loop.
                Case "03"
                    remDatabaseEventHandles()
                    _IsProcessing = False
                Case "04"
                    remDatabaseEventHandles()
                    _IsProcessing = False
                Case Else
                    remDatabaseEventHandles()
                    _IsProcessing = False
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Sends the waiting-requisition filter built from the search controls. Rows accumulate in
    ''' _LWSearchResults, and _ResultsFound reports whether any arrived.
    ''' </summary>
    Protected Friend Function GetSearchData() As String()
        Dim _ReturnArray As String() = Nothing
        _ResultsFound = False
        ' The range check runs only when both dates are set. An inverted range returns before any
        ' request is sent.
        If Not isZeroDate(dtpReqFrom.DateOnScreen) AndAlso Not isZeroDate(dtpReqTo.DateOnScreen) Then
            Try
                If dtpReqFrom.DateOnScreen > dtpReqTo.DateOnScreen Then
                    MsgBox("The requisition from date cannot be greater than the requisition to date.")
                    Try
                        dtpReqFrom.Focus()
                    Catch ex As Exception

                    End Try
                    Return _ReturnArray
                End If
            Catch ex As Exception

            End Try
        End If
        Dim _SearchString As String = ""
        ' Any exception here stops filling the remaining fields, and the request is not sent.
        Try
            ' The request is 784 fixed characters. Unset optional fields stay as spaces, and
            ' everything after position 765 is left blank.
            _SearchString = _SearchString.PadRight(784)
            ' District is zero-padded to three characters here, unlike the two-character slot in
            ' VendorRecord.
            Mid$(_SearchString, 1, 3) = TELTANORClass.UserDiNo.PadLeft(3, "0")
            Mid$(_SearchString, 4, 4) = cboYear.SelectedValue.ToString
            Mid$(_SearchString, 8, 1) = cboMyReqs.SelectedValue.ToString

            ' A blank or unreadable site selection, such as a SelectedValue that throws on
            ' ToString, is sent as 0000.
            Try
                If cboSite.SelectedValue.ToString.Trim = "" Then
                    Mid$(_SearchString, 9, 4) = "0000"
                Else
                    Mid$(_SearchString, 9, 4) = cboSite.SelectedValue.ToString
                End If
            Catch ex As Exception
                Mid$(_SearchString, 9, 4) = "0000"
            End Try
            If isZeroDate(dtpReqFrom.DateOnScreen) Then
                Mid$(_SearchString, 13, 8) = "00000000"
            Else
                Mid$(_SearchString, 13, 8) = getCCYYMMDDStringFromDate(dtpReqFrom.DateOnScreen)
            End If
            If isZeroDate(dtpReqTo.DateOnScreen) Then
                ' Mid$ writes only 8 of these 9 characters, so an open upper bound is sent as
                ' eight nines.
                Mid$(_SearchString, 21, 8) = "999999999"
            Else
                Mid$(_SearchString, 21, 8) = getCCYYMMDDStringFromDate(dtpReqTo.DateOnScreen)
            End If

            If isZeroDate(dtpCutoff.DateOnScreen) Then
                ' An unset cutoff date gets the same eight-nines open bound.
                Mid$(_SearchString, 29, 8) = "999999999"
            Else
                Mid$(_SearchString, 29, 8) = getCCYYMMDDStringFromDate(dtpCutoff.DateOnScreen)
            End If
            If txtVenNum.Text.Trim = "" Then
                Mid$(_SearchString, 37, 6) = "000000"
            Else
                ' Zero-padded to six, so entering 42 sends 000042. Longer input is cut to its
                ' first six characters.
                Mid$(_SearchString, 37, 6) = txtVenNum.Text.PadLeft(6, "0")
            End If
            If cboType.SelectedValue.ToString.Trim <> "" Then Mid$(_SearchString, 43, 2) = cboType.SelectedValue.ToString
            If cboOriginator.SelectedValue.ToString.Trim <> "" Then
                Mid$(_SearchString, 45, 16) = cboOriginator.SelectedValue.ToString.PadRight(16)
            End If


            If cboQueue.SelectedValue.ToString.Trim <> "" Then
                Mid$(_SearchString, 61, 12) = cboQueue.SelectedValue.ToString.PadRight(12)
            End If

            If cboUser.SelectedValue.ToString.Trim <> "" Then
                Mid$(_SearchString, 73, 16) = cboUser.SelectedValue.ToString.PadRight(16)
            End If
            ' Ten 46-character account slots cover positions 89 through 548. Each text is cut to
            ' 46 characters, and shorter text leaves trailing spaces.
            Mid$(_SearchString, 89, 46) = cboAccount1.Text
            Mid$(_SearchString, 135, 46) = cboAccount2.Text
            Mid$(_SearchString, 181, 46) = cboAccount3.Text
            Mid$(_SearchString, 227, 46) = cboAccount4.Text
            Mid$(_SearchString, 273, 46) = cboAccount5.Text
            Mid$(_SearchString, 319, 46) = cboAccount6.Text
            Mid$(_SearchString, 365, 46) = cboAccount7.Text
            Mid$(_SearchString, 411, 46) = cboAccount8.Text
            Mid$(_SearchString, 457, 46) = cboAccount9.Text
            Mid$(_SearchString, 503, 46) = cboAccount10.Text
            ' Twelve 18-character filter blocks start at 549: a 2-character field code, then an
            ' 8-character from value and an 8-character to value. Block n therefore starts at 549
            ' + 18*(n-1); block 12 starts at 747. A range value such as 123 fills only the first
            ' three of its eight positions.
            Mid$(_SearchString, 549, 2) = cboFieldName1.SelectedValue.ToString
            If txtRangeFrom1.Text.Trim <> "" Then Mid$(_SearchString, 551, 8) = txtRangeFrom1.Text
            If txtRangeTo1.Text.Trim <> "" Then Mid$(_SearchString, 559, 8) = txtRangeTo1.Text
            Mid$(_SearchString, 567, 2) = cboFieldName2.SelectedValue.ToString
            If txtRangeFrom2.Text.Trim <> "" Then Mid$(_SearchString, 569, 8) = txtRangeFrom2.Text
            If txtRangeTo2.Text.Trim <> "" Then Mid$(_SearchString, 577, 8) = txtRangeTo2.Text
            Mid$(_SearchString, 585, 2) = cboFieldName3.SelectedValue.ToString
            If txtRangeFrom3.Text.Trim <> "" Then Mid$(_SearchString, 587, 8) = txtRangeFrom3.Text
            If txtRangeTo3.Text.Trim <> "" Then Mid$(_SearchString, 595, 8) = txtRangeTo3.Text
            Mid$(_SearchString, 603, 2) = cboFieldName4.SelectedValue.ToString
            If txtRangeFrom4.Text.Trim <> "" Then Mid$(_SearchString, 605, 8) = txtRangeFrom4.Text
            If txtRangeTo4.Text.Trim <> "" Then Mid$(_SearchString, 613, 8) = txtRangeTo4.Text
            Mid$(_SearchString, 621, 2) = cboFieldName5.SelectedValue.ToString
            If txtRangeFrom5.Text.Trim <> "" Then Mid$(_SearchString, 623, 8) = txtRangeFrom5.Text
            If txtRangeTo5.Text.Trim <> "" Then Mid$(_SearchString, 631, 8) = txtRangeTo5.Text
            Mid$(_SearchString, 639, 2) = cboFieldName6.SelectedValue.ToString
            If txtRangeFrom6.Text.Trim <> "" Then Mid$(_SearchString, 641, 8) = txtRangeFrom6.Text
            If txtRangeTo6.Text.Trim <> "" Then Mid$(_SearchString, 649, 8) = txtRangeTo6.Text
            Mid$(_SearchString, 657, 2) = cboFieldName7.SelectedValue.ToString
            If txtRangeFrom7.Text.Trim <> "" Then Mid$(_SearchString, 659, 8) = txtRangeFrom7.Text
            If txtRangeTo7.Text.Trim <> "" Then Mid$(_SearchString, 667, 8) = txtRangeTo7.Text
            Mid$(_SearchString, 675, 2) = cboFieldName8.SelectedValue.ToString
            If txtRangeFrom8.Text.Trim <> "" Then Mid$(_SearchString, 677, 8) = txtRangeFrom8.Text
            If txtRangeTo8.Text.Trim <> "" Then Mid$(_SearchString, 685, 8) = txtRangeTo8.Text
            Mid$(_SearchString, 693, 2) = cboFieldName9.SelectedValue.ToString
            If txtRangeFrom9.Text.Trim <> "" Then Mid$(_SearchString, 695, 8) = txtRangeFrom9.Text
            If txtRangeTo9.Text.Trim <> "" Then Mid$(_SearchString, 703, 8) = txtRangeTo9.Text
            Mid$(_SearchString, 711, 2) = cboFieldName10.SelectedValue.ToString
            If txtRangeFrom10.Text.Trim <> "" Then Mid$(_SearchString, 713, 8) = txtRangeFrom10.Text
            If txtRangeTo10.Text.Trim <> "" Then Mid$(_SearchString, 721, 8) = txtRangeTo10.Text
            Mid$(_SearchString, 729, 2) = cboFieldName11.SelectedValue.ToString
            If txtRangeFrom11.Text.Trim <> "" Then Mid$(_SearchString, 731, 8) = txtRangeFrom11.Text
            If txtRangeTo11.Text.Trim <> "" Then Mid$(_SearchString, 739, 8) = txtRangeTo11.Text
            Mid$(_SearchString, 747, 2) = cboFieldName12.SelectedValue.ToString
            If txtRangeFrom12.Text.Trim <> "" Then Mid$(_SearchString, 749, 8) = txtRangeFrom12.Text
            If txtRangeTo12.Text.Trim <> "" Then Mid$(_SearchString, 757, 8) = txtRangeTo12.Text
            If cboWaiting.SelectedValue.ToString.Trim <> "" Then
                ' The waiting flag takes the single position 765, right after the last filter
                ' block.
                Mid$(_SearchString, 765, 1) = cboWaiting.SelectedValue.ToString.PadRight(1)
            End If
        Catch ex As Exception
            Return _ReturnArray
        End Try


        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetSearchDataReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Command 05, option 19 matches the filter in ProcessGetSearchDataReturn.
        _SearchSocket.CommandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "05", "19", "00", "N", _SearchString)
        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)
        DisplayStatus("Query sent waiting for server..")
        While _IsProcessing
            Application.DoEvents()
        End While
        Return _ReturnArray


    End Function
    Private Sub ProcessGetSearchDataReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "05" And MH.strOption = "19" Then
            Dim lngRecSize As Integer = MH.strRec_Size
            Dim lngNumRecords As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                ' Status 01 starts a result set: the array is emptied and the counter set to -1,
                ' so the first row lands at index 0.
                Case "01"
                    _IsProcessing = True
                    _LWSearchResults = Nothing
                    _intRecordCount = -1
                Case "02"
                    _IsProcessing = True
                    If lngNumRecords > 0 Then
                        ' Records are packed at a fixed 113-character stride starting at 1. The
                        ' second record begins at 114, so its vendor name is at 120. Characters 96
                        ' to 113 of each record are not read.
                        Dim intNextRecord As Integer = 1
                        For i As Integer = 1 To lngNumRecords
                            _intRecordCount = _intRecordCount + 1
                            ' The array grows by one element per record and keeps earlier rows, so
                            ' several 02 blocks append to one result set.
                            ReDim Preserve _LWSearchResults(_intRecordCount)
                            _LWSearchResults(_intRecordCount).ReqNumber = Mid$(strInfo, intNextRecord, 6)
                            _LWSearchResults(_intRecordCount).VendorName = Mid$(strInfo, intNextRecord + 6, 30)
                            _LWSearchResults(_intRecordCount).TotalReqAmount = Mid$(strInfo, intNextRecord + 36, 13)
                            _LWSearchResults(_intRecordCount).WaitDate = Mid$(strInfo, intNextRecord + 49, 10)
                            _LWSearchResults(_intRecordCount).WaitQueue = Mid$(strInfo, intNextRecord + 59, 12)
                            _LWSearchResults(_intRecordCount).QueueOwner = Mid$(strInfo, intNextRecord + 71, 16)
                            _LWSearchResults(_intRecordCount).SiteCode = Mid$(strInfo, intNextRecord + 87, 4)
                            _LWSearchResults(_intRecordCount).POType = Mid$(strInfo, intNextRecord + 91, 2)
                            ' District, fiscal year and PO number are filled locally, not read
                            ' from the record. FY takes characters 3-4 of the selected year value.
                            _LWSearchResults(_intRecordCount).District = TELTANORClass.UserDiNo
                            _LWSearchResults(_intRecordCount).FY = Mid$(cboYear.SelectedValue.ToString, 3, 2)
                            _LWSearchResults(_intRecordCount).PONumber = "000000"
                            ' Only an exact Y counts as true, for both the notes flag and the
                            ' attachment flag.
                            If Mid$(strInfo, intNextRecord + 93, 1) = "Y" Then
                                _LWSearchResults(_intRecordCount).RQNotesPresent = True
                            Else
                                _LWSearchResults(_intRecordCount).RQNotesPresent = False
                            End If
                            If Mid$(strInfo, intNextRecord + 94, 1) = "Y" Then
                                _LWSearchResults(_intRecordCount).AttachmentPresent = True
                            Else
                                _LWSearchResults(_intRecordCount).AttachmentPresent = False
                            End If
                            intNextRecord = intNextRecord + 113
                        Next
                        ' Set only when some block actually held records; the 03 branch reads it.
                        _ResultsFound = True
                    End If
                Case "03"
                    ' End of data: if no block produced rows, the user is told nothing was found.
                    If _ResultsFound = False Then
                        MsgBox("No records were found.")

                        DisplayStatus("")

                    Else
                        DisplayStatus("")
                    End If
                    DisplayStatus("")
                    remDatabaseEventHandles()
                    _IsProcessing = False
                Case "04"
                    DisplayStatus("")
                    ' Status 04 shows the server's own text as the message.
                    MsgBox(strInfo)
                    remDatabaseEventHandles()
                    _IsProcessing = False
                ' Any other status also ends the request, releasing the sender's wait loop.
                Case Else
                    DisplayStatus("Unknown error ocurred..")
                    remDatabaseEventHandles()
                    _IsProcessing = False
            End Select
        End If
    End Sub

End Class
