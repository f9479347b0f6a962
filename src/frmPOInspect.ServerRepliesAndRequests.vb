' Runs this form's request-and-reply traffic with the server and sets up its toolbar icons. Each
' query function waits until no other query is running, sets _IsProcessing, registers
' ProcessDatabaseReturn and HandleTimeout on the shared EntryPoint._SCB callback object, sends one
' command through the socket proxy, and then pumps Windows messages until _IsProcessing drops.
' ProcessDatabaseReturn routes each reply by command, option and status code. It writes the
' results into form fields such as _Vendor, _ShipAddress, CurrentPO.TypeNeedsValidated and
' _booBugetCheckingInit, so the functions' own return values stay Nothing. Terminal statuses and
' timeouts remove both handlers and clear _IsProcessing, and that is what releases the waiting
' caller.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports System.Globalization.CultureInfo
Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

    Private Sub SetupMenuIcons()

        ' Every image comes from GetTELTANORIcon by key. The form's Icon takes the Icon object
        ' directly, while the menu items need ToBitmap because a ToolStrip item's Image property
        ' expects an Image. The F-key hints in the tooltips are text only and bind no keys here.
        Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuSaveAndReturn.ToolTipText = "Save and Return [F2]"
        mnuSaveAndReturn.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuFirst.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        mnuNext.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        mnuPrevious.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        mnuLast.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        mnuGridOutput.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
        mnuChange.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap
        mnuInspect.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap
        mnuDeleteRow.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap
        mnuDeletePO.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDERSCLOSE24").ToBitmap
        mnuReturnAddr.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGET24_D").ToBitmap
        mnuPOQuickView.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap
        mnuAddAccount.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
        mnuChangeAccount.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap
        mnuExtend.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDOWN24").ToBitmap
        mnuChangeOrder.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDOCRIGHTGREEN24").ToBitmap
        tsmPDFMenu.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoADOBE24").ToBitmap

    End Sub

    ''' <summary>
    ''' Callback for every server message while a query from this form is pending. Replies are
    ''' matched on command, then option, then status: "01" starts a reply, "02" carries data, "03"
    ''' completes it and "04" reports an error. Only terminal or unknown statuses remove the
    ''' handlers and clear _IsProcessing, which ends the wait loop in the sending function.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        ' CType from String to Integer throws on a non-numeric header field, so a malformed count
        ' fails before any branch runs.
        Dim intRecSize As Integer = CType(MH.strRec_Size, Integer)
        Dim intNumRecs As Integer = CType(MH.strNum_Recs, Integer)

        Select Case MH.strCmd
            Case "04" 'QUERY OF SUBSIDARY VENDOR EXCHANGE DATABASE
                Select Case MH.strOption
                    Case "06" 'F.P.O.
                        Select Case MH.strStatus
                            Case "01" 'start
                                _IsProcessing = True
                                _booAutoNumbered = False
                            Case "02" 'in progress
                                _IsProcessing = True
                                ' The auto-numbering flag is read from the four characters
                                ' starting at position 8 of each in-progress message. A later
                                ' message without "AUTO" there turns the flag back off, so the
                                ' last in-progress message decides.
                                If Mid(strInfo, 8, 4) = "AUTO" Then
                                    _booAutoNumbered = True
                                Else
                                    _booAutoNumbered = False
                                End If
                            Case "03" 'completed
                                ' Completion, error and unknown statuses all end the exchange the
                                ' same way. Only the status bar text differs, because
                                ' DisplayStatus without an argument is used for the known
                                ' statuses.
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" 'errored
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                'last status of error and completed mean the same, no more records to process
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case "05"
                Select Case MH.strOption
                    Case "02" 'Po Quick View
                        Select Case MH.strStatus
                            Case "01" 'start
                                _IsProcessing = True
                                ' Resets the buffer to one element with _RecordPointer at -1, so
                                ' the first parsed record increments the pointer to 0 and
                                ' overwrites that element rather than appending after it.
                                ReDim _POQuickViewText(0)
                                _RecordPointer = -1
                            Case "02" 'in progress
                                ' Set on every in-progress message, even one whose record count is
                                ' zero.
                                _booPOQuickViewHasData = True
                                If intNumRecs > 0 Then 'if the previous status has records to process, otherwise we are done
                                    ' Each record is a fixed 120-character slice of strInfo.
                                    ' Within a slice, characters 1-2 are the type, 3-4 the
                                    ' subtype, 5-8 the line number and 21-120 the text, and
                                    ' characters 9-20 are skipped. For example, with intNumRecs =
                                    ' 2 the second record starts at position 121, and its text is
                                    ' read from 141 for 100 characters.
                                    Dim strPointer As Integer = 0
                                    Dim intPointer As Integer = 1
                                    For strPointer = 0 To intNumRecs - 1
                                        _RecordPointer += 1
                                        ' ReDim Preserve grows the array by one per record, so
                                        ' records from several in-progress messages accumulate in
                                        ' arrival order.
                                        ReDim Preserve _POQuickViewText(_RecordPointer)
                                        _POQuickViewText(_RecordPointer).Type = Mid(strInfo, intPointer, 2)
                                        _POQuickViewText(_RecordPointer).SubType = Mid(strInfo, intPointer + 2, 2)
                                        _POQuickViewText(_RecordPointer).LineNumber = Mid(strInfo, intPointer + 4, 4)
                                        _POQuickViewText(_RecordPointer).Text = Mid(strInfo, intPointer + 20, 100)
                                        intPointer += 120
                                    Next
                                End If
                            Case "03" 'completed
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" 'errored
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                'last status of error and completed mean the same, no more records to process
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case "06" 'QUERY OF REQUEST NOTES DATABASE
                Select Case MH.strOption
                    Case "01"
                        Select Case MH.strStatus
                            Case "01" 'start
                                _IsProcessing = True
                                ' All three flags are cleared at the start and can only be turned
                                ' on afterwards. A "Y" in any in-progress message therefore sticks
                                ' until the next query starts.
                                _booPONotesExist = False
                                _booRQNotesExist = False
                                _booPMNotesExist = False
                            Case "02" 'in progress
                                ' Positions 1, 2 and 3 of the message are independent yes/no flags
                                ' for the three note kinds, and any character other than "Y"
                                ' leaves the flag unchanged.
                                If Mid(strInfo, 1, 1) = "Y" Then
                                    _booPONotesExist = True
                                End If
                                If Mid(strInfo, 2, 1) = "Y" Then
                                    _booRQNotesExist = True
                                End If
                                If Mid(strInfo, 3, 1) = "Y" Then
                                    _booPMNotesExist = True
                                End If
                            Case "03" 'completed
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" 'errored
                                DisplayStatus()
                                ' Unlike the other branches of this reply, an error here also
                                ' shows the server's text to the user in a message box.
                                MsgBox(strInfo, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                'last status of error and completed mean the same, no more records to process
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case "12"
                Select Case MH.strOption
                    Case "01" 'SHIP TO ADDRESS FILE
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' The record is re-created at the start of each reply, so a reply
                                ' with no data leaves an initialized record rather than the
                                ' previous address.
                                _ShipAddress = New TELTANORSystem.Databases.GLDSYS.D_SHIP_ADDRESS("Initialize")
                            Case "02"
                                _IsProcessing = True
                                If intNumRecs > 0 Then
                                    ' FromString parses the whole message according to the proxy's
                                    ' ServerDataType. With several data messages, the last one
                                    ' wins.
                                    _ShipAddress = _ShipAddress.FromString(strInfo, EntryPoint._MySocketProxy.ServerDataType)
                                End If
                            Case "03"
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                'last status of error and completed mean the same, no more records to process
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "02" 'PM TRAN TABLE
                        Select Case MH.strStatus
                            Case "01" 'setup
                                _IsProcessing = True
                                ' Defaults to False at the start, so the flag stays False if the
                                ' server sends no data records.
                                CurrentPO.TypeNeedsValidated = False
                            Case "02" 'processing
                                _IsProcessing = True
                                If intNumRecs > 0 Then
                                    ' Only the first character of the reply decides; "Y" means the
                                    ' type needs validation, and anything else means it does not.
                                    If Mid(strInfo, 1, 1) = "Y" Then
                                        CurrentPO.TypeNeedsValidated = True
                                    Else
                                        CurrentPO.TypeNeedsValidated = False
                                    End If
                                End If
                            Case "03" 'completed
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" 'errored
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                'last status of error and completed mean the same, no more records to process
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case "32" 'QUERY THE PURCHASING DATABASE FOR BUGET CHECKING STATUS
                Select Case MH.strOption
                    Case "03" 'FUNDS VERIFICATION (FundsVerification sends 32/03)
                        Select Case MH.strStatus
                            Case "01" 'start
                                _IsProcessing = True
                            Case "02" 'in progress
                                _IsProcessing = True
                            Case "03" 'completed
                                DisplayStatus()
                                remDatabaseEventHandles()
                                ' The funds verification result is the two characters at positions
                                ' 68-69 of the completion message, read only on status "03". Error
                                ' statuses leave _FundsVerificationStatus unchanged.
                                _FundsVerificationStatus = Mid(strInfo, 68, 2)
                                _IsProcessing = False
                            Case "04" 'errored
                                DisplayStatus()
                                MsgBox(strInfo, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            ' Status "05" is handled exactly like an error: the server's text is
                            ' shown and the exchange ends.
                            Case "05"
                                DisplayStatus()
                                MsgBox(strInfo, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                'last status of error and completed mean the same, no more records to process
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "01" 'INITIALIZE BUGET CHECKING DLL (InitializeBudgetCheck sends 32/01)
                        ' Every status in this reply ends the exchange, so the first message
                        ' received releases InitializeBudgetCheck. Status "04" leaves
                        ' _booBugetCheckingInit False, and any other status sets it True.
                        Select Case MH.strStatus
                            Case "04" 'COMPLETED
                                DisplayStatus()
                                _booBugetCheckingInit = False
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus()
                                _booBugetCheckingInit = True
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case "50"
                Select Case MH.strOption
                    Case "21" 'vendor file
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' _booNoVendor starts False and becomes True only on an error or
                                ' unknown status. A completed reply without data records therefore
                                ' leaves it False with _Vendor still in its initialized state.
                                _booNoVendor = False
                            Case "02"
                                _IsProcessing = True
                                If intNumRecs > 0 Then
                                    _Vendor = _Vendor.FromString(strInfo, EntryPoint._MySocketProxy.ServerDataType)
                                End If
                            Case "03"
                                DisplayStatus()
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus()
                                _booNoVendor = True
                                MsgBox(strInfo, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                _booNoVendor = True
                                DisplayStatus("Unknown error ocurred..")
                                'last status of error and completed mean the same, no more records to process
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Detaches this form from the shared callback object once a reply finishes. Each query uses
    ''' AddHandler again, so without this removal a second query would deliver every message to
    ''' ProcessDatabaseReturn twice. Any exception during removal is ignored.
    ''' </summary>
    Private Sub remDatabaseEventHandles()

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex1 As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Raised by the callback object when the server does not answer. Each RemoveHandler has its
    ''' own Try, so a failure on one still lets the other run. Clearing _IsProcessing is what lets
    ''' the sending function's wait loop exit; without it the form would spin forever.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch ex1 As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex2 As Exception

        End Try
        _IsProcessing = False
        DisplayStatus("Server timed out")
        Try
            ' The progress display may already be closed, so any failure here is swallowed.
            TELTANORGlobal.CloseProgress()
        Catch ex3 As Exception
            'error, probably because progres bar was already closed
        End Try

    End Sub

    ''' <summary>
    ''' Looks up one vendor and leaves the parsed record in _Vendor and the outcome in _booNoVendor;
    ''' the return value is always Nothing.
    ''' </summary>
    Protected Friend Function VendorRecord() As String()

        VendorRecord = Nothing
        Dim strVendorNo As String = ""
        Try
            ' Builds an 8-character key with the district in positions 1-2 and the vendor number
            ' in 3-8. For example, district "05" and vendor "123" give "05123" followed by three
            ' spaces, because the Mid statement writes only as many characters as the source
            ' holds. If an exception occurs, the key keeps whatever was written before it.
            strVendorNo = strVendorNo.PadRight(8, " ")
            Mid(strVendorNo, 1, 2) = PODistrict
            Mid(strVendorNo, 3, 6) = txtVendor.Text
        Catch ex1 As Exception

        End Try
        ' Without a numeric district the function returns before any server traffic, and _Vendor
        ' and _booNoVendor keep their previous values.
        If Not IsNumeric(Mid(strVendorNo, 1, 2)) Then
            Exit Function
        End If
        ' Waits for any earlier query from this form to finish so that two requests never share
        ' the handlers and fields at once. DoEvents keeps the UI and the callback events running
        ' during the wait.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' Cleared before sending so that a reply with no data cannot leave the previous vendor in
        ' place.
        _Vendor = New TELTANORSystem.Databases.GLDSYS.VENDOR("Initialize")
        DisplayStatus("Registering Callback Delegate..")
        ' The handlers must be registered before SendCommand, or early replies would arrive with
        ' no listener and _IsProcessing would never be cleared.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLD", "GENERAL")
        Dim i As New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "50", "21", "00", "N", strVendorNo)
        With _SearchSocket
            .CommandInfo = i
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")
        ' Blocks the caller, while still pumping messages, until ProcessDatabaseReturn or
        ' HandleTimeout sets _IsProcessing to False. When this returns, _Vendor holds the result.
        While _IsProcessing
            Application.DoEvents()
        End While

    End Function

    ''' <summary>
    ''' Looks up the ship-to address for CurrentPO and leaves it in _ShipAddress; the return value
    ''' is always Nothing. The caller supplies the socket proxy, which is kept in _SearchSocket.
    ''' </summary>
    Protected Friend Function ShipAddress(ByRef SearchSocket As TELTANORSocketProxy) As String()

        ShipAddress = Nothing
        Dim StrTo As String = ""
        Try
            ' Builds a 26-character key with the district in positions 1-2 and the ship address
            ' number, zero-padded to four digits, in positions 3-6. For example, district "05" and
            ' address 7 give "050007" followed by 20 spaces.
            StrTo = StrTo.PadRight(26, " ")
            Mid(StrTo, 1, 2) = PODistrict
            Mid(StrTo, 3, 4) = CurrentPO.ShipAddress.ToString.PadLeft(4, "0")
        Catch ex1 As Exception

        End Try

        ' Unlike VendorRecord, there is no district check, so the query is sent even if building
        ' the key failed.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = SearchSocket
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim i As New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "12", "01", "00", "N", StrTo)
        With _SearchSocket
            .CommandInfo = i
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")
        While _IsProcessing
            Application.DoEvents()
        End While

    End Function

    ''' <summary>
    ''' Asks the server whether the current PO type needs validation. The answer is left in
    ''' CurrentPO.TypeNeedsValidated, and the return value is always Nothing.
    ''' </summary>
    Protected Friend Function GetEditPOType() As String()

        GetEditPOType = Nothing
        ' The key is the district followed directly by the fixed text, with no padding. A
        ' one-character district therefore yields a shorter key than a two-character one.
        Dim strStatic As String = PODistrict & "POENCM"
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' The command is built from EntryPoint._MySocketProxy.TaskInfo, which was assigned through
        ' _SearchSocket just before. The fifth argument is "Y" here, while VendorRecord and
        ' ShipAddress pass "N".
        Dim i As New TELTANORDataStructures.ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "12", "02", "00", "Y", strStatic)
        With _SearchSocket
            .CommandInfo = i
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")
        While _IsProcessing
            Application.DoEvents()
        End While

    End Function

    ''' <summary>
    ''' The return value is always Nothing; the result is left in _booBugetCheckingInit.
    ''' </summary>
    Protected Friend Function InitializeBudgetCheck() As String()

        InitializeBudgetCheck = Nothing
        ' District and year are each trimmed and zero-padded to two characters, then a space and
        ' the fixed text follow. For example, district "5" and year "7" give "0507 POENCM".
        Dim strStatic As String = PODistrict.Trim.PadLeft(2, "0") & POYear.Trim.PadLeft(2, "0") & " POENCM"
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLD", "GENERAL")
        ' Command 32, option 01. Its reply is handled by the branch that sets
        ' _booBugetCheckingInit.
        Dim i As New TELTANORDataStructures.ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "32", "01", "00", "Y", strStatic)
        With _SearchSocket
            .CommandInfo = i
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")
        ' Any reply status releases this wait, because every status of that reply clears
        ' _IsProcessing.
        While _IsProcessing
            Application.DoEvents()
        End While

    End Function

End Class
