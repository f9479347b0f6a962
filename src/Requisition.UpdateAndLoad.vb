' Saves and loads a requisition by exchanging fixed-format records with a server over _MySocket.
' UpdateRequisition checks the in-memory record arrays and rebalances line tax. It then serializes
' each record as a four-character tag, a four-digit size and the record text. Whenever the next
' record would pass 7000 characters, it flushes the buffer through SendRecordToUpdate, and it
' finishes with CommitRecordToUpdate. RequisitionRecord sends a fetch command and waits on
' _IsProcessing until the reply has been handled. It then fills in default account-split and
' encumbrance records and keeps copies of the loaded arrays.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls



Imports TELTANORSystem.TELTANORNetWindowSecurity.RestClients


Imports TELTANORSystem.Utilities
Imports TELTANORSystem.QSSNETBase


Partial Public Class Requisition
    Implements ICloneable
#Region " Properties "


#End Region

#Region " Requisition Update Functions "
    ''' <summary>
    ''' Returns Nothing when a check stops the save and also when the save runs to the end. Returns
    ''' an empty string when _ErrorSettingUpRecs is set after a send. AsDraft is passed to
    ''' IsUpdatable and also drives the account-suppression rules below.
    ''' </summary>
    Protected Friend Function UpdateRequisition(ByVal AsDraft As Boolean) As String
        _UpdateSuccesful = False
        Dim strReturn As String = Nothing
        _MySocket = _MySocketProxy

        ' CheckUpdateError supplies the reason text shown to the user when IsUpdatable refuses the
        ' save.
        If (Not IsUpdatable(AsDraft)) Then
            MsgBox("This requisition is not able to be updated." & vbNewLine & "(" & CheckUpdateError & ")", MsgBoxStyle.OkOnly, "Update Requisition")
            Return strReturn
        End If
        ' Rejects the save when two description records share both LineNo and Seq, comparing each
        ' record with every later one. Any exception is swallowed and the save goes on, for
        ' example when _IDXRecord is Nothing and UBound fails.
        Try
            For intCntr As Integer = 0 To UBound(_IDXRecord) Step 1
                If (intCntr = UBound(_IDXRecord)) Then Exit For

                For intNCntr As Integer = intCntr + 1 To UBound(_IDXRecord) Step 1
                    If _IDXRecord(intCntr).LineNo = _IDXRecord(intNCntr).LineNo Then
                        If _IDXRecord(intCntr).Seq = _IDXRecord(intNCntr).Seq Then
                            MsgBox("There is a problem with the descpription record, changes cannot be saved.", MsgBoxStyle.OkOnly, "Update Requisition")
                            Return strReturn
                        End If
                    End If
                Next
            Next
        Catch ex As Exception

        End Try

        ' Every encumbrance line is stamped with RemoteDate before anything is serialized.
        If (Not IsNothing(_RQERecord)) Then
            For intCntr As Integer = 0 To UBound(_RQERecord) Step 1
                _RQERecord(intCntr).RqeDate = RemoteDate
            Next
        End If

        ' When this is True, the RQE, XDXP and XDX records are left out of the upload. Each of the
        ' three rules below sets it only if there is no encumbrance array or its first entry has a
        ' blank account class. The rules are: not MustHaveAccounts in update mode; saving as a
        ' draft; or an existing draft in update mode whose user security allows entry without
        ' accounts.
        Dim DoNotUpdateAccounts As Boolean = False
        If (MustHaveAccounts = False) Then
            If (Mode = DATA_FORM_MODE.UPDATE_MODE) Then
                If (IsNothing(_RQERecord)) Then
                    DoNotUpdateAccounts = True
                Else
                    If (_RQERecord(0).RqeAcctclass.Trim = "") Then
                        DoNotUpdateAccounts = True
                    End If
                End If
            End If
        End If
        If (AsDraft = True) Then
            If (IsNothing(_RQERecord)) Then
                DoNotUpdateAccounts = True
            Else
                If (_RQERecord(0).RqeAcctclass.Trim = "") Then
                    DoNotUpdateAccounts = True
                End If
            End If
        End If
        If (IsADraft = True) Then
            If (Mode = DATA_FORM_MODE.UPDATE_MODE) Then
                If (_USERSEC_PXENCD.AllowEntryWOAccounts = True) Then
                    If (IsNothing(_RQERecord)) Then
                        DoNotUpdateAccounts = True
                    Else
                        If (_RQERecord(0).RqeAcctclass.Trim = "") Then
                            DoNotUpdateAccounts = True
                        End If
                    End If
                End If
            End If
        End If
        ' Two encumbrance lines with exactly equal account class strings block the save. A single
        ' line skips the check.
        If (Not IsNothing(_RQERecord)) Then
            If (_RQERecord.Length > 1) Then
                For intCntr As Integer = 0 To UBound(_RQERecord) - 1
                    For intNCntr As Integer = intCntr + 1 To UBound(_RQERecord)
                        If (_RQERecord(intCntr).RqeAcctclass = _RQERecord(intNCntr).RqeAcctclass) Then
                            MsgBox("There is a problem with duplicate accounts, changes cannot be saved.", MsgBoxStyle.OkOnly, "Update Requisition")
                            Return strReturn
                        End If
                    Next
                Next
            End If
        End If
        ' The same duplicate-class rule is applied to PO detail lines, using PodxAtAcctclass.
        If (Not IsNothing(_PODRecord)) Then
            If (_PODRecord.Length > 1) Then
                For intCntr As Integer = 0 To UBound(_PODRecord) - 1
                    For intNCntr As Integer = intCntr + 1 To UBound(_PODRecord)
                        If (_PODRecord(intCntr).PodxAtAcctclass = _PODRecord(intNCntr).PodxAtAcctclass) Then
                            MsgBox("There is a problem with duplicate accounts, changes cannot be saved.", MsgBoxStyle.OkOnly, "Update Requisition")
                            Return strReturn
                        End If
                    Next
                Next
            End If
        End If
        Try
            If (CDec(ItemTaxTotal) <> 0) Then
                Dim decTotal As Decimal = 0
                Dim decHigh As Decimal = 0
                Dim intRec As Integer = 0
                For intCntr As Integer = 0 To UBound(_XDXRecord) Step 1
                    decTotal += CDec(_XDXRecord(intCntr).Tax)
                    If (CDec(_XDXRecord(intCntr).Tax) > decHigh) Then
                        decHigh = CDec(_XDXRecord(intCntr).Tax)
                        intRec = intCntr
                    End If
                Next

                If (CDec(ItemTaxTotal) <> decTotal) Then
                    Dim dblNewValue As Double = Math.Round((_XDXRecord(intRec).Tax + ((Math.Round((CDec(ItemTaxTotal) - decTotal), 2)))), 2, MidpointRounding.AwayFromZero)
                    _XDXRecord(intRec).Tax = dblNewValue
                End If
            End If
        Catch ex As Exception
        End Try
        ' Runs after the tax adjustment and before any record is written to the buffer.
        ComputeAccountTotals()

        ' strlist is the outgoing buffer and intCurRecLength tracks its length. Each record costs
        ' its size plus 8 for the tag and the size prefix, so a 300-character record adds 308.
        Dim strlist As New Text.StringBuilder
        Dim intCurRecLength As Integer = 0
        Dim intRecSize As Integer = 0
        Dim intRecIsize As Integer = 0

        ' The header record, tagged MD, always opens the first buffer. Every record size is looked
        ' up for the server's data type.
        intRecSize = PO_REQ_HEADER.GetSize(_MySocket.ServerDataType)
        intCurRecLength += intRecSize + 8
        strlist.Append("MD  ")
        strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
        strlist.Append(_POReqHeader.AsString(_MySocket.ServerDataType))

        If (Not IsNothing(_GLPLRecord)) Then
            If (Not IsNothing(_GLPLRecord.GlplNo)) Then
                intRecSize = PO_REQ_ADDTL.GetSize(_MySocket.ServerDataType)

                ' This flush pattern comes before every record. If appending would pass 7000
                ' characters, the current buffer is sent. The method returns an empty string if
                ' that send set _ErrorSettingUpRecs; otherwise a fresh buffer starts at length 0.
                If (intCurRecLength + intRecSize + 8 > 7000) Then
                    Call SendRecordToUpdate(strlist.ToString)

                    If (_ErrorSettingUpRecs) Then Return ""

                    intCurRecLength = 0
                    strlist = Nothing
                    strlist = New System.Text.StringBuilder
                End If
                intCurRecLength += intRecSize + 8
                strlist.Append("GLPL")
                strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                strlist.Append(_GLPLRecord.AsString(_MySocket.ServerDataType))
            End If
        End If

        ' Only messages with a non-blank MsgId are sent as GD records.
        If (Not IsNothing(_ReqMessRecord)) Then
            intRecSize = PO_REQ_MSG.GetSize(_MySocket.ServerDataType)

            Dim intCntr As Integer = 0
            Dim booAddedToFile As Boolean = False
            For intCntr = 0 To UBound(_ReqMessRecord)
                If (_ReqMessRecord(intCntr).MsgId.Trim <> "") Then
                    booAddedToFile = True
                    If (intCurRecLength + intRecSize + 8 > 7000) Then
                        Call SendRecordToUpdate(strlist.ToString)

                        If (_ErrorSettingUpRecs) Then Return ""

                        intCurRecLength = 0
                        strlist = Nothing
                        strlist = New System.Text.StringBuilder
                    End If
                    intCurRecLength += intRecSize + 8
                    strlist.Append("GD  ")
                    strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                    strlist.Append(_ReqMessRecord(intCntr).AsString(_MySocket.ServerDataType))
                End If
            Next

            If (booAddedToFile = False) Then
                If (intCurRecLength + intRecSize + 8 > 7000) Then
                    Call SendRecordToUpdate(strlist.ToString)

                    If (_ErrorSettingUpRecs) Then Return ""

                    intCurRecLength = 0
                    strlist = Nothing
                    strlist = New System.Text.StringBuilder
                End If
                intCurRecLength += intRecSize + 8
                Dim tmpPOReqMsg As New PO_REQ_MSG("Initialize")
                tmpPOReqMsg.RefDist = District
                tmpPOReqMsg.RefYear = Year
                tmpPOReqMsg.PrNo = ReqNumber
                tmpPOReqMsg.LineNo = "0000"
                tmpPOReqMsg.Tag = " "
                tmpPOReqMsg.Kind = " "
                tmpPOReqMsg.SeqNo = "00"
                tmpPOReqMsg.MsgId = ""
                strlist.Append("GD  ")
                strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                strlist.Append(tmpPOReqMsg.AsString(_MySocket.ServerDataType))
            End If
        End If

        ' The MISC record uses a fixed size of 128, written as the literal 0128, instead of a size
        ' looked up by data type.
        If (intCurRecLength + 128 + 8 > 7000) Then
            Call SendRecordToUpdate(strlist.ToString)

            If (_ErrorSettingUpRecs) Then Return ""

            intCurRecLength = 0
            strlist = Nothing
            strlist = New System.Text.StringBuilder
        End If
        intCurRecLength += 128 + 8
        strlist.Append("MISC")
        strlist.Append("0128")
        strlist.Append(MiscRecAsString)

        ' Encumbrance lines are sent only when DoNotUpdateAccounts stayed False.
        If (Not IsNothing(_RQERecord)) Then
            If (DoNotUpdateAccounts = False) Then
                intRecSize = D_REQ_ENC.GetSize(_MySocket.ServerDataType)
                For intCntr As Integer = 0 To UBound(_RQERecord)

                    If (intCurRecLength + intRecSize + 8 > 7000) Then
                        Call SendRecordToUpdate(strlist.ToString)

                        If (_ErrorSettingUpRecs) Then Return ""

                        intCurRecLength = 0
                        strlist = Nothing
                        strlist = New System.Text.StringBuilder
                    End If
                    intCurRecLength += intRecSize + 8
                    strlist.Append("RQE ")
                    strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                    strlist.Append(_RQERecord(intCntr).AsString(_MySocket.ServerDataType))
                Next
            End If
        End If

        If (Not IsNothing(_POHeaderRec)) Then
            If (Not IsNothing(_POHeaderRec.PohxNo)) Then
                ' PohxAtiMax is set to the PO detail count, or 0 when there are none, just before
                ' the PO header is serialized. This keeps it in step with the POD records that
                ' follow.
                _POHeaderRec.PohxAtiMax = If(IsNothing(_PODRecord), 0, UBound(_PODRecord) + 1)
                intRecSize = PO_HEADER.GetSize(_MySocket.ServerDataType)

                If (intCurRecLength + intRecSize + 8 > 7000) Then
                    Call SendRecordToUpdate(strlist.ToString)

                    If (_ErrorSettingUpRecs) Then Return ""

                    intCurRecLength = 0
                    strlist = Nothing
                    strlist = New System.Text.StringBuilder
                End If
                intCurRecLength += intRecSize + 8
                strlist.Append("POH ")
                strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                strlist.Append(_POHeaderRec.AsString(_MySocket.ServerDataType))
            End If
        End If

        If (Not IsNothing(_PODRecord)) Then
            intRecSize = PO_DETAIL.GetSize(_MySocket.ServerDataType)

            For intCntr As Integer = 0 To UBound(_PODRecord)

                If (intCurRecLength + intRecSize + 8 > 7000) Then
                    Call SendRecordToUpdate(strlist.ToString)

                    If (_ErrorSettingUpRecs) Then Return ""

                    intCurRecLength = 0
                    strlist = Nothing
                    strlist = New System.Text.StringBuilder
                End If
                intCurRecLength += intRecSize + 8
                strlist.Append("POD ")
                strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                strlist.Append(_PODRecord(intCntr).AsString(_MySocket.ServerDataType))
            Next
        End If

        ' From _XDXPRecord only lines whose LineNo converts to 0 are sent, tagged XDXP. From
        ' _XDXRecord below, only lines with a nonzero LineNo are sent, tagged XDX. Both are
        ' skipped when DoNotUpdateAccounts is True.
        If (Not IsNothing(_XDXPRecord)) Then
            If (DoNotUpdateAccounts = False) Then
                intRecSize = PO_REQ_ACCT.GetSize(_MySocket.ServerDataType)
                For intCntr As Integer = 0 To UBound(_XDXPRecord)
                    If (CInt(_XDXPRecord(intCntr).LineNo) = 0) Then
                        If (intCurRecLength + intRecSize + 8 > 7000) Then
                            Call SendRecordToUpdate(strlist.ToString)

                            If (_ErrorSettingUpRecs) Then Return ""

                            intCurRecLength = 0
                            strlist = Nothing
                            strlist = New System.Text.StringBuilder
                        End If
                        intCurRecLength += intRecSize + 8
                        strlist.Append("XDXP")
                        strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                        strlist.Append(_XDXPRecord(intCntr).AsString(_MySocket.ServerDataType))
                    End If
                Next
            End If
        End If
        If (Not IsNothing(_XDXRecord)) Then
            If (DoNotUpdateAccounts = False) Then
                intRecSize = PO_REQ_ACCT.GetSize(_MySocket.ServerDataType)
                For intCntr As Integer = 0 To UBound(_XDXRecord)
                    If (CInt(_XDXRecord(intCntr).LineNo) <> 0) Then
                        If (intCurRecLength + intRecSize + 8 > 7000) Then
                            Call SendRecordToUpdate(strlist.ToString)

                            If (_ErrorSettingUpRecs) Then Return ""

                            intCurRecLength = 0
                            strlist = Nothing
                            strlist = New System.Text.StringBuilder
                        End If
                        intCurRecLength += intRecSize + 8
                        strlist.Append("XDX ")
                        strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                        strlist.Append(_XDXRecord(intCntr).AsString(_MySocket.ServerDataType))
                    End If
                Next
            End If
        End If

        If (Not IsNothing(_DLXRecord)) Then
            intRecSize = PO_REQ_ITEM.GetSize(_MySocket.ServerDataType)

            For intCntr As Integer = 0 To UBound(_DLXRecord)
                ' A non-numeric stock number is replaced with 000000 before the item is
                ' serialized.
                Try
                    If (Not IsNumeric(_DLXRecord(intCntr).SkNo)) Then _DLXRecord(intCntr).SkNo = "000000"
                Catch ex As Exception
                End Try

                If (intCurRecLength + intRecSize + 8 > 7000) Then
                    Call SendRecordToUpdate(strlist.ToString)

                    If (_ErrorSettingUpRecs) Then Return ""

                    intCurRecLength = 0
                    strlist = Nothing
                    strlist = New System.Text.StringBuilder
                End If
                intCurRecLength += intRecSize + 8
                strlist.Append("DLX ")
                strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                strlist.Append(_DLXRecord(intCntr).AsString(_MySocket.ServerDataType))
            Next
        End If

        If (Not IsNothing(_IDXRecord)) Then
            intRecSize = PO_REQ_DESC.GetSize(_MySocket.ServerDataType)
            For intCntr As Integer = 0 To UBound(_IDXRecord)

                If (intCurRecLength + intRecSize + 8 > 7000) Then
                    Call SendRecordToUpdate(strlist.ToString)

                    If (_ErrorSettingUpRecs) Then Return ""

                    intCurRecLength = 0
                    strlist = Nothing
                    strlist = New System.Text.StringBuilder
                End If
                intCurRecLength += intRecSize + 8
                strlist.Append("IDX ")
                strlist.Append(intRecSize.ToString.PadLeft(4, "0"))
                strlist.Append(_IDXRecord(intCntr).AsString(_MySocket.ServerDataType))
            Next
        End If

        ' Sends whatever is left in the buffer, then commits only if no send reported an error.
        If (strlist.ToString.Trim <> "") Then Call SendRecordToUpdate(strlist.ToString)

        If (_ErrorSettingUpRecs) Then
            Return ""
        End If

        Call CommitRecordToUpdate()

        Return strReturn

    End Function
#End Region

#Region " Records Create Functions "
    ''' <summary>
    ''' Loads one requisition: it builds a 74-character command, sends it, waits for the reply, then
    ''' fills in default account records in the class's arrays. It always returns Nothing through
    ''' returnVal.
    ''' </summary>
    Protected Friend Function RequisitionRecord(ByVal District As String, ByVal Year As String, ByVal ReqNumber As String, Optional ByVal PONumber As String = "000000") As String()
        _booAddedItemNotCommited = Nothing
        _OriginalCallYear = Year
        _OriginalCallDist = District
        Dim returnVal() As String = Nothing
        _booWarningGiven = False

        Dim strProcessCommand As String = ""
        ' Command layout by position: 1-2 district and 3-4 year. Positions 5-14 hold the
        ' requisition number and 15-24 the PO number, both zero-padded to 10; the rest stays
        ' blank. Example: ReqNumber 123 fills positions 5-14 with 0000000123. Mid writes at most
        ' the given width, so longer values are cut. Any exception leaves the command partly
        ' filled.
        Try
            strProcessCommand = strProcessCommand.PadRight(74)
            Mid(strProcessCommand, 1, 2) = District
            Mid(strProcessCommand, 3, 2) = Year
            Mid(strProcessCommand, 5, 10) = ReqNumber.PadLeft(10, "0")
            Mid(strProcessCommand, 15, 10) = PONumber.PadLeft(10, "0")
        Catch ex As Exception

        End Try

        ' Waits for any request already in progress before claiming _IsProcessing for this one.
        ' DoEvents keeps the UI responsive while waiting.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        _IsProcessing = True
        _MySocket = _MySocketProxy
        ' Caching is switched off, ResetRecords is called, and the reply and timeout handlers are
        ' attached before the command is sent.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim CmdInfo As New ServerCommandInfo(_MySocket.TaskInfo, "05", "03", "00", "Y", strProcessCommand)
        With _MySocket
            .CommandInfo = CmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        ' Blocks until _IsProcessing is cleared. This method never clears it, so that must happen
        ' elsewhere once the reply or a timeout has been handled.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        If (IsNothing(_XDXRecord)) Then
            Dim objXDXP As New PO_REQ_ACCT("Initialize")
            objXDXP.RefDist = _POReqHeader.RefDist
            objXDXP.RefYear = _POReqHeader.PrRefYear
            objXDXP.PrNo = _POReqHeader.PrNo
            objXDXP.LineNo = "0001"
            objXDXP.AcctLine = "0001"
            objXDXP.Percent = 0
            objXDXP.Amount = 0
            objXDXP.Tax = 0
            _XDXRecord = Nothing
            ReDim _XDXRecord(0)
            _XDXRecord(0) = objXDXP
        End If

        If (Not IsNothing(_XDXRecord)) Then
            ' When no XDXP lines exist, one is created per encumbrance line, or per PO detail line
            ' if there are no encumbrances. Each gets LineNo 0000, AcctLine numbered from 0001,
            ' and keys copied from the first XDX line.
            If (IsNothing(_XDXPRecord)) Then
                Dim intCount As Integer = 0
                If (Not IsNothing(_RQERecord)) Then
                    Dim intCntr As Integer = 0
                    For Each tmpRQE As D_REQ_ENC In _RQERecord
                        ReDim Preserve _XDXPRecord(intCntr)
                        _XDXPRecord(intCntr) = New PO_REQ_ACCT("Initialize")
                        _XDXPRecord(intCntr).RefDist = _XDXRecord(0).RefDist
                        _XDXPRecord(intCntr).RefYear = _XDXRecord(0).RefYear
                        _XDXPRecord(intCntr).PrNo = _XDXRecord(0).PrNo
                        _XDXPRecord(intCntr).LineNo = "0000"
                        _XDXPRecord(intCntr).AcctLine = (intCntr + 1).ToString.PadLeft(4, "0")
                        _XDXPRecord(intCntr).Percent = 0
                        _XDXPRecord(intCntr).Amount = 0
                        _XDXPRecord(intCntr).Tax = 0
                        intCntr += 1
                        intCount += 1
                    Next
                ElseIf (Not IsNothing(_PODRecord)) Then
                    Dim intCntr As Integer = 0
                    For Each tmpPOD As PO_DETAIL In _PODRecord
                        ReDim Preserve _XDXPRecord(intCntr)
                        _XDXPRecord(intCntr) = New PO_REQ_ACCT("Initialize")
                        _XDXPRecord(intCntr).RefDist = _XDXRecord(0).RefDist
                        _XDXPRecord(intCntr).RefYear = _XDXRecord(0).RefYear
                        _XDXPRecord(intCntr).PrNo = _XDXRecord(0).PrNo
                        _XDXPRecord(intCntr).LineNo = "0000"
                        _XDXPRecord(intCntr).AcctLine = (intCntr + 1).ToString.PadLeft(4, "0")
                        _XDXPRecord(intCntr).Percent = 0
                        _XDXPRecord(intCntr).Amount = 0
                        _XDXPRecord(intCntr).Tax = 0
                        intCntr += 1
                        intCount += 1
                    Next
                End If

                ' Splits 100 percent evenly and gives any rounding remainder to the last line.
                ' Example: 3 lines get 33.33 each, and the last gets 100 - 99.99 + 33.33 = 33.34.
                ' With no lines, intCount is 0 and no percent is set.
                Dim dblTotalPercent As Double = 100
                Dim NewPercent As Double = 0
                Dim LastPercent As Double = 0
                Dim Tmp As New TELTANORMoneyTextBoxControl
                If (intCount > 0) Then
                    NewPercent = (Math.Round((dblTotalPercent / intCount), 2, MidpointRounding.AwayFromZero))
                    LastPercent = (dblTotalPercent - (NewPercent * intCount)) + NewPercent
                    For intCntr As Integer = 0 To UBound(_XDXPRecord) Step 1
                        If (intCntr = UBound(_XDXPRecord)) Then
                            _XDXPRecord(intCntr).Percent = LastPercent
                        Else
                            _XDXPRecord(intCntr).Percent = NewPercent
                        End If
                    Next
                End If
            End If
        End If

        ' With exactly one account, item split codes P and D are reset to N. One account means one
        ' encumbrance line, or one PO detail line when there are no encumbrances. An exception,
        ' such as a Nothing _DLXRecord, is swallowed.
        Try
            If (Not IsNothing(_RQERecord)) Then
                If (_RQERecord.Length = 1) Then
                    For intCntr As Integer = 0 To UBound(_DLXRecord) Step 1
                        If (_DLXRecord(intCntr).AcctSplit = "P" Or _DLXRecord(intCntr).AcctSplit = "D") Then
                            _DLXRecord(intCntr).AcctSplit = "N"
                        End If
                    Next
                End If
            ElseIf (Not IsNothing(_PODRecord)) Then
                If (_PODRecord.Length = 1) Then
                    For intCntr As Integer = 0 To UBound(_DLXRecord) Step 1
                        If (_DLXRecord(intCntr).AcctSplit = "P" Or _DLXRecord(intCntr).AcctSplit = "D") Then
                            _DLXRecord(intCntr).AcctSplit = "N"
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        End Try

        ' A requisition with no encumbrance, no PO number and no PO detail gets one blank
        ' encumbrance line: flag A, sequence 1, zero date and zero amount. It also gets a matching
        ' XDXP line, which replaces any XDXP lines already present.
        If (IsNothing(_RQERecord)) Then
            If (IsNothing(_POHeaderRec.PohxNo)) Then
                If (IsNothing(_PODRecord)) Then
                    Dim tmpRQE As New D_REQ_ENC("Initialize")
                    tmpRQE.RqeDist = _POReqHeader.RefDist
                    tmpRQE.RqeYear = _POReqHeader.PrRefYear
                    tmpRQE.RqeNo = _POReqHeader.PrNo
                    tmpRQE.RqeDiNo = _POReqHeader.RefDist
                    tmpRQE.RqeYrNo = _POReqHeader.PrRefYear
                    tmpRQE.RqeDate = TELTANORDateTimePicker2.ZERO_DATE
                    tmpRQE.RqeAcctclass = ""
                    tmpRQE.RqeDesc = ""
                    tmpRQE.RqeAmount = 0
                    tmpRQE.RqeRqFlag = "A"
                    tmpRQE.RqeSeqNo = 1
                    _RQERecord = Nothing
                    ReDim _RQERecord(0)
                    _RQERecord(0) = tmpRQE
                    Dim objXDXP As New PO_REQ_ACCT("Initialize")
                    objXDXP.RefDist = _POReqHeader.RefDist
                    objXDXP.RefYear = _POReqHeader.PrRefYear
                    objXDXP.PrNo = _POReqHeader.PrNo
                    ' This XDXP line has LineNo "0000", so UpdateRequisition, which sends only
                    ' XDXP lines with LineNo 0, sends it.
                    objXDXP.LineNo = "0000"
                    objXDXP.AcctLine = "0001"
                    objXDXP.Percent = 0
                    objXDXP.Amount = 0
                    objXDXP.Tax = 0
                    _XDXPRecord = Nothing
                    ReDim _XDXPRecord(0)
                    _XDXPRecord(0) = objXDXP
                End If
            End If
        End If

        Call BuildAccountClassInfo()

        ' Array copies of the loaded encumbrance and PO detail lines are kept in
        ' _OriginalRQERecord and _OriginalPODRecord, or Nothing when there are none. Copy errors
        ' are swallowed.
        Try
            If (IsNothing(_RQERecord)) Then
                _OriginalRQERecord = Nothing
            Else
                _OriginalRQERecord = _RQERecord.Clone()
            End If
        Catch ex As Exception
        End Try

        Try
            If (IsNothing(_PODRecord)) Then
                _OriginalPODRecord = Nothing
            Else
                _OriginalPODRecord = _PODRecord.Clone
            End If
        Catch ex As Exception
        End Try

        ' Comment length is checked only when the server data type is QDBI.
        If (_MySocketProxy.ServerDataType.Trim = "QDBI") Then Call CheckToSeeIfCommentsAreTooLong()

        Return returnVal
    End Function

#End Region

End Class
