' Prepares a loaded requisition for saving as a new copy, and holds helpers used around loading
' and editing it. CopyRequisition clears the header's identity, audit and date fields and picks
' the vendor. It then branches on whether the user does remote entry: remote users keep
' encumbrance lines (_RQERecord) and drop the purchase order header and detail, while others keep
' or build a PO header plus detail lines and drop the encumbrance lines. Items with status "D" go
' through DeleteItemForCopy, which also drops the description and account rows sharing their
' LineNo and renumbers what is left. Account totals and class info are then rebuilt from the
' shared arrays.
Option Strict Off
Option Explicit On

Imports ZalvaLio.UserSecurityManager
Imports ZalvaLio.BoardMessSettings
Imports ZalvaLio.BudgetMessSettings
Imports ZalvaLio.PurchasingMessSettings
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Controls.TELTANOREdit
Imports TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
Imports QSSNETPOReqLookup
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS.PO_REQ_ENC_COMMODITY
Partial Public Class Requisition
    Implements System.ICloneable

    'parses the GET_FLAGS_INFO string
    Private Sub ParseInspectBBPFlagsString(ByVal strInfo As String)
        'BOARD MESSAGE
        If Mid(strInfo, 1, 2) = "BO" Then
            ' Reads one fixed-width section chosen by the first two characters: "BO" (board), "BU"
            ' (budget) or "PU" (purchasing). A "Y" in position 3 means an action record with no
            ' message: the flag is at 4, the date at 5–14, and the remaining fields follow. Any
            ' other character there means positions 4–83 hold message text, and the action fields
            ' are blanked. For example, "BUNOver budget" gives BudgetHasMessage True and
            ' BudgetMessage "Over budget". Mid returns "" past the end of the string, so a short
            ' input leaves the later fields empty.
            If Mid(strInfo, 3, 1) = "Y" Then
                Me.BoardHasMessage = False
                Me.BoardMessage = ""
                Me.BoardActionFlag = Mid(strInfo, 4, 1)
                Try
                    ' An unparseable or empty date slice makes CDate throw, and the date then
                    ' falls back to ZERO_DATE instead of failing the whole parse.
                    Me.BoardActionDate = CDate(Mid(strInfo, 5, 10))
                Catch ex As System.Exception
                    Me.BoardActionDate = ZERO_DATE
                End Try
                ' Board records end with an 8-character agenda item at 15–22 and the user at
                ' 23–30. The budget and purchasing layouts instead put a 30-character reason at
                ' 15–44 and the user at 45–52.
                Me.BoardAgendaItem = Mid(strInfo, 15, 8)
                Me.BoardApprovalUser = Mid(strInfo, 23, 8)
            Else
                Me.BoardHasMessage = True
                Me.BoardMessage = Mid(strInfo, 4, 80)
                Me.BoardActionFlag = ""
                Me.BoardActionDate = ZERO_DATE
                Me.BoardAgendaItem = ""
                Me.BoardApprovalUser = ""
            End If
        End If
        'BUDGET MESSAGE
        If Mid(strInfo, 1, 2) = "BU" Then
            If Mid(strInfo, 3, 1) = "Y" Then
                Me.BudgetHasMessage = False
                Me.BudgetMessage = ""
                Me.BudgetActionFlag = Mid(strInfo, 4, 1)
                Try
                    Me.BudgetActionDate = CDate(Mid(strInfo, 5, 10))
                Catch ex As System.Exception
                    Me.BudgetActionDate = ZERO_DATE
                End Try
                Me.BudgetActionReason = Mid(strInfo, 15, 30)
                Me.BudgetApprovalUser = Mid(strInfo, 45, 8)
            Else
                Me.BudgetHasMessage = True
                Me.BudgetMessage = Mid(strInfo, 4, 80)
                Me.BudgetActionFlag = ""
                Me.BudgetActionDate = ZERO_DATE
                Me.BudgetActionReason = ""
                Me.BudgetApprovalUser = ""
            End If
        End If
        'PURCHASE MESSAGE
        If Mid(strInfo, 1, 2) = "PU" Then
            If Mid(strInfo, 3, 1) = "Y" Then
                Me.PurchasingHasMessage = False
                Me.PurchasingMessage = ""
                Me.PurchasingActionFlag = Mid(strInfo, 4, 1)
                Try
                    Me.PurchasingDate = CDate(Mid(strInfo, 5, 10))
                Catch ex As System.Exception
                    Me.PurchasingDate = ZERO_DATE
                End Try
                Me.PurchasingReason = Mid(strInfo, 15, 30)
                Me.PurchasingUser = Mid(strInfo, 45, 8)
            Else
                Me.PurchasingHasMessage = True
                Me.PurchasingMessage = Mid(strInfo, 4, 80)
                Me.PurchasingActionFlag = ""
                Me.PurchasingDate = ZERO_DATE
                Me.PurchasingReason = ""
                Me.PurchasingUser = ""
            End If
        End If
    End Sub
    ' Check POREQNOTE line lengths when an older req is loaded
    Friend Sub CheckToSeeIfCommentsAreTooLong()
        ' Each row is checked by its trimmed length, but truncation cuts the untrimmed text from
        ' its first character. With a limit of 60, a 70-character row is cut to its first 60
        ' characters. Choosing Cancel leaves every row unchanged in this method. Any error,
        ' including one from the message box or the row access, is swallowed.
        Try
            Dim blnHasLongComments As Boolean
            blnHasLongComments = False

            ' The scan stops at the first over-long row, because one is enough to raise the
            ' prompt.
            For Each dr As System.Data.DataRow In _dtDescription.Rows
                If dr.Item("Description").ToString().Trim.Length > USERSEC_PODESLEN.DescriptionLength Then
                    blnHasLongComments = True
                    Exit For
                End If
            Next

            If blnHasLongComments Then
                If MsgBox("Warning: You have comments that are longer than your PODESLEN usersec allows them to be." & vbNewLine & vbNewLine & _
                       "Press OK to have the messages truncated" & vbNewLine & _
                       "Press CANCEL for them to be re-wordwrapped" & vbNewLine & vbNewLine & _
                       "These changes will only be saved if you save the requisition.", MsgBoxStyle.OkCancel, "Requisition Entry") = MsgBoxResult.Ok Then
                    For Each dr As System.Data.DataRow In _dtDescription.Rows
                        If dr.Item("Description").ToString().Trim.Length > USERSEC_PODESLEN.DescriptionLength Then
                            Try
                                ' Rows that fail to take the truncated value are skipped silently,
                                ' and the loop goes on to the next row.
                                dr.Item("Description") = Mid(dr.Item("Description").ToString(), 1, USERSEC_PODESLEN.DescriptionLength)
                            Catch ex As Exception
                                'dont fuss here
                            End Try
                        End If
                    Next
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Both permission fields are reset to False first, so the answer reflects only what
    ''' CheckToSeeIfReqUpdatable sets during this call and nothing left from an earlier check.
    ''' </summary>
    Friend Function IsUpdatable(ByVal AsDraft As Boolean) As Boolean '6/8/10
        _CanUpdate = False
        _CanChangeRounting = False
        CheckToSeeIfReqUpdatable(AsDraft)
        If _CanUpdate Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reloads the purchase order for District, Year and PONumber and takes its account class lines
    ''' as _PODRecord. A non-empty first error element is shown on the status bar and returned, and
    ''' both detail arrays are cleared. On success it returns "".
    ''' </summary>
    Protected Friend Function RebuildAccountsForPOCO() As String   '2.4.2.16     12/13/2006



        Dim cGLDRecord As New PurchaseOrder
        Dim strGLDError() As String = Nothing
        ' PurchaseOrderRecord reports failure through its returned string array; a Nothing result
        ' is treated the same as success.
        strGLDError = cGLDRecord.PurchaseOrderRecord(District, Year, PONumber)

        If Not strGLDError Is Nothing AndAlso strGLDError(0) <> "" Then
            _mainForm.DisplayStatus(strGLDError(0))
            _PODRecord = Nothing
            _OriginalPODRecord = Nothing
            Return strGLDError(0)
        Else
            _PODRecord = cGLDRecord.AccountClassInfo
            BuildAccountClassInfo()
            If IsNothing(_PODRecord) Then
                _OriginalPODRecord = Nothing
            Else
                ' _OriginalPODRecord is a snapshot made with Array.Clone right after the rebuild,
                ' so later edits to _PODRecord do not resize or replace it.
                _OriginalPODRecord = CType(_PODRecord.Clone(), TELTANORSystem.Databases.GLDSYS.PO_DETAIL())
            End If
            Return ""
        End If

    End Function




    ''' <summary>
    ''' Mutates the loaded records in place so that saving them creates a new requisition.
    ''' CopyFromDiffFY re-stamps every year field it touches with TELTANORClass.UserYear or the new
    ''' PrRefYear. It returns "" on every path that ends normally.
    ''' </summary>
    Protected Friend Function CopyRequisition(ByVal CopyFromDiffFY As Boolean) As String

        ' _MakingCopy is only set here and is not reset by this method.
        _MakingCopy = True '*2.4.1.17    2/23/2006

        ' The vendor defaults to "000000"/"00". It is then taken from the remote vendor, and
        ' finally from the PO header vendor, so the PO header wins when both are set. For example,
        ' with PohxVeNo "000123" and RemoteVeNo "000456", the copy gets "000123".
        Dim strVendor As String = "000000"
        Dim strVendorAddr As String = "00"

        If Not IsNothing(_POHeaderRec.PohxVeNo) AndAlso _POHeaderRec.PohxVeNo <> "000000" Then
            strVendor = _POHeaderRec.PohxVeNo
            strVendorAddr = _POHeaderRec.PohxVeAddrNo
        End If
        If Not IsNothing(_POReqHeader.RemoteVeNo) AndAlso _POReqHeader.RemoteVeNo <> "000000" Then
            strVendor = _POReqHeader.RemoteVeNo
            strVendorAddr = _POReqHeader.RemoteVeAddrNo
        End If
        If Not IsNothing(_POHeaderRec.PohxVeNo) AndAlso _POHeaderRec.PohxVeNo <> "000000" Then
            strVendor = _POHeaderRec.PohxVeNo      '2.4.2.11
            strVendorAddr = _POHeaderRec.PohxVeAddrNo  '2.4.2.11
        End If

        With _POReqHeader
            ' The source number must be read before PrNo is reset on the next line; swapping these
            ' two lines would store "000000" as the source.
            .CreatedFromReqNo = _POReqHeader.PrNo   '*2.4.0.8     4/13/2005     2.4.0.8 
            .PrNo = "000000" 
            .PoNo = "000000"    '*2.4.0.8     4/13/2005     2.4.0.8
            .AuditId = ""       '*2.4.0.6     10/15/2004

            .AuditTime = 0      '*2.4.0.6     10/15/2004
            .DateAdded = ZERO_DATE     '*2.4.1.17

            .DateChged = ZERO_DATE     '*2.4.1.17
            .DatePrinted = ZERO_DATE     '*2.4.1.17

            .OrigPrintDate = ZERO_DATE        '4/6/11
            .RemoteReqStatus = ""     '*2.4.0.8     4/13/2005     2.4.0.8
            ' The copy starts as financially approved, with both hold flags cleared.
            .FinApprovedFlag = "Y"    '*2.4.0.8     4/13/2005     2.4.0.8 
            .HoldBudFlag = ""         '*2.4.0.16    4/29/2005     2.4.0.16

            .HoldBoardFlag = ""       '*2.4.0.16    4/29/2005     2.4.0.16
            ' ReleasedFlag defaults to "N". Only non-remote users with a non-blank
            ' PresetApprovalFlag get that trimmed value instead.
            .ReleasedFlag = "N"       '*2.4.1.17    2/23/2006
            If Not _USERSEC_GUIPURCH.RemoteEntryUser Then  '*2.4.1.17    2/23/2006
                If _USERSEC_PXENCM.PresetApprovalFlag.Trim <> "" Then   '*2.4.1.17    2/23/2006
                    Try
                        .ReleasedFlag = _USERSEC_PXENCM.PresetApprovalFlag.Trim   '*2.4.1.17    2/23/2006
                    Catch ex As Exception

                    End Try
                End If
            End If          '8/18/11

            .RemoteAdminAppFlag = ""  '*2.4.2.16     12/19/2006
            .CoNo = "00"              '*2.4.2.17     12/19/2006
            .PrintCount = "00"        '*2.4.2.17     12/19/2006
            .VeCoNo = "000"           '*2.4.2.17     12/19/2006

            ' Remote entry users get status "R" and carry the chosen vendor in the remote vendor
            ' fields. Other users get a blank status and zeroed remote vendor fields, because
            ' their vendor is written to the PO header further down.
            If _USERSEC_GUIPURCH.RemoteEntryUser Then


                .RemoteDate = GetDefaultDate()
                .Status = "R"     '*2.4.0.8     4/13/2005     2.4.0.8
                .RemoteVeNo = strVendor  '2.4.2.11
                .RemoteVeAddrNo = strVendorAddr  '2.4.2.11


            Else
                .RemoteDate = GetDefaultDate()
                .Status = ""                  '*2.4.0.8     4/13/2005     2.4.0.8
                .RemoteVeNo = "000000"        '2.4.2.20    
                .RemoteVeAddrNo = "00"        '2.4.2.20    

            End If

            ' Only the header's own year fields change here. The GL record, the messages, the
            ' encumbrance lines and the item, description and account arrays are re-stamped
            ' further down.
            If CopyFromDiffFY Then
                .PrRefYear = TELTANORClass.UserYear   '*2.4.2.17     12/26/2006
                .PoRefYear = TELTANORClass.UserYear   '*2.4.2.17     12/26/2006
                .YrNo = TELTANORClass.UserYear        '*2.4.2.17     12/26/2006
            End If
            .WarehouseNo = "00"           '*2.4.1.17    2/23/2006
            .SoNo = "000000"              '*2.4.1.17    2/23/2006

            ' The preset buyer replaces the copied buyer only when PresetBuyerOnCopy is set;
            ' otherwise the original buyer stays.
            If _USERSEC_PXENCD.PresetBuyerOnCopy = True Then
                .BuyerCode = _USERSEC_PXENCM.PresetBuyerCode
            End If
            ' For remote users, the site is forced only when the site table is filled and holds a
            ' single site; otherwise the copied site is kept.
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                If _USERSEC_PXSITE.SiteTableFilled Then
                    If _USERSEC_PXSITE.OnlyOneSite Then
                        .Site = _USERSEC_PXSITE.FirstSite
                    End If
                End If
            End If

        End With
        If Not IsNothing(_GLPLRecord) Then
            With _GLPLRecord
                ' PrNo was reset to "000000" above, so the GL record's number becomes "000000"
                ' too.
                .GlplNo = _POReqHeader.PrNo
                .GlplGroup = ""
                If CopyFromDiffFY Then
                    .GlplRefYear = TELTANORClass.UserYear   '*2.4.2.17     12/26/2006
                End If
            End With
        End If

        If Not IsNothing(_ReqMessRecord) Then
            If CopyFromDiffFY Then
                For i As Integer = 0 To UBound(_ReqMessRecord)
                    _ReqMessRecord(i).RefYear = TELTANORClass.UserYear   '*2.4.2.17     12/26/2006
                Next
            End If
        End If

        ' Remote copies keep only encumbrance lines. They discard the PO header and detail at the
        ' end of this branch, so the later vendor assignment to _POHeaderRec is skipped here.
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            If Not IsNothing(_RQERecord) Then

                Dim Ncard As Integer = -1
                Dim NewCard As D_REQ_ENC() = Nothing
                For i As Integer = 0 To UBound(_RQERecord)

                    ' Lines flagged "D" are dropped while the rest are compacted into a new array;
                    ' if every line is "D", _RQERecord ends as Nothing.
                    If _RQERecord(i).RqeRqFlag.Trim <> "D" Then
                        Ncard = Ncard + 1
                        ReDim Preserve NewCard(Ncard)
                        If CopyFromDiffFY Then
                            _RQERecord(i).RqeYear = TELTANORClass.UserYear   '*2.4.2.17     12/26/2006
                            _RQERecord(i).RqeYrNo = TELTANORClass.UserYear   '*2.4.2.17     12/26/2006
                        End If
                        NewCard(Ncard) = _RQERecord(i)
                    End If
                Next
                _RQERecord = NewCard
            Else
                ' With no encumbrance lines, one is built per PO detail line. For example, two
                ' detail lines give RqeSeqNo 1 and 2, each with the detail's account class and
                ' amount, flagged "A", and numbered with the reset PrNo.
                If Not IsNothing(_PODRecord) Then
                    _RQERecord = Nothing
                    For i As Integer = 0 To UBound(_PODRecord)
                        Dim NewCard As New D_REQ_ENC("Initialize")
                        With NewCard
                            .RqeDist = _POReqHeader.RefDist   '*2.4.0.8     4/13/2005     2.4.0.8
                            .RqeYear = _POReqHeader.PrRefYear  '*2.4.2.17     12/26/2006
                            .RqeNo = _POReqHeader.PrNo        '*2.4.0.8     4/13/2005     2.4.0.8
                            .RqeDiNo = _POReqHeader.RefDist   '*2.4.0.8     4/13/2005     2.4.0.8
                            .RqeYrNo = _POReqHeader.PrRefYear  '*2.4.2.17     12/26/2006
                            .RqeDate = ZERO_DATE       '*2.4.1.17
                            .RqeAcctclass = _PODRecord(i).PodxAtAcctclass
                            .RqeDesc = ""    '*2.4.0.8     4/13/2005     2.4.0.8
                            .RqeAmount = _PODRecord(i).PodxAtAmt
                            .RqeRqFlag = "A"
                            .RqeSeqNo = i + 1
                        End With
                        ReDim Preserve _RQERecord(i)
                        _RQERecord(i) = NewCard
                    Next
                End If
            End If
            _POHeaderRec = Nothing
            _PODRecord = Nothing


        Else

            ' Non-remote copies reuse an existing PO header, resetting its dates, audit fields and
            ' approval flag, or else build a new header along with detail lines from the
            ' encumbrance lines.
            If Not IsNothing(_POHeaderRec.PohxNo) Then
                With _POHeaderRec

                    If CopyFromDiffFY Then
                        .PohxYear = TELTANORClass.UserYear     '*2.4.2.17     12/26/2006
                    End If
                    ' The approval flag comes from the first branch that applies, in order.
                    ' ForcePOApprovalToNo is applied afterwards and forces "N" whatever was
                    ' chosen.
                    If _USERSEC_GUIPURCH.RemoteEntryUser Then
                        .PohxApprovedFlag = ""        '*2.4.0.8     4/13/2005     2.4.0.8
                    ElseIf _USERSEC_PXENCM.PresetApprovalFlag.Trim <> "" Then  '*2.4.1.17    2/23/2006
                        .PohxApprovedFlag = _USERSEC_PXENCM.PresetApprovalFlag  '*2.4.1.17    2/23/2006
                    ElseIf _USERSEC_GUIPURCH.ForcePOApproval Then     '*2.4.0.8     4/13/2005     2.4.0.8
                        .PohxApprovedFlag = "Y"       '*2.4.0.8     4/13/2005     2.4.0.8
                    Else                              '*2.4.0.8     4/13/2005     2.4.0.8
                        .PohxApprovedFlag = "N"       '*2.4.0.8     4/13/2005     2.4.0.8
                    End If
                    If _USERSEC_GUIPURCH.ForcePOApprovalToNo Then '*2.4.2.17     12/26/2006
                        .PohxApprovedFlag = "N"       '*2.4.0.8     4/13/2005     2.4.0.8
                    End If
                    .PohxDatePaid = ZERO_DATE      '*2.4.1.17    2/23/2006
                    .PohxAuditDate = ZERO_DATE     '*2.4.1.17    2/23/2006
                    .PohxAuditId = ""              '*2.4.1.17    2/23/2006
                    .PohxAuditTime = 0
                    ' GetDefaultDate can move the PO date to the start of the district's year when
                    ' today falls before it.
                    .PohxDate = GetDefaultDate()   '*2.4.2.17     12/26/2006
                End With
            Else
                ' The new header takes its district, year and PO number from the requisition
                ' header, whose PoNo is "000000" at this point.
                Dim NewPH As New PO_HEADER("Initialize")
                With NewPH
                    .PohxDist = _POReqHeader.RefDist      '*2.4.0.8     4/13/2005     2.4.0.8
                    .PohxYear = _POReqHeader.PrRefYear    '*2.4.2.17     12/26/2006
                    .PohxNo = _POReqHeader.PoNo           '*2.4.0.8     4/13/2005     2.4.0.8
                    .PohxDateEnt = Now
                    .PohxDatePaid = ZERO_DATE      '*2.4.1.17    2/23/2006
                    .PohxDate = GetDefaultDate()   '*2.4.2.17     12/26/2006
                    ' The blank vendor set here is replaced after this block by the vendor chosen
                    ' at the top of the method.
                    .PohxVeNo = ""                 '*2.4.0.8     4/13/2005     2.4.0.8  '2.4.2.20    
                    If _USERSEC_GUIPURCH.RemoteEntryUser Then
                        .PohxApprovedFlag = ""     '*2.4.0.8     4/13/2005     2.4.0.8
                    ElseIf _USERSEC_PXENCM.PresetApprovalFlag.Trim <> "" Then
                        .PohxApprovedFlag = _USERSEC_PXENCM.PresetApprovalFlag  '*2.4.1.17    2/23/2006
                    ElseIf _USERSEC_GUIPURCH.ForcePOApproval Then '*2.4.0.8     4/13/2005     2.4.0.8
                        .PohxApprovedFlag = "Y"        '*2.4.0.8     4/13/2005     2.4.0.8
                    Else 
                        .PohxApprovedFlag = "N"        '*2.4.0.8     4/13/2005     2.4.0.8
                    End If
                    If _USERSEC_GUIPURCH.ForcePOApprovalToNo Then '*2.4.2.17     12/26/2006
                        .PohxApprovedFlag = "N"        '*2.4.0.8     4/13/2005     2.4.0.8
                    End If
                    .PohxEcommerceFlag = ""         '0.0.0.756     2/8/2016
                    .PohxDesc = ""
                    .PohxReqNo = "000000"          '*2.4.0.8     4/13/2005     2.4.0.8
                    .PohxVeAddrNo = ""              '*2.4.1.17    2/23/2006  '2.4.2.20    
                    .PohxType = ""                 '*2.4.2.17     12/26/2006
                End With
                _POHeaderRec = NewPH
                ' Each encumbrance line becomes one detail line, keeping its index order, account
                ' class and amount.
                If Not IsNothing(_RQERecord) Then
                    _PODRecord = Nothing
                    For i As Integer = 0 To UBound(_RQERecord)
                        Dim NewACC As New PO_DETAIL("Initialize")
                        With NewACC
                            ' Numbered from one like the account lines of the items (AcctLine
                            ' "0001", "0002", ...), which ComputeAccountTotals matches them by.
                            .PodxAtLine = (i + 1).ToString.PadLeft(4, "0"c)
                            .PodxAtAcctclass = _RQERecord(i).RqeAcctclass
                            .PodxAtAmt = _RQERecord(i).RqeAmount
                            .PodxAtStat = ""                          '*2.4.1.17    2/23/2006
                            .PodxAtOvTrans = ""                       '*2.4.1.17    2/23/2006
                        End With
                        ReDim Preserve _PODRecord(i)
                        _PODRecord(i) = NewACC
                    Next
                End If


            End If


            '2.4.2.11 6/10/2008
            _POHeaderRec.PohxVeNo = strVendor        '2.4.2.11
            ' This assignment runs for both the reused and the newly built header, so the vendor
            ' picked at the top always ends up on the PO header for non-remote copies.
            _POHeaderRec.PohxVeAddrNo = strVendorAddr     '2.4.2.11

            ' Non-remote copies carry their accounts as PO detail, so the encumbrance lines are
            ' dropped.
            _RQERecord = Nothing  '*2.4.0.8     4/13/2005     2.4.0.8
        End If '7/28/2008
        '2.4.0.8 8/28/2002 - Removed delete flag records (and their attachments)
        Try
            ' The walk runs from the top index down, because each DeleteItemForCopy call replaces
            ' _DLXRecord with a shorter array. Any exception here, including an index beyond the
            ' shrunken array, is swallowed, and the copy goes on.
            If Not IsNothing(_DLXRecord) Then
                For i As Integer = UBound(_DLXRecord) To 0 Step -1
                    If _DLXRecord(i).Status = "D" Then
                        DeleteItemForCopy(i)
                    End If
                Next
            End If
        Catch ex As System.Exception

        End Try

        ' PrRefYear was already set to UserYear above, so all item, description and account rows
        ' end up on the same year as the header.
        If CopyFromDiffFY Then
            If Not IsNothing(_XDXRecord) Then
                For i As Integer = 0 To UBound(_XDXRecord)
                    _XDXRecord(i).RefYear = _POReqHeader.PrRefYear   '*2.4.2.17     12/26/2006                                
                Next
            End If

            If Not IsNothing(_XDXPRecord) Then
                For i As Integer = 0 To UBound(_XDXPRecord)
                    _XDXPRecord(i).RefYear = _POReqHeader.PrRefYear   '*2.4.2.17     12/26/2006                                
                Next
            End If

            If Not IsNothing(_DLXRecord) Then
                For i As Integer = 0 To UBound(_DLXRecord)
                    _DLXRecord(i).RefYear = _POReqHeader.PrRefYear   '*2.4.2.17     12/26/2006                                
                Next
            End If

            If Not IsNothing(_IDXRecord) Then
                For i As Integer = 0 To UBound(_IDXRecord)
                    _IDXRecord(i).RefYear = _POReqHeader.PrRefYear   '*2.4.2.17     12/26/2006                                
                Next
            End If

        End If


        '*2.4.0.8     4/13/2005     2.4.0.8
        BuildAccountClassInfo()

        ' Errors in the steps above are either swallowed or thrown; none is reported through this
        ' return value.
        Return ""

    End Function


    ''' <summary>
    ''' Removes one element by copying the rest into an array one shorter. For a 5-element array and
    ''' index 2, elements 0–1 are copied, then 3–4 are copied into slots 2–3. Any exception,
    ''' including the range check's own, is caught here, so arr is then left unchanged.
    ''' </summary>
    Private Sub RemoveAt(Of T)(ByRef arr As T(), ByVal index As Integer)
        Try
            Dim uBound As Integer = arr.GetUpperBound(0)
            Dim lBound As Integer = arr.GetLowerBound(0)
            ' uBound - lBound is one less than the length, so it is already the new element count.
            Dim arrLen As Integer = uBound - lBound

            If index < lBound OrElse index > uBound Then
                Throw New ArgumentOutOfRangeException( _
                    String.Format("Index must be from {0} to {1}.", lBound, uBound))
            End If

            ' create an array 1 element less than the input array
            Dim outArr(arrLen - 1) As T
            ' copy the first part of the input array
            Array.Copy(arr, 0, outArr, 0, index)
            ' then copy the second part of the input array
            Array.Copy(arr, index + 1, outArr, index, uBound - index)

            arr = outArr
        Catch ex As System.Exception

        End Try
    End Sub 'RemoveAt

    ''' <summary>
    ''' Months after June count toward the next two-digit year, which is compared with the
    ''' district's YrNo. For example, in August of year "23" the value is 24. If YrNo is "25", then
    ''' 24 &lt; 25 and the beginning date of year "25" is returned. Otherwise the current date and
    ''' time is returned.
    ''' </summary>
    Private Function GetDefaultDate() As Date
        Dim intMonth As Integer
        intMonth = CType(Now.ToString("MM"), System.Int32)
        Dim intYear As Integer
        Dim intCurrentFiscalYear As Integer
        intYear = CType(Now.ToString("yy"), System.Int32)
        If intMonth > 6 Then
            intYear = intYear + 1
        End If
        intCurrentFiscalYear = CInt(CurrentDistRecord.YrNo)
        If intYear < intCurrentFiscalYear Then
            GetDefaultDate = FiscalYearBegDate(intCurrentFiscalYear.ToString)
        Else
            GetDefaultDate = Now
        End If
    End Function

    ''' <summary>
    ''' Deletes the item at intItemPointer together with every item, description and account row
    ''' that shares its LineNo. It then renumbers the remaining items from "0001" and recomputes the
    ''' totals and class info. It returns "".
    ''' </summary>
    Protected Friend Function DeleteItemForCopy(ByVal intItemPointer As Integer) As String

        Dim strLineNo As String
        ' The line number is captured first, because _DLXRecord is replaced by the filtered array
        ' on the next step.
        strLineNo = _DLXRecord(intItemPointer).LineNo

        'Kept Line numbers to be sequential

        Dim NewIT As PO_REQ_ITEM() = Nothing

        Dim Ncard As Integer = -1
        ' The filter matches by LineNo, not by index, so duplicate line numbers are all removed
        ' together.
        For i As Integer = 0 To UBound(_DLXRecord)
            If _DLXRecord(i).LineNo <> strLineNo Then
                Ncard = Ncard + 1
                ReDim Preserve NewIT(Ncard)
                NewIT(Ncard) = _DLXRecord(i)
            End If
        Next
        _DLXRecord = NewIT

        ' Descriptions and accounts use their own Try blocks. A failure while filtering leaves the
        ' partial result built so far as the new array.
        Dim NewID As PO_REQ_DESC() = Nothing
        Ncard = -1
        Try
            If Not IsNothing(_IDXRecord) Then
                For i As Integer = 0 To UBound(_IDXRecord)
                    If _IDXRecord(i).LineNo <> strLineNo Then
                        Ncard = Ncard + 1
                        ReDim Preserve NewID(Ncard)
                        NewID(Ncard) = _IDXRecord(i)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
        _IDXRecord = NewID

        Dim NewAc As PO_REQ_ACCT() = Nothing
        Ncard = -1
        Try
            If Not IsNothing(_XDXRecord) Then
                For i As Integer = 0 To UBound(_XDXRecord)
                    If _XDXRecord(i).LineNo <> strLineNo Then
                        Ncard = Ncard + 1
                        ReDim Preserve NewAc(Ncard)
                        NewAc(Ncard) = _XDXRecord(i)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
        _XDXRecord = NewAc

        '3/30/11 - renumber remaining items
        Dim itemComparer As New POReqItemComparer
        ' Renumbering follows the order POReqItemComparer puts the items in, not their original
        ' array positions.
        Array.Sort(_DLXRecord, itemComparer)

        Dim ItemNoInt As Integer = 0
        Dim ItemNoOld As String = ""
        Dim ItemNoNew As String = ""

        ' Each item gets a sequential number as both LineNo and ItemNo, and its descriptions and
        ' accounts are moved to it. For example, deleting "0002" from 0001/0002/0003 leaves
        ' 0001/0003, which become 0001/0002, with 0003's rows relabelled 0002.
        For i As Integer = 0 To UBound(_DLXRecord)
            ItemNoInt = ItemNoInt + 1
            ItemNoOld = _DLXRecord(i).LineNo
            ItemNoNew = ItemNoInt.ToString.PadLeft(4, "0"c)
            _DLXRecord(i).LineNo = ItemNoNew
            _DLXRecord(i).ItemNo = ItemNoNew

            Try
                If Not IsNothing(_IDXRecord) Then
                    For j As Integer = 0 To UBound(_IDXRecord)
                        If _IDXRecord(j).LineNo = ItemNoOld Then
                            _IDXRecord(j).LineNo = ItemNoNew
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

            Try
                If Not IsNothing(_XDXRecord) Then
                    For j As Integer = 0 To UBound(_XDXRecord)
                        If _XDXRecord(j).LineNo = ItemNoOld Then
                            _XDXRecord(j).LineNo = ItemNoNew
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try
        Next

        ' Totals and class info are rebuilt only after renumbering, so they are computed from the
        ' final line numbers.
        Call ComputeAccountTotals()

        Call BuildAccountClassInfo()

        Return ""
    End Function


End Class
