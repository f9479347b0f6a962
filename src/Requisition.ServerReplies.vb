Option Explicit On
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls

Partial Public Class Requisition
	Implements ICloneable

    ''' <summary>
    ''' Handles one reply message from the server. strCmd and strOption select the request and
    ''' strStatus gives its stage: 01 begins the message, 02 carries data, and 03, 04 or anything
    ''' else ends it. Every ending branch calls remDatabaseEventHandles and clears _IsProcessing, so
    ''' a new branch that skips either leaves _IsProcessing stuck at True.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        ' The meaning of lngSize depends on the option. Under option 03 it is the total length of
        ' the tagged block and bounds the walk through the segments. Under option 05 it is the
        ' fixed length of one balance record.
        Dim lngSize As Integer = MH.strRec_Size
        Dim lngInfo As Integer = MH.strNum_Recs
        Select Case MH.strCmd
            Case "05"
                Select Case MH.strOption
                    Case "03"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                ' This becomes True only when status 04 ends the message. A status
                                ' 03 reply or any other status leaves the load marked as not
                                ' valid.
                                _booValidAddRQ = False
                                _IsProcessing = True
                                ' Dropping every record first means a reply that omits a segment
                                ' type cannot leave behind records from the previous requisition.
                                _POReqHeader = Nothing
                                _GLPLRecord = Nothing
                                _ReqMessRecord = Nothing
                                _MiscRecord = Nothing
                                _RQERecord = Nothing
                                _POHeaderRec = Nothing
                                _PODRecord = Nothing
                                _DLXRecord = Nothing
                                _IDXRecord = Nothing
                                _XDXRecord = Nothing
                                _XDXPRecord = Nothing

                                ' These are the defaults when no ACTM segment arrives. An ACTM
                                ' flag of "N" turns off required accounts, and "D" marks the
                                ' requisition as a draft.
                                _MustHaveAccounts = True
                                _IsADraft = False

                                ' The counters are the next free index for each ReDim Preserve
                                ' below. They must restart at 0 together with the arrays being set
                                ' to Nothing, so each array is rebuilt from index 0.
                                _intMessRecord = 0
                                _intREQRecord = 0
                                _intPODRecord = 0
                                _intDLXRecord = 0
                                _intIDXRecord = 0
                                _intXDXRecord = 0
                                _intXDXPRecord = 0

                                ' Clear removes rows only, so the columns survive from earlier
                                ' messages. On a later message the first Columns.Add throws a
                                ' duplicate-name error and the empty Catch absorbs it. Clear must
                                ' stay ahead of the Adds, or that throw would skip it and old rows
                                ' would remain.
                                Try
                                    With _dtDescription
                                        .Clear()
                                        .Columns.Add("Line", Type.GetType("System.String"))
                                        .Columns.Add("Description", Type.GetType("System.String"))
                                        .Columns.Add("Sequence", Type.GetType("System.String"))
                                    End With
                                Catch ex As Exception
                                End Try
                                Try
                                    With _dtXDXRecord
                                        .Clear()
                                        .Columns.Add("Line", Type.GetType("System.String"))
                                        .Columns.Add("AcctLine", Type.GetType("System.String"))
                                        .Columns.Add("Percent", Type.GetType("System.String"))
                                        .Columns.Add("Amount", Type.GetType("System.String"))
                                    End With
                                Catch ex As Exception
                                End Try
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                Try
                                    Dim R As Integer = 1
                                    Dim S As String
                                    Dim L As Integer
                                    Dim strPHFlag As String
                                    Dim strPointer As String
                                    Dim datRow As DataRow
                                    If lngInfo > 0 Then
                                        ' strInfo is a run of segments, each made of a 4-character
                                        ' tag, a 4-digit length L and then L characters of data.
                                        ' For example, a segment "MD  0120..." starting at R = 1
                                        ' holds data at 9 through 128, and the next segment starts
                                        ' at 129.
                                        Do Until R >= lngSize
                                            strPointer = Mid(strInfo, R, 4)
                                            ' A length field that is not numeric throws here. The
                                            ' outer Catch then drops every remaining segment,
                                            ' while the records already read stay loaded.
                                            L = CType(Mid(strInfo, R + 4, 4), Integer)
                                            ' Tags are trimmed so that padded tags such as "MD  "
                                            ' match. The tests are separate Ifs, but once trimmed
                                            ' the tags differ, so at most one test matches a
                                            ' segment. XDX and XDXP are different tags after
                                            ' trimming.
                                            If strPointer.Trim = "MD" Then
                                                _POReqHeader = New PO_REQ_HEADER("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _POReqHeader = _POReqHeader.FromString(S, _MySocket.ServerDataType)
                                                Try
                                                    ' The year is padded to two digits, for example "5"
                                                    ' becomes "05". A failure here is ignored so that
                                                    ' the header stays loaded. A POH segment makes the
                                                    ' same call, so whichever of MD or POH comes later
                                                    ' sets the flag.
                                                    SetBudgetCheckingFlag(_POReqHeader.PrRefYear.PadLeft(2, "0"c))
                                                Catch ex As Exception
                                                End Try
                                            End If
                                            If strPointer.Trim = "GLPL" Then
                                                _GLPLRecord = New PO_REQ_ADDTL("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _GLPLRecord = _GLPLRecord.FromString(S, _MySocket.ServerDataType)
                                            End If
                                            If strPointer.Trim = "GD" Then
                                                ' Each record of this kind grows the array by one
                                                ' and fills the new last slot. The counter then
                                                ' moves on to the next slot.
                                                ReDim Preserve _ReqMessRecord(_intMessRecord)
                                                _ReqMessRecord(_intMessRecord) = New PO_REQ_MSG("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _ReqMessRecord(_intMessRecord) = _ReqMessRecord(_intMessRecord).FromString(S, _MySocket.ServerDataType)
                                                _intMessRecord += 1
                                            End If
                                            ' MISC data is fixed width: 20 characters of program,
                                            ' 20 of room, then 88 at positions 41 through 128.
                                            If strPointer.Trim = "MISC" Then
                                                S = Mid(strInfo, R + 8, L)
                                                _MiscRecord.MiscProg = Mid(S, 1, 20)
                                                _MiscRecord.MiscRoom = Mid(S, 21, 20)
                                                _MiscRecord.RFU = Mid(S, 41, 88)
                                            End If
                                            If strPointer.Trim = "RQE" Then
                                                ReDim Preserve _RQERecord(_intREQRecord)
                                                _RQERecord(_intREQRecord) = New D_REQ_ENC("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _RQERecord(_intREQRecord) = _RQERecord(_intREQRecord).FromString(S, _MySocket.ServerDataType)
                                                _intREQRecord += 1
                                            End If
                                            If strPointer.Trim = "POH" Then
                                                _POHeaderRec = New PO_HEADER("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _POHeaderRec = _POHeaderRec.FromString(S, _MySocket.ServerDataType)
                                                Try
                                                    SetBudgetCheckingFlag(_POHeaderRec.PohxYear.PadLeft(2, "0"c))
                                                Catch ex As Exception
                                                End Try
                                            End If
                                            If strPointer.Trim = "POD" Then
                                                ReDim Preserve _PODRecord(_intPODRecord)
                                                _PODRecord(_intPODRecord) = New PO_DETAIL("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _PODRecord(_intPODRecord) = _PODRecord(_intPODRecord).FromString(S, _MySocket.ServerDataType)
                                                _intPODRecord += 1
                                            End If
                                            If strPointer.Trim = "DLX" Then
                                                ReDim Preserve _DLXRecord(_intDLXRecord)
                                                _DLXRecord(_intDLXRecord) = New PO_REQ_ITEM("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _DLXRecord(_intDLXRecord) = _DLXRecord(_intDLXRecord).FromString(S, _MySocket.ServerDataType)
                                                _intDLXRecord += 1
                                                ' After the increment this equals the number of DLX
                                                ' records read so far. After the last DLX segment it
                                                ' is the item count loaded from the server.
                                                _intOriginalItemCount = UBound(_DLXRecord) + 1
                                            End If
                                            If strPointer.Trim = "IDX" Then
                                                ReDim Preserve _IDXRecord(_intIDXRecord)
                                                _IDXRecord(_intIDXRecord) = New PO_REQ_DESC("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _IDXRecord(_intIDXRecord) = _IDXRecord(_intIDXRecord).FromString(S, _MySocket.ServerDataType)
                                                With _IDXRecord(_intIDXRecord)
                                                    Try
                                                        With _dtDescription
                                                            datRow = .NewRow
                                                            datRow("Line") = _IDXRecord(_intIDXRecord).LineNo.ToString.PadLeft(4, "0"c)
                                                            datRow("Description") = _IDXRecord(_intIDXRecord).Desc
                                                            datRow("Sequence") = _IDXRecord(_intIDXRecord).Seq.ToString.PadLeft(2, "0"c)
                                                            .Rows.Add(datRow)
                                                        End With
                                                    Catch ex As Exception
                                                    End Try
                                                End With
                                                _intIDXRecord += 1
                                            End If
                                            If strPointer.Trim = "XDX" Then
                                                ReDim Preserve _XDXRecord(_intXDXRecord)
                                                _XDXRecord(_intXDXRecord) = New PO_REQ_ACCT("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _XDXRecord(_intXDXRecord) = _XDXRecord(_intXDXRecord).FromString(S, _MySocket.ServerDataType)
                                                ' The account row is built for display only. Percent
                                                ' and amount are formatted to 2 decimals with no
                                                ' commas or dollar sign, and negatives are kept.
                                                Try
                                                    Dim mnyAmount As New TELTANORMoneyTextBoxControl
                                                    With mnyAmount
                                                        .AllowNegativeNumbers = True
                                                        .DisplayCommas = False
                                                        .DisplayDollarSign = False
                                                        .DisplayZeroWhenEmpty = False
                                                        .MoneyPrecision = 2
                                                    End With
                                                    With _dtXDXRecord
                                                        datRow = .NewRow
                                                        datRow("Line") = _XDXRecord(_intXDXRecord).LineNo.ToString.PadLeft(4, "0"c)
                                                        datRow("AcctLine") = _XDXRecord(_intXDXRecord).AcctLine
                                                        mnyAmount.Text = _XDXRecord(_intXDXRecord).Percent.ToString
                                                        datRow("Percent") = mnyAmount.FormattedValue
                                                        mnyAmount.Text = _XDXRecord(_intXDXRecord).Amount.ToString
                                                        ' When the user setting is on, the amount shown for
                                                        ' an account on an "SD" item includes tax. For
                                                        ' example, Amount 100.00 with Tax 7.50 shows
                                                        ' "107.50".
                                                        If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems = True Then
                                                            Dim LineNumber As Integer = CType(_XDXRecord(_intXDXRecord).LineNo, Integer)
                                                            Dim arraypointer As Integer = 0
                                                            ' This finds the item whose LineNo matches the
                                                            ' account line. When nothing matches, arraypointer
                                                            ' stays 0 and the first item's split is used. If no
                                                            ' DLX segment has arrived yet, _DLXRecord is
                                                            ' Nothing, UBound throws, and no row is added,
                                                            ' though the record is still kept.
                                                            For a As Integer = 0 To UBound(_DLXRecord)
                                                                If CType(_DLXRecord(a).LineNo, Integer) = LineNumber Then
                                                                    arraypointer = a
                                                                    Exit For
                                                                End If
                                                            Next
                                                            If Me.ItemSplit(arraypointer) = "SD" Then
                                                                mnyAmount.Text = (_XDXRecord(_intXDXRecord).Amount + _XDXRecord(_intXDXRecord).Tax).ToString
                                                            End If
                                                        End If
                                                        datRow("Amount") = mnyAmount.FormattedValue
                                                        .Rows.Add(datRow)
                                                    End With
                                                Catch ex As Exception
                                                End Try
                                                ' The increment is outside the Try, so the account
                                                ' record is counted even when its display row
                                                ' failed.
                                                _intXDXRecord += 1
                                            End If
                                            ' XDXP records are stored but get no row in
                                            ' _dtXDXRecord.
                                            If strPointer.Trim = "XDXP" Then
                                                ReDim Preserve _XDXPRecord(_intXDXPRecord)
                                                _XDXPRecord(_intXDXPRecord) = New PO_REQ_ACCT("Initialize")
                                                S = Mid(strInfo, R + 8, L)
                                                _XDXPRecord(_intXDXPRecord) = _XDXPRecord(_intXDXPRecord).FromString(S, _MySocket.ServerDataType)
                                                _intXDXPRecord += 1
                                            End If
                                            If strPointer.Trim = "ACTM" Then
                                                S = Mid(strInfo, R + 8, L)
                                                ' Only the first character of the ACTM data is read.
                                                strPHFlag = Mid(S, 1, 1)
                                                If strPHFlag = "N" Then _MustHaveAccounts = False
                                                If strPHFlag = "D" Then _IsADraft = True
                                            End If
                                            ' Skips the 8 header characters plus L data
                                            ' characters. The loop ends once R reaches lngSize.
                                            R = R + (L + 8)
                                        Loop
                                    End If
                                Catch ex As Exception
                                    'Do NOTHING
                                End Try

                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                _booValidAddRQ = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select

                    Case "04"
                        ' _intRecordCall tells which step of a multi-step exchange this reply
                        ' belongs to. Value 1 is the permission check, and 2 and 3 are the later
                        ' steps. Any other value leaves the reply unhandled.
                        If _intRecordCall = 1 Then '-Check Requisition Update
                            Select Case MH.strStatus
                                Case "01" '- A Message has Begun!
                                    _IsProcessing = True
                                    _CanUpdate = False
                                    _CanChangeRounting = False
                                    _CheckUpdateError = ""
                                Case "02" '- An Actual Info Record
                                    'Process the Info Record here
                                    _IsProcessing = True
                                    Try
                                        If Mid(strInfo, 1, 1) = "Y" Then
                                            ' A "Y" in the first character of the info record
                                            ' allows the routing change. Any other character
                                            ' leaves the False set at status 01.
                                            _CanChangeRounting = True
                                        End If
                                    Catch ex As Exception
                                    End Try

                                ' For these permission checks, status 03 is the allowed outcome,
                                ' and this is the only place _CanUpdate becomes True. A status 04
                                ' reply leaves it False and stores the server's text as the
                                ' reason. Any other status leaves it False with no reason.
                                Case "03" '- This option will be called if the Message was not successfully built for some reason
                                    _CanUpdate = True
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                    'This is where you will do what is necessary to Verify or Save data.
                                    Call remDatabaseEventHandles()
                                    _CheckUpdateError = strInfo
                                    _IsProcessing = False
                                Case Else
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                            End Select
                        End If

                        ' _ErrorSettingUpRecs is reset at 01 and set True by status 04 or any
                        ' unexpected status, each of which also shows strInfo. Only a status 03
                        ' ending leaves it False.
                        If _intRecordCall = 2 Then '- Update Prefix Data Redesign Record
                            Select Case MH.strStatus
                                Case "01" '- A Message has Begun!
                                    _IsProcessing = True
                                    _ErrorSettingUpRecs = False
                                Case "02" '- An Actual Info Record
                                    'Process the Info Record here
                                    _IsProcessing = True
                                Case "03" '- This option will be called if the Message was not successfully built for some reason
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                    'This is where you will do what is necessary to Verify or Save data.
                                    _ErrorSettingUpRecs = True
                                    Call remDatabaseEventHandles()
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Update")
                                    _IsProcessing = False
                                Case Else
                                    _ErrorSettingUpRecs = True
                                    Call remDatabaseEventHandles()
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Update")
                                    _IsProcessing = False
                            End Select
                        End If

                        If _intRecordCall = 3 Then '- Update Info Redesign Record*
                            Select Case MH.strStatus
                                Case "01" '- A Message has Begun!
                                    _IsProcessing = True
                                Case "02" '- An Actual Info Record
                                    'Process the Info Record here
                                    _IsProcessing = True
                                Case "03" '- This option will be called if the Message was not successfully built for some reason
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                    ' Only status 03 sets _UpdateSuccesful. Nothing in this branch
                                    ' resets it at status 01, so it keeps any value set before.
                                    _UpdateSuccesful = True
                                Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                    'This is where you will do what is necessary to Verify or Save data.
                                    Call remDatabaseEventHandles()
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Update")
                                    _IsProcessing = False
                                Case Else
                                    Call remDatabaseEventHandles()
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Update")
                                    _IsProcessing = False
                            End Select
                        End If
                    Case "05"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _AccountBalances = Nothing
                                ' The pointer starts at -1 so the first record lands at index 0.
                                ' It is not reset between 02 messages, so later messages append to
                                ' _AccountBalances.
                                _RecordPointer = -1
                                _CovertMoney.DisplayZeroWhenEmpty = False
                                _CovertMoney.DisplayDollarSign = False
                                _CovertMoney.DisplayCommas = True
                                _CovertMoney.MoneyPrecision = 2
                                _CovertMoney.AllowNegativeNumbers = True
                            Case "02" '- An Actual Info Record
                                ' Balance records have a fixed length of lngSize, and lngInfo of
                                ' them arrive back to back. For example, with lngSize 62 and three
                                ' records, they start at 1, 63 and 125.
                                If lngInfo > 0 Then
                                    'Process the Info Record here
                                    Dim X As Integer = 1
                                    Dim Y As Integer = 1
                                    For X = 1 To lngInfo
                                        _RecordPointer += 1
                                        ReDim Preserve _AccountBalances(_RecordPointer)
                                        Dim strInfoLine As String
                                        strInfoLine = Mid(strInfo, Y, lngSize)
                                        ' The layout is: account class in characters 1 to 46, a
                                        ' "Y" at 47 meaning a budget was found, and a 15-character
                                        ' amount at 48 to 62.
                                        _AccountBalances(_RecordPointer).AcctClass = Mid(strInfoLine, 1, 46)
                                        If Mid(strInfoLine, 47, 1) = "Y" Then
                                            _AccountBalances(_RecordPointer).BudgetFound = True
                                        Else
                                            _AccountBalances(_RecordPointer).BudgetFound = False
                                        End If
                                        ' No Try surrounds this conversion, so a failure here
                                        ' leaves the handler before Y advances.
                                        Dim mdBudgetAmount As Double = CDbl(HPSignedNumToVar(Mid(strInfoLine, 48, 15), 2))
                                        ' _CovertMoney was set at status 01 to use commas and 2
                                        ' decimals, so 1234.5 is stored as "1,234.50".
                                        _CovertMoney.Text = mdBudgetAmount
                                        _AccountBalances(_RecordPointer).BudgetAmt = _CovertMoney.FormattedValue
                                        Y += lngSize
                                    Next
                                End If
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "06"
                        If _intRecordCall = 1 Then '-Check Credit Calc (Add)
                            Select Case MH.strStatus
                                Case "01" '- A Message has Begun!
                                    _IsProcessing = True
                                    ' The add check follows the same rule: status 03 allows it,
                                    ' and a 04 reply keeps the refusal text in _CheckAddError.
                                    _CanDoAdd = False
                                    _CheckAddError = ""
                                Case "02" '- An Actual Info Record
                                    'Process the Info Record here
                                    _IsProcessing = True
                                Case "03" '- This option will be called if the Message was not successfully built for some reason
                                    _CanDoAdd = True
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                    'This is where you will do what is necessary to Verify or Save data.
                                    Call remDatabaseEventHandles()
                                    _CheckAddError = strInfo
                                    _IsProcessing = False
                                Case Else
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                            End Select
                        End If

                        If _intRecordCall = 2 Then '- Update Prefix Data Redesign Record
                            Select Case MH.strStatus
                                Case "01" '- A Message has Begun!
                                    _IsProcessing = True
                                    _ErrorSettingUpRecs = False
                                Case "02" '- An Actual Info Record
                                    'Process the Info Record here
                                    _IsProcessing = True
                                Case "03" '- This option will be called if the Message was not successfully built for some reason
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                    'This is where you will do what is necessary to Verify or Save data.
                                    _ErrorSettingUpRecs = True
                                    Call remDatabaseEventHandles()
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Add")
                                    _IsProcessing = False
                                Case Else
                                    _ErrorSettingUpRecs = True
                                    Call remDatabaseEventHandles()
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Add")
                                    _IsProcessing = False
                            End Select
                        End If

                        If _intRecordCall = 3 Then '- Update Info Redesign Record
                            Select Case MH.strStatus
                                Case "01" '- A Message has Begun!
                                    _IsProcessing = True
                                Case "02" '- An Actual Info Record
                                    'Process the Info Record here
                                    If Mid(strInfo, 1, 15) = "Requisition ADD" Then
                                        'Set the added successful flag
                                        _AddSuccesful = True
                                        AddedRQNumber = Mid(strInfo, 31, 6)
                                        AddedPONumber = Mid(strInfo, 37, 6)
                                    End If
                                    _IsProcessing = True
                                Case "03" '- This option will be called if the Message was not successfully built for some reason
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                    'This is where you will do what is necessary to Verify or Save data.
                                    Call remDatabaseEventHandles()
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Add")
                                    _IsProcessing = False
                                Case Else
                                    Call remDatabaseEventHandles()
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Add")
                                    _IsProcessing = False
                            End Select
                        End If

                    Case "07" '-Check Cancel Request
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanCancelReq = False
                                _CancelReqError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                            ' Same rule as the other checks: cancel is allowed only when status 03
                            ' arrives, and a 04 reply keeps the refusal text in _CancelReqError.
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                _CanCancelReq = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _CancelReqError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "08" '-Check Signoff Of Req to Purchasing Agent
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanSignoffToPurch = False
                                _SignoffToPurchError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' Sign-off to purchasing is allowed only when status 03 arrives. A
                                ' 04 reply keeps its text in _SignoffToPurchError.
                                _CanSignoffToPurch = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _SignoffToPurchError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "09" '-Check Transfer back To Create
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanTransferBack = False
                                _TransferBackError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' Transfer back is allowed only when status 03 arrives. A 04 reply
                                ' keeps its text in _TransferBackError.
                                _CanTransferBack = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _TransferBackError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "10"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanHoldReq = False
                                _HoldReqError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' Hold is allowed only when status 03 arrives. A 04 reply keeps
                                ' its text in _HoldReqError.
                                _CanHoldReq = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _HoldReqError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "11"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                ' All three message flags start True with empty text. Only lines
                                ' passed to ParseInspectBBPFlagsString below can change them.
                                BoardHasMessage = True
                                BudgetHasMessage = True
                                PurchasingHasMessage = True
                                BoardMessage = ""
                                BudgetMessage = ""
                                PurchasingMessage = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                                Dim intStartPoint As Integer = 1
                                Dim strLine As String = ""
                                Dim intCounter As Integer = 0
                                intCounter = 0
                                Do
                                    Try
                                        ' The reply holds up to three 83-character lines, starting
                                        ' at 1, 84 and 167. Mid returns an empty string past the
                                        ' end of strInfo, so a short reply gives fewer lines that
                                        ' match.
                                        strLine = Mid(strInfo, intStartPoint, 83)
                                    Catch ex As Exception
                                    End Try
                                    ' Only lines whose first two characters are BO, BU or PU are
                                    ' parsed. Any other line is skipped.
                                    If Mid(strLine, 1, 2) = "BO" Or Mid(strLine, 1, 2) = "BU" Or Mid(strLine, 1, 2) = "PU" Then
                                        Call ParseInspectBBPFlagsString(strLine)
                                    End If
                                    intStartPoint = intStartPoint + 83
                                    intCounter = intCounter + 1
                                Loop Until intCounter > 2
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "12"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanResetPrint = False
                                _ResetPrintError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' Print reset is allowed only when status 03 arrives. A 04 reply
                                ' keeps its text in _ResetPrintError.
                                _CanResetPrint = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _ResetPrintError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "13"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanPerformBA = False
                                _BoardActionError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                                ' Outside verify mode the approval details are not read. The reply
                                ' is only marked as being processed, and the board fields keep
                                ' their earlier values.
                                If _booVerifyMode = False Then Exit Sub
                                BoardActionFlag = Mid(strInfo, 1, 1)
                                Try
                                    ' The date is 10 characters at positions 2 to 11. Text that is
                                    ' not a date becomes ZERO_DATE instead of failing.
                                    BoardActionDate = CDate(Mid(strInfo, 2, 10))
                                Catch ex As Exception
                                    BoardActionDate = TELTANORDateTimePicker2.ZERO_DATE
                                End Try
                                ' Agenda item is characters 12 to 19 and user is 20 to 27.
                                BoardAgendaItem = Mid(strInfo, 12, 8)
                                BoardApprovalUser = Mid(strInfo, 20, 8)
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' A board action is allowed only when status 03 arrives. A 04
                                ' reply keeps its text in _BoardActionError.
                                _CanPerformBA = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _BoardActionError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "14"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanPerformBudget = False
                                _BudgetActionError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                                ' As for board actions, nothing is read outside verify mode. The
                                ' reason is characters 12 to 41 and the user is 42 to 49.
                                If _booVerifyMode = False Then Exit Sub
                                BudgetActionFlag = Mid(strInfo, 1, 1)
                                Try
                                    BudgetActionDate = CDate(Mid(strInfo, 2, 10))
                                Catch ex As Exception
                                    BudgetActionDate = TELTANORDateTimePicker2.ZERO_DATE
                                End Try
                                BudgetActionReason = Mid(strInfo, 12, 30)
                                BudgetApprovalUser = Mid(strInfo, 42, 8)
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' A budget action is allowed only when status 03 arrives. A 04
                                ' reply keeps its text in _BudgetActionError.
                                _CanPerformBudget = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _BudgetActionError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "15"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanHoldUnapprove = False
                                _HoldUnapproveError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                                ' As for board actions, nothing is read outside verify mode. The
                                ' purchasing reason is characters 12 to 41 and the user is 42 to
                                ' 49.
                                If _booVerifyMode = False Then Exit Sub
                                PurchasingActionFlag = Mid(strInfo, 1, 1)
                                Try
                                    PurchasingDate = CDate(Mid(strInfo, 2, 10))
                                Catch ex As Exception
                                    PurchasingDate = TELTANORDateTimePicker2.ZERO_DATE
                                End Try
                                PurchasingReason = Mid(strInfo, 12, 30)
                                PurchasingUser = Mid(strInfo, 42, 8)
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' Hold or unapprove is allowed only when status 03 arrives. A 04
                                ' reply keeps its text in _HoldUnapproveError.
                                _CanHoldUnapprove = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _HoldUnapproveError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "16"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanAssignPO = False
                                _AssignPOError = ""
                                _AssignedPONum = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                                ' The assigned PO number is characters 50 to 55 of the info
                                ' record. It is reset to empty at status 01, so it stays empty
                                ' when no data record arrives.
                                _AssignedPONum = Mid(strInfo, 50, 6)
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' PO assignment is allowed only when status 03 arrives. A 04 reply
                                ' keeps its text in _AssignPOError.
                                _CanAssignPO = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _AssignPOError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "17"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanDeleteReq = False
                                _DeleteReqError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' Delete is allowed only when status 03 arrives. A 04 reply keeps
                                ' its text in _DeleteReqError.
                                _CanDeleteReq = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _DeleteReqError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "21"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                                _CanReturnReq = False
                                _ReturnReqError = ""
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                ' Return is allowed only when status 03 arrives. A 04 reply keeps
                                ' its text in _ReturnReqError.
                                _CanReturnReq = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                Call remDatabaseEventHandles()
                                _ReturnReqError = strInfo
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case "32"
                Select Case MH.strOption
                    Case "01"
                        ' A status 04 reply clears the budget-checking init flag, and every other
                        ' status sets it. Every status also detaches the handlers, so the first
                        ' reply of any kind ends this exchange.
                        Select Case MH.strStatus
                            Case "04"
                                _booBugetCheckingInit = False
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                _booBugetCheckingInit = True
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "03"
                        Select Case MH.strStatus
                            Case "01" '- A Message has Begun!
                                _IsProcessing = True
                            Case "02" '- An Actual Info Record
                                'Process the Info Record here
                                _IsProcessing = True
                            Case "03" '- This option will be called if the Message was not successfully built for some reason
                                Call remDatabaseEventHandles()
                                ' The funds verification status is the two characters at positions
                                ' 68 and 69 of the final 03 reply.
                                _FundsVerificationStatus = Mid(strInfo, 68, 2)
                                _IsProcessing = False
                            Case "04" '- This option will be called after ALL the information in the Databse method has been returned for INFO OR ERROR
                                'This is where you will do what is necessary to Verify or Save data.
                                MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Entry")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            ' Status 05 is handled only for this request. Like 04, it shows the
                            ' server text and ends the exchange.
                            Case "05"
                                MsgBox(strInfo, MsgBoxStyle.OkOnly, "Requisition Entry")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
        End Select
    End Sub

End Class
