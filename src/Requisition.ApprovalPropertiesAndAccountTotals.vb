' Holds a requisition's budget and purchasing approval values and rebuilds its per-account record
' arrays from a table of accounts, then fills their amounts from the _XDXRecord lines.
' BuildUpdateAccounts is the main path: it replaces whichever of _RQERecord, _PODRecord and
' _XDXPRecord already exist with one zero-amount entry per table row. It then calls
' BuildAccountLineXDXRecord for each _DLXRecord index and finishes with ComputeAccountTotals.
' SetBudgetCheckingFlag works on its own, setting the shared _PostMode from the current district's
' flag and the user's security post flags.
#Region " Imports "

Imports TELTANORSystem.Framework
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases.GLDSYS
Imports System.Data.OleDb

#End Region

Partial Public Class Requisition
    Implements ICloneable

    Public Property BudgetActionDate() As Date
        Get
            Return _BudgetActionDate
        End Get
        Set(ByVal Value As Date)
            Try
                _BudgetActionDate = Value
            Catch ex As Exception
                _BudgetActionDate = TELTANORDateTimePicker2.ZERO_DATE
            End Try
        End Set
    End Property

    Public Property BudgetActionReason() As String
        Get
            Return _BudgetActionReason
        End Get
        Set(ByVal Value As String)
            _BudgetActionReason = Value
        End Set
    End Property

    Public Property BudgetApprovalUser() As String
        Get
            Return _BudgetApprovalUser
        End Get
        Set(ByVal Value As String)
            _BudgetApprovalUser = Value
        End Set
    End Property

    Public Property BudgetHasMessage() As Boolean
        Get
            Return _BudgetHasMessage
        End Get
        Set(ByVal Value As Boolean)
            _BudgetHasMessage = Value
        End Set
    End Property

    Public Property BudgetMessage() As String
        Get
            Return _BudgetMessage
        End Get
        Set(ByVal Value As String)
            _BudgetMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Blank or all-space input is stored as "Y", so this setter never leaves the flag empty; any
    ''' other text, such as " N ", is kept exactly as given, spaces included.
    ''' </summary>
    Public Property PurchasingActionFlag() As String
        Get
            Return _PurchasingActionFlag
        End Get
        Set(ByVal Value As String)
            If Value.Trim = "" Then
                _PurchasingActionFlag = "Y"
            Else
                _PurchasingActionFlag = Value
            End If
        End Set
    End Property

    Public Property PurchasingDate() As Date
        Get
            Return _PurchasingDate
        End Get
        Set(ByVal Value As Date)
            Try
                _PurchasingDate = Value
            Catch ex As Exception
                _PurchasingDate = TELTANORDateTimePicker2.ZERO_DATE
            End Try
        End Set
    End Property

    Public Property PurchasingReason() As String
        Get
            Return _PurchasingReason
        End Get
        Set(ByVal Value As String)
            _PurchasingReason = Value
        End Set
    End Property

    Public Property PurchasingUser() As String
        Get
            Return _PurchasingUser
        End Get
        Set(ByVal Value As String)
            _PurchasingUser = Value
        End Set
    End Property

    Public Property PurchasingHasMessage() As Boolean
        Get
            Return _PurchasingHasMessage
        End Get
        Set(ByVal Value As Boolean)
            _PurchasingHasMessage = Value
        End Set
    End Property

    Public Property PurchasingMessage() As String
        Get
            Return _PurchasingMessage
        End Get
        Set(ByVal Value As String)
            _PurchasingMessage = Value
        End Set
    End Property



    ''' <summary>
    ''' Chooses soft, hard or no budget checking for the given year, looking at three sources in
    ''' turn: the year-specific POXBAL flag, then the PXENCM flag, then the district's own flag.
    ''' </summary>
    Private Shared Sub SetBudgetCheckingFlag(ByVal year As String)
        ' Reset first, so a district whose ActbalFlag does not start with "P" always ends with no
        ' budget checking.
        _PostMode = BudgetCheckMode.None
        If Mid(CurrentDistRecord.ActbalFlag, 1, 1) = "P" Then
            Dim strPostFlag As String
            strPostFlag = ""

            strPostFlag = ""
            ' The three user-type tests are not exclusive; when several are true, the later
            ' assignment wins, so remote entry overrides logon site, which overrides global site.
            If _USERSEC_GUIPURCH.GlobalSiteUser Then
                strPostFlag = UserSecurityManager.USERSEC_POXBAL.GlobalUserPostFlag(year)
            End If
            If _USERSEC_GUIPURCH.LogonSiteUser Then
                strPostFlag = UserSecurityManager.USERSEC_POXBAL.LogonUserPostFlag(year)
            End If
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                strPostFlag = UserSecurityManager.USERSEC_POXBAL.RemoteUserPostFlag(year)
            End If
            ' The PXENCM flags are consulted only when the year-specific flag came back blank, and
            ' they follow the same user-type precedence.
            If strPostFlag.Trim = "" Then
                'Get the USERSEC_PXENCM Post_flag
                If _USERSEC_GUIPURCH.GlobalSiteUser Then
                    strPostFlag = _USERSEC_PXENCM.GlobalUserPostFlag
                End If
                If _USERSEC_GUIPURCH.LogonSiteUser Then
                    strPostFlag = _USERSEC_PXENCM.LogonUserPostFlag
                End If
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    strPostFlag = _USERSEC_PXENCM.RemoteUserPostFlag
                End If
            End If
            ' The second character of the district flag is the last fallback; for example,
            ' ActbalFlag "PS" with both security flags blank gives PostSoft.
            If strPostFlag.Trim = "" Then
                'Get the Department Post_flag
                strPostFlag = Mid(CurrentDistRecord.ActbalFlag, 2, 1)
            End If
            ' Only "S" and "H", after trimming, turn checking on; any other value, including an
            ' unknown letter, leaves None.
            If strPostFlag.Trim = "S" Then
                _PostMode = BudgetCheckMode.PostSoft
            ElseIf strPostFlag.Trim = "H" Then
                _PostMode = BudgetCheckMode.PostHard
            Else
                _PostMode = BudgetCheckMode.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the account arrays so they hold one entry per row of holdTable, in view order. It
    ''' then refreshes the line records and recomputes the totals. The returned string is always
    ''' empty, so callers read the results from the updated fields.
    ''' </summary>
    Private Function BuildUpdateAccounts(ByVal holdTable As DataTable) As String

        Dim Account As TELTANORAccountClassEditingControl
        Dim LINE_COUNT As Integer

        ' The editing control is used only to turn each row's Account text into its ClipText form,
        ' with the lookup configured by SetUpAccountLookup.
        Account = New TELTANORAccountClassEditingControl
        Call SetUpAccountLookup(Account, False)

        ' Only arrays that already exist are rebuilt, and each must have an element 0, because its
        ' header fields are copied from there. A table with no rows leaves the temp array as
        ' Nothing, so the record array becomes Nothing.
        If Not IsNothing(_RQERecord) Then
            Dim RqeRecordTemp() As D_REQ_ENC = Nothing
            Dim t As Integer
            Dim DV As DataView
            t = 0
            ' The default DataView shows current rows only, so rows deleted from holdTable are
            ' skipped and numbering follows the visible rows.
            DV = New DataView(holdTable)
            For Each rowView As DataRowView In DV
                ReDim Preserve RqeRecordTemp(t)
                RqeRecordTemp(t) = New D_REQ_ENC("Initialize")
                RqeRecordTemp(t).RqeDist = _RQERecord(0).RqeDist
                RqeRecordTemp(t).RqeYear = _RQERecord(0).RqeYear
                RqeRecordTemp(t).RqeNo = _RQERecord(0).RqeNo
                RqeRecordTemp(t).RqeDiNo = _RQERecord(0).RqeDiNo
                RqeRecordTemp(t).RqeYrNo = _RQERecord(0).RqeYrNo
                RqeRecordTemp(t).RqeDate = _RQERecord(0).RqeDate
                RqeRecordTemp(t).RqeDesc = _RQERecord(0).RqeDesc
                RqeRecordTemp(t).RqeRqFlag = _RQERecord(0).RqeRqFlag
                RqeRecordTemp(t).RqeAuditDate = _RQERecord(0).RqeAuditDate
                RqeRecordTemp(t).RqeAuditId = _RQERecord(0).RqeAuditId
                RqeRecordTemp(t).RqeAuditTime = _RQERecord(0).RqeAuditTime
                RqeRecordTemp(t).RqeRfu = _RQERecord(0).RqeRfu
                ' Sequence numbers are 1-based by row position; ComputeAccountTotals relies on
                ' this, giving record index i the lines whose AcctLine equals i + 1.
                RqeRecordTemp(t).RqeSeqNo = t + 1
                RqeRecordTemp(t).RqeAmount = 0
                Account.Text = rowView("Account").ToString
                RqeRecordTemp(t).RqeAcctclass = Account.ClipText
                t = t + 1
            Next
            _RQERecord = RqeRecordTemp
        End If
        If Not IsNothing(_PODRecord) Then
            Dim PdtRecordtemp() As PO_DETAIL = Nothing
            Dim t As Integer
            Dim DV As DataView
            t = 0
            DV = New DataView(holdTable)
            For Each rowView As DataRowView In DV
                ReDim Preserve PdtRecordtemp(t)
                PdtRecordtemp(t) = New PO_DETAIL("Initialize")
                ' Padded to four digits (the third row gives "0003") because ComputeAccountTotals
                ' matches PodxAtLine to AcctLine by exact string equality.
                PdtRecordtemp(t).PodxAtLine = (t + 1).ToString.PadLeft(4, "0"c)
                PdtRecordtemp(t).PodxAtAmt = 0
                Account.Text = rowView("Account").ToString
                PdtRecordtemp(t).PodxAtAcctclass = Account.ClipText
                t = t + 1
            Next
            _PODRecord = PdtRecordtemp
        End If

        If Not IsNothing(_XDXPRecord) Then
            Dim t As Integer
            Dim XdxRecordTemp() As PO_REQ_ACCT = Nothing
            Dim DV As DataView
            t = 0
            DV = New DataView(holdTable)
            For Each rowView As DataRowView In DV
                ReDim Preserve XdxRecordTemp(t)
                XdxRecordTemp(t) = New PO_REQ_ACCT("Initialize")
                XdxRecordTemp(t).RefDist = _XDXPRecord(0).RefDist
                XdxRecordTemp(t).RefYear = _XDXPRecord(0).RefYear
                XdxRecordTemp(t).PrNo = _XDXPRecord(0).PrNo
                XdxRecordTemp(t).LineNo = "0000"  'For project purchase order header account
                XdxRecordTemp(t).AcctLine = (t + 1).ToString.PadLeft(4, "0"c)
                ' Only the split percent is carried over from the table; Amount and Tax start at
                ' zero.
                XdxRecordTemp(t).Percent = rowView("Percent").ToString
                XdxRecordTemp(t).Amount = 0
                XdxRecordTemp(t).Tax = 0
                t = t + 1
            Next
            _XDXPRecord = XdxRecordTemp
        End If

        Call BuildAccountClassInfo()

        ' _DLXRecord must be set here, since UBound raises an exception on Nothing. The line
        ' records are rebuilt before the totals are computed, because ComputeAccountTotals reads
        ' _XDXRecord.
        For LINE_COUNT = 0 To UBound(_DLXRecord)
            Call BuildAccountLineXDXRecord(LINE_COUNT)
        Next

        Call ComputeAccountTotals()
        Call BuildAccountClassInfo()
        Return ""
    End Function

    ''' <summary>
    ''' Sets each _RQERecord and _PODRecord amount to the sum, over the matching _XDXRecord lines,
    ''' of the amount rounded to cents plus the tax. Example: lines of 10.005 with no tax and 5.00
    ''' with 0.40 tax give 10.01 + 5.00 + 0.40 = 15.41. When _XDXRecord is Nothing, every amount
    ''' becomes 0.
    ''' </summary>
    Private Function ComputeAccountTotals() As String
        'update the RqeRecord Amounts....from DOCLine info.
        If Not IsNothing(_RQERecord) Then
            Dim RecordCount As Integer

            For RecordCount = 0 To UBound(_RQERecord)
                Dim YET_DOC_LINE_COUNT As Integer
                Dim TOTAL_AMOUNT As Decimal

                YET_DOC_LINE_COUNT = 0
                TOTAL_AMOUNT = 0
                If Not IsNothing(_XDXRecord) Then
                    For YET_DOC_LINE_COUNT = 0 To UBound(_XDXRecord)
                        ' AcctLine is converted with CInt, so "0002" matches the record at index
                        ' 1; an AcctLine that is not numeric raises a conversion error.
                        If RecordCount + 1 = CInt(_XDXRecord(YET_DOC_LINE_COUNT).AcctLine) Then
                            'no need to check tax flag here.
                            'do not need to check if it was a deleted account line
                            TOTAL_AMOUNT = TOTAL_AMOUNT + CDec(Math.Round(_XDXRecord(YET_DOC_LINE_COUNT).Amount, 2, MidpointRounding.AwayFromZero))
                            TOTAL_AMOUNT = TOTAL_AMOUNT + CDec(_XDXRecord(YET_DOC_LINE_COUNT).Tax)
                        End If
                    Next
                End If
                ' The sum is rounded once more because the unrounded tax values can carry more
                ' than two decimals.
                _RQERecord(RecordCount).RqeAmount = Math.Round(TOTAL_AMOUNT, 2, MidpointRounding.AwayFromZero)
            Next
        End If

        If Not IsNothing(_PODRecord) Then
            Dim RecordCount As Integer

            For RecordCount = 0 To UBound(_PODRecord)
                Dim YET_DOC_LINE_COUNT As Integer
                Dim TOTAL_AMOUNT As Decimal

                YET_DOC_LINE_COUNT = 0
                TOTAL_AMOUNT = 0
                If Not IsNothing(_XDXRecord) Then
                    For YET_DOC_LINE_COUNT = 0 To UBound(_XDXRecord)
                        ' This is a plain string comparison, so "0001" matches only "0001" and not
                        ' "1".
                        If _PODRecord(RecordCount).PodxAtLine = _XDXRecord(YET_DOC_LINE_COUNT).AcctLine Then
                            Dim DeleteCount As Integer

                            'no need to check tax flag here.
                            Dim deletedAcctFlag As Boolean
                            deletedAcctFlag = False
                            Try
                                'check if the account is deleted. 
                                If Not IsNothing(_DLXRecord) Then
                                    ' The first _DLXRecord with the same LineNo decides the
                                    ' outcome: status "D" excludes the line's amount, any other
                                    ' status keeps it, and later records with that LineNo are not
                                    ' looked at.
                                    Dim index As Integer = UBound(_DLXRecord)
                                    For DeleteCount = 0 To index
                                        If _XDXRecord(YET_DOC_LINE_COUNT).LineNo = _DLXRecord(DeleteCount).LineNo Then
                                            If _DLXRecord(DeleteCount).Status = "D" Then
                                                deletedAcctFlag = True
                                                Exit For
                                            Else
                                                Exit For
                                            End If

                                        End If
                                    Next
                                End If
                            Catch ex As Exception

                            End Try
                            If deletedAcctFlag <> True Then 'the account is not deleted
                                TOTAL_AMOUNT = TOTAL_AMOUNT + CDec(Math.Round(_XDXRecord(YET_DOC_LINE_COUNT).Amount, 2, MidpointRounding.AwayFromZero))
                                TOTAL_AMOUNT = TOTAL_AMOUNT + CDec(_XDXRecord(YET_DOC_LINE_COUNT).Tax)
                            End If

                        End If
                    Next
                End If
                ' The purchase-order detail amount gets the same cent rounding as the requisition
                ' records, but deleted lines are left out.
                _PODRecord(RecordCount).PodxAtAmt = Math.Round(TOTAL_AMOUNT, 2, MidpointRounding.AwayFromZero)
            Next
        End If

        Return ""
    End Function
End Class
