' Handles the account distribution side of a requisition: it turns each line item's accounts into
' account-line records, builds display tables from them, and sends two kinds of request to the
' server. BuildAccountClassInfo fills the shared _holdAccounts list from the encumbrance, PO
' detail and account-percent records. BuildAccountLineXDXRecord and BuildAcctDataTable then read
' that list, and the first also rewrites _XDXRecord and refills _dtXDXRecord.
' CheckToSeeIfReqUpdatable and SendRecordToAdd share one pattern: wait for _IsProcessing to clear,
' claim it, hook the socket callback, send a fixed-width record, and spin on DoEvents until the
' flag clears again.
Imports System.Data.SqlClient
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.APPSYS
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Enumerations
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class Requisition
    Implements ICloneable


#Region "DLX Line"
    ''' <summary>
    ''' Rebuilds the account lines for the item at intItem according to its split code (CP, SP or
    ''' SD), merges them with the untouched lines of every other item into _XDXRecord, and reloads
    ''' _dtXDXRecord for display. Its results live only in those fields.
    ''' </summary>
    Private Function BuildAccountLineXDXRecord(intItem As Integer) As String
        ' Remote-entry users who may enter without accounts, viewing in display-only mode, get
        ' nothing rebuilt when there are no encumbrance records or the first one has a blank
        ' account class.
        If modGlobal._USERSEC_GUIPURCH.RemoteEntryUser AndAlso _
            _USERSEC_PXENCD.AllowEntryWOAccounts AndAlso Mode = DATA_FORM_MODE.FOR_DISPLAY_ONLY Then
            'Look for Accounts to go with the item
            If IsNothing(_RQERecord) Then
                Return ""
            Else
                If _RQERecord(0).RqeAcctclass.Trim = "" Then
                    Return ""
                End If
            End If
        End If
        ' The item's DLX line number is the key that ties the new account lines to the item and
        ' picks out which existing records get replaced further down.
        Dim LineNbr As Integer = _DLXRecord(intItem).LineNo
        Dim TempItemsXDXArr() As PO_REQ_ACCT = Nothing
        'Rework Dx for Split Cost
        If ItemSplit(intItem) = "CP" Then
            Dim TotalCostItem As Decimal = ItemTotalCost(intItem)
            Dim TotalTaxItem As Decimal = SingleItemTaxTotal(intItem)
            Dim TotalAmt As Decimal = 0.0
            Dim TotalTax As Decimal = 0.0
            Dim LargestAmt As Decimal = 0.0
            Dim LargestAmtLoc As Integer = 0
            Dim TaxPercentage As Double
            Dim TaxLineAmt As Decimal
            ' One account line is produced for each _holdAccounts entry, so for the three split
            ' branches _holdAccounts and _XDXRecord must each hold at least one entry, because
            ' both are read by UBound and index 0.
            For X1 As Integer = 0 To UBound(_holdAccounts)
                ReDim Preserve TempItemsXDXArr(X1)

                'Put in lineDLX line Number
                TempItemsXDXArr(X1).RefDist = _XDXRecord(0).RefDist
                TempItemsXDXArr(X1).RefYear = _XDXRecord(0).RefYear
                TempItemsXDXArr(X1).PrNo = _XDXRecord(0).PrNo
                TempItemsXDXArr(X1).LineNo = LineNbr.ToString.PadLeft(4, "0")
                TempItemsXDXArr(X1).AcctLine = (X1 + 1).ToString.PadLeft(4, "0")
                TempItemsXDXArr(X1).Percent = _holdAccounts(X1).Percent
                Dim TempValue As Decimal = 0.0
                ' The percent is first rounded as a fraction to four places, then applied to the
                ' item cost and rounded to cents, e.g. 33.33 becomes 0.3333, and 0.3333 times
                ' 100.00 gives 33.33.
                Dim NumericValue As Double = System.Math.Round(CDbl(_holdAccounts(X1).Percent) * 0.01, 4, MidpointRounding.AwayFromZero)
                TempValue = System.Math.Round(NumericValue * CDbl(TotalCostItem), 2, MidpointRounding.AwayFromZero)

                TempItemsXDXArr(X1).Amount = TempValue
                ' TotalAmt collects the rounded shares. With three 33.33% accounts on 100.00 it
                ' reaches 99.99, and after the loop the 0.01 gap goes to the largest line, so the
                ' lines always sum to the item cost.
                TotalAmt += TempValue
                'Find Largest amount
                If TempValue > LargestAmt Then
                    LargestAmt = TempValue
                    LargestAmtLoc = X1
                End If
                'Determine watch Split we are on
                If ItemTax(intItem) = "Y" Then
                    'get Tax Amount
                    TaxPercentage = CDbl(System.Math.Round(Decimal.Multiply(CDec(_holdAccounts(X1).Percent), 0.01D), 4, MidpointRounding.AwayFromZero))
                    TaxLineAmt = CDec(System.Math.Round(CDbl(TotalTaxItem * TaxPercentage), 2, MidpointRounding.AwayFromZero))
                    TempItemsXDXArr(X1).Tax = TaxLineAmt
                    TotalTax += TaxLineAmt
                Else
                    TempItemsXDXArr(X1).Tax = System.Math.Round(Decimal.Zero, 2, MidpointRounding.AwayFromZero)
                End If
            Next
            'verify Amount is correct
            If TotalAmt <> TotalCostItem Then
                'add to largest account in XDX array
                TempItemsXDXArr(LargestAmtLoc).Amount += CDec(TotalCostItem - TotalAmt)
            End If

            ' The tax remainder goes to the same line as the amount remainder, which is chosen by
            ' largest amount, not by largest tax.
            If TotalTax <> TotalTaxItem Then
                'add to largest account in XDX array
                TempItemsXDXArr(LargestAmtLoc).Tax += CDec(TotalTaxItem - TotalTax)
            End If
        End If
        '____________________________________________________________________________
        'Sp type update the Percent
        'Current works not sure if i will make any changes
        If ItemSplit(intItem) = "SP" Then
            ' SP works like CP, except each line's percent comes from the existing _XDXRecord
            ' entry with the same line and account-line numbers, not from _holdAccounts.
            Dim TotalCostItem As Decimal = ItemTotalCost(intItem)
            Dim TotalTaxItem As Decimal = SingleItemTaxTotal(intItem)
            Dim TotalAmt As Decimal = 0.0
            Dim TotalTax As Decimal = 0.0
            Dim LargestAmt As Decimal = 0.0
            Dim LargestAmtLoc As Integer = 0
            Dim TaxPercentage As Double
            Dim TaxLineAmt As Decimal
            For X1 As Integer = 0 To UBound(_holdAccounts)
                ReDim Preserve TempItemsXDXArr(X1)

                'Put in lineDLX line Number
                TempItemsXDXArr(X1).RefDist = _XDXRecord(0).RefDist
                TempItemsXDXArr(X1).RefYear = _XDXRecord(0).RefYear
                TempItemsXDXArr(X1).PrNo = _XDXRecord(0).PrNo
                TempItemsXDXArr(X1).LineNo = LineNbr.ToString.PadLeft(4, "0")
                TempItemsXDXArr(X1).AcctLine = (X1 + 1).ToString.PadLeft(4, "0")


                Dim TempPercent As Double = 0.0
                ' When several records match, the last one wins. When none matches, the percent
                ' stays 0, so that line gets zero amount and tax and the whole cost falls to the
                ' remainder step.
                For Y1 As Integer = 0 To UBound(_XDXRecord)
                    If _XDXRecord(Y1).LineNo = TempItemsXDXArr(X1).LineNo AndAlso _
                        _XDXRecord(Y1).AcctLine = TempItemsXDXArr(X1).AcctLine Then
                        'Add Percent to Record
                        TempPercent = _XDXRecord(Y1).Percent
                    End If
                Next
                TempItemsXDXArr(X1).Percent = TempPercent

                'update amount records
                Dim TempValue As Decimal = 0.0
                Dim NumericValue As Double = System.Math.Round(TempPercent * 0.01, 4, MidpointRounding.AwayFromZero)
                TempValue = System.Math.Round(NumericValue * CDbl(TotalCostItem), 2, MidpointRounding.AwayFromZero)
                TempItemsXDXArr(X1).Amount = TempValue
                TotalAmt += TempValue
                'Find Largest amount
                If TempValue > LargestAmt Then
                    LargestAmt = TempValue
                    LargestAmtLoc = X1
                End If
                'Determine watch Split we are on
                If ItemTax(intItem) = "Y" Then
                    'get Tax Amount
                    TaxPercentage = CDbl(System.Math.Round(Decimal.Multiply(CDec(TempPercent), 0.01D), 4, MidpointRounding.AwayFromZero))
                    TaxLineAmt = CDec(System.Math.Round(CDbl(TotalTaxItem * TaxPercentage), 2, MidpointRounding.AwayFromZero))
                    TempItemsXDXArr(X1).Tax = TaxLineAmt
                    TotalTax += TaxLineAmt
                Else
                    TempItemsXDXArr(X1).Tax = System.Math.Round(Decimal.Zero, 2, MidpointRounding.AwayFromZero)
                End If
            Next
            'verify Amount is correct
            If TotalAmt <> TotalCostItem Then
                'add to largest account in XDX array
                TempItemsXDXArr(LargestAmtLoc).Amount += CDec(TotalCostItem - TotalAmt)
            End If

            ' As in CP, any tax rounding gap is pushed onto the line with the largest amount.
            If TotalTax <> TotalTaxItem Then
                'add to largest account in XDX array
                TempItemsXDXArr(LargestAmtLoc).Tax += CDec(TotalTaxItem - TotalTax)
            End If
        End If

        '_____________________________________________________________________________
        'Position ALL Split Cost item
        If ItemSplit(intItem) = "SD" Then
            ' SD fixes the amounts and takes them from the existing records. Only the percent is
            ' derived, which reverses the direction used by CP and SP.
            Dim TotalCostItem As Decimal = ItemTotalCost(intItem)
            Dim TotalTaxItem As Decimal = SingleItemTaxTotal(intItem)
            Dim TotalTax As Decimal = 0.0
            Dim TotalTaxAmt As Decimal = 0.0
            Dim LargestAmt As Decimal = 0.0
            Dim LargestAmtLoc As Integer = 0
            Dim TaxPercentage As Double
            Dim TaxLineAmt As Decimal
            For X1 As Integer = 0 To UBound(_holdAccounts)
                ReDim Preserve TempItemsXDXArr(X1)

                'Put in lineDLX line Number
                TempItemsXDXArr(X1).RefDist = _XDXRecord(0).RefDist
                TempItemsXDXArr(X1).RefYear = _XDXRecord(0).RefYear
                TempItemsXDXArr(X1).PrNo = _XDXRecord(0).PrNo
                TempItemsXDXArr(X1).LineNo = LineNbr.ToString.PadLeft(4, "0")
                TempItemsXDXArr(X1).AcctLine = (X1 + 1).ToString.PadLeft(4, "0")
                Dim TempAmt As Decimal = Decimal.Zero
                Dim TempTax As Decimal = Decimal.Zero
                ' Amount and tax are copied from the last existing record that matches this line
                ' and account line. When there is no match, both stay zero.
                For ACNum As Integer = 0 To UBound(_XDXRecord)
                    If _XDXRecord(ACNum).LineNo = TempItemsXDXArr(X1).LineNo AndAlso _
                       _XDXRecord(ACNum).AcctLine = TempItemsXDXArr(X1).AcctLine Then
                        TempAmt = CDec(_XDXRecord(ACNum).Amount)
                        TempTax = CDec(_XDXRecord(ACNum).Tax)
                    End If
                Next


                TempItemsXDXArr(X1).Amount = TempAmt
                'calculate Percent
                Dim tmpPercent As Decimal = Decimal.Zero
                ' A zero amount or zero item cost leaves the percent at 0 instead of dividing. For
                ' example, 25.00 of 75.00 gives 33.3333.
                If TempAmt <> Decimal.Zero AndAlso TotalCostItem <> Decimal.Zero Then
                    tmpPercent = System.Math.Round(Decimal.Multiply(Decimal.Divide(TempAmt, TotalCostItem), 100), 4, MidpointRounding.AwayFromZero)
                End If
                TempItemsXDXArr(X1).Percent = CDbl(tmpPercent)
                ' TotalTax here sums the derived percentages. After the loop, any gap from 100 is
                ' added to the largest line's Percent, e.g. three equal amounts give 33.3333 each,
                ' 99.9999 in total, so the first line becomes 33.3334.
                TotalTax += tmpPercent
                'Find Largest amount
                If TempAmt > LargestAmt Then
                    LargestAmt = TempAmt
                    LargestAmtLoc = X1
                End If
                'Determine watch Split we are on
                If ItemTax(intItem) = "Y" Then
                    'get Tax Amount
                    If modGlobal._USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                        TempItemsXDXArr(X1).Tax = TempTax
                        TotalTaxAmt += TempTax
                    Else
                        TaxPercentage = CDbl(System.Math.Round(Decimal.Multiply(tmpPercent, 0.01D), 4, MidpointRounding.AwayFromZero))
                        TaxLineAmt = CDec(System.Math.Round(CDbl(TotalTaxItem * TaxPercentage), 2, MidpointRounding.AwayFromZero))
                        TempItemsXDXArr(X1).Tax = TaxLineAmt
                        TotalTaxAmt += TaxLineAmt
                    End If
                Else
                    TempItemsXDXArr(X1).Tax = System.Math.Round(Decimal.Zero, 2, MidpointRounding.AwayFromZero)
                End If
            Next
            'verify Amount is correct
            If TotalTax - 100 <> 0 Then
                'add to largest account in XDX array (100%)
                TempItemsXDXArr(LargestAmtLoc).Percent += CDbl(100 - TotalTax)
            End If

            If TotalTaxAmt <> TotalTaxItem Then
                ' In base-tax mode, the largest line's amount drops by exactly what its tax gains,
                ' so its amount plus tax stays unchanged. For example, a 0.02 tax shortfall takes
                ' 0.02 off Amount and adds 0.02 to Tax.
                If modGlobal._USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                    'add to largest account in XDX array(total of tax
                    TempItemsXDXArr(LargestAmtLoc).Amount += CDbl((TotalTaxItem - TotalTaxAmt) * -1)
                    TempItemsXDXArr(LargestAmtLoc).Amount = System.Math.Round(TempItemsXDXArr(LargestAmtLoc).Amount, 2, MidpointRounding.AwayFromZero)
                    'add back the difference to the largest account
                    TempItemsXDXArr(LargestAmtLoc).Tax += CDec(TotalTaxItem - TotalTaxAmt)
                Else
                    TempItemsXDXArr(LargestAmtLoc).Tax += CDec(TotalTaxItem - TotalTaxAmt)
                End If
            End If
        End If

        ' _XDXRecord is rebuilt in DLX line order. Every line keeps its existing account records
        ' except the current item, which takes the newly built array when a split branch ran.
        Dim HoldAccountArr() As PO_REQ_ACCT = Nothing
        Dim Y As Integer = 0
        Dim Z As Integer = 0
        Dim LoopRec As Integer = UBound(_DLXRecord)

        For Z = 0 To LoopRec
            ' For split codes other than CP, SP or SD, TempItemsXDXArr stays Nothing, so the
            ' current item's existing records are copied back unchanged.
            If _DLXRecord(Z).LineNo = LineNbr Then 'Transact D(XD) record
                If Not IsNothing(TempItemsXDXArr) Then 'Build XD(X) record
                    For i As Integer = 0 To UBound(TempItemsXDXArr)
                        ReDim Preserve HoldAccountArr(Y)
                        HoldAccountArr(Y) = TempItemsXDXArr(i)
                        Y += 1
                    Next
                Else
                    'Rebuild Record
                    For C As Integer = 0 To UBound(_XDXRecord)
                        If _XDXRecord(C).LineNo = _DLXRecord(Z).LineNo Then
                            ReDim Preserve HoldAccountArr(Y)
                            HoldAccountArr(Y) = _XDXRecord(C)
                            Y += 1
                        End If
                    Next
                End If
            Else
                'Find All records with the current DLX line number
                For C As Integer = 0 To UBound(_XDXRecord)
                    If _XDXRecord(C).LineNo = _DLXRecord(Z).LineNo Then
                        ReDim Preserve HoldAccountArr(Y)
                        HoldAccountArr(Y) = _XDXRecord(C)
                        Y += 1
                    End If
                Next

            End If

        Next

        ' This replaces the whole array. If no DLX line has any records, _XDXRecord becomes
        ' Nothing.
        _XDXRecord = HoldAccountArr
        '_____________________________________
        Try
            ' Clear empties the rows first. On later calls, Columns.Add throws on the duplicate
            ' "Line" name and the catch skips the rest, leaving the existing columns in place.
            With _dtXDXRecord
                .Clear()
                .Columns.Add("Line", System.Type.GetType("System.String"))
                .Columns.Add("AcctLine", System.Type.GetType("System.String"))
                .Columns.Add("Percent", System.Type.GetType("System.String"))
                .Columns.Add("Amount", System.Type.GetType("System.String"))
            End With
        Catch ex As Exception

        End Try

        Try
            ' The formatter shows two decimals with sign and without commas or dollar sign, and it
            ' is used for both Percent and Amount.
            Dim CovertMoney As New TELTANORMoneyTextBoxControl
            CovertMoney.AllowNegativeNumbers = True
            CovertMoney.DisplayCommas = False
            CovertMoney.DisplayDollarSign = False
            CovertMoney.DisplayZeroWhenEmpty = False
            CovertMoney.MoneyPrecision = 2
            Dim X As Integer = 0
            If Not IsNothing(_XDXRecord) Then
                For X = 0 To UBound(_XDXRecord)
                    With _dtXDXRecord
                        Dim holdDataRow As DataRow = .NewRow

                        holdDataRow.Item("Line") = _XDXRecord(X).LineNo.ToString.PadLeft(4, "0")
                        holdDataRow.Item("AcctLine") = _XDXRecord(X).AcctLine
                        CovertMoney.Text = _XDXRecord(X).Percent.ToString
                        holdDataRow.Item("Percent") = CovertMoney.FormattedValue
                        CovertMoney.Text = _XDXRecord(X).Amount.ToString
                        'Check to see if we Display base taxes on SD items
                        If modGlobal._USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                            ' For SD items in base-tax mode, the grid shows amount plus tax. That
                            ' sum is the figure the remainder step above keeps constant.
                            If ItemSplit(intItem) = "SD" Then
                                CovertMoney.Text = (_XDXRecord(X).Amount + _XDXRecord(X).Tax).ToString
                            End If

                        End If
                        holdDataRow.Item("Amount") = CovertMoney.FormattedValue

                        .Rows.Add(holdDataRow)
                    End With
                Next
            End If

        Catch ex As Exception

        End Try


        ' Always returns an empty string. The work is carried out through _XDXRecord and
        ' _dtXDXRecord.
        Return ""
    End Function
#End Region

#Region "Build Account Data Table"
    ''' <summary>
    ''' Builds a new Account/Percent/Budget Balance table from _holdAccounts. When _holdAccounts is
    ''' Nothing, only the columns are returned.
    ''' </summary>
    Private Function BuildAcctDataTable() As DataTable
        Dim tmpDTAcct As New DataTable
        With tmpDTAcct
            .Clear()
            .Columns.Add("Account", System.Type.GetType("System.String"))
            .Columns.Add("Percent", System.Type.GetType("System.String"))
            .Columns.Add("Budget Balance", System.Type.GetType("System.String"))

            ' The account class editing control, set up by SetUpAccountLookup, turns each raw
            ' account class into its formatted text.
            Dim tmpClassEdit As New TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl
            modGlobal.SetUpAccountLookup(tmpClassEdit, False)
            If Not IsNothing(_holdAccounts) Then

                For X As Integer = 0 To UBound(_holdAccounts)
                    Dim holdDataRow As DataRow = .NewRow
                    tmpClassEdit.ClipText = _holdAccounts(X).AccountClass
                    holdDataRow.Item("Account") = tmpClassEdit.FormattedText
                    holdDataRow.Item("Percent") = _holdAccounts(X).Percent
                    holdDataRow.Item("Budget Balance") = _holdAccounts(X).BudgetBalance
                    .Rows.Add(holdDataRow)
                Next
            End If
        End With

        Return tmpDTAcct
    End Function
#End Region

#Region "Chk See If Req Updatable"

    ''' <summary>
    ''' Asks the server whether the current requisition can be updated, optionally as a draft,
    ''' through a fixed-width 70-character request.
    ''' </summary>
    Private Function CheckToSeeIfReqUpdatable(AsDraft As Boolean) As String()
        Dim retAry() As String = Nothing
        Dim holdRec As String = ""

        Try
            ' Mid assignment overwrites characters in place and never lengthens the string. Any
            ' value longer than its field is cut to the field width, so the record stays 70
            ' characters long.
            holdRec = holdRec.PadRight(70, " ")
            Mid(holdRec, 1, 2) = _POReqHeader.PoRefDist
            Mid(holdRec, 3, 2) = _POReqHeader.PoRefYear
            ' PrNo and PoNo are zero-padded to six characters, e.g. "123" becomes "000123", and
            ' they fill positions 5 to 10 and 11 to 16.
            Mid(holdRec, 5, 6) = _POReqHeader.PrNo.PadLeft(6, "0")
            Mid(holdRec, 11, 6) = _POReqHeader.PoNo.PadLeft(6, "0")
            Mid(holdRec, 17, 4) = TELTANORClass.UserSite

            ' Position 21 is "Y" for a draft and stays a space otherwise.
            If AsDraft = True Then
                Mid(holdRec, 21, 1) = "Y"
            End If
        Catch ex As Exception

        End Try

        ' Waits, while still pumping window messages, until any request already outstanding has
        ' finished, because the two request methods share _IsProcessing and the socket.
        Do While _IsProcessing = True

            Application.DoEvents()

        Loop

        ' Claims the socket before its callbacks are set up, so a re-entrant call made during
        ' DoEvents waits in the loop above.
        _IsProcessing = True
        _MySocket = EntryPoint._MySocketProxy

        'Set up So Data Arrives In a Call Back
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        ' The callback records are reset so this response does not mix with data from an earlier
        ' request.
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        'Set up Events to retrieve Data 
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        'Add Handler if the server has issues
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        ' _intRecordCall is 1 here and 2 in SendRecordToAdd, marking which of the two requests is
        ' outstanding while both use ProcessDatabaseReturn.
        _intRecordCall = 1

        'CheckReq_XSR
        Dim tmpCmdInfo As New ServerCommandInfo(_MySocket.TaskInfo, _
                                                "05", "04", "01", "Y", holdRec)
        With _MySocket
            .CommandInfo = tmpCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' The method returns only after _IsProcessing becomes False, and it never clears the flag
        ' itself.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        ' retAry is never assigned in this method, so the caller receives Nothing.
        Return retAry
    End Function
#End Region

#Region "Build account class Info "
    ''' <summary>
    ''' Fills _holdAccounts with account class and formatted amount from the encumbrance and PO
    ''' detail records, then attaches percents and budget balances by position.
    ''' </summary>
    Private Function BuildAccountClassInfo() As String
        ' Cleared first, so each call rebuilds the list from scratch.
        _holdAccounts = Nothing

        _CovertMoney.DisplayZeroWhenEmpty = False
        _CovertMoney.DisplayDollarSign = False
        _CovertMoney.DisplayCommas = True
        _CovertMoney.MoneyPrecision = 2
        _CovertMoney.AllowNegativeNumbers = True
        ' X is shared by both loops, so PO detail accounts are appended after the encumbrance
        ' accounts and not written over them.
        Dim X As Integer = -1
        If Not IsNothing(_RQERecord) Then

            'find out if we sort or not by reqseqNo
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                Dim tmpSearchComp As New ReqSeqNoComparer
                Array.Sort(_RQERecord, CType(tmpSearchComp, Collections.Generic.IComparer(Of D_REQ_ENC)))
            End If

            For i As Integer = 0 To UBound(_RQERecord)
                ' Records flagged "D" are skipped, so they get no entry in _holdAccounts.
                If _RQERecord(i).RqeRqFlag.Trim <> "D" Then
                    With _RQERecord(i)
                        X += 1
                        ReDim Preserve _holdAccounts(X)

                        _holdAccounts(X).AccountClass = .RqeAcctclass
                        'Do all the rounding and format here each time.
                        _CovertMoney.Text = CStr(.RqeAmount)
                        _holdAccounts(X).Amount = _CovertMoney.FormattedValue
                    End With
                End If

            Next

        End If

        If Not IsNothing(_PODRecord) Then
            'sort
            Dim XSearchComp As New PODLineNoComparer
            ' PO detail records are sorted by line number before being appended.
            Array.Sort(_PODRecord, CType(XSearchComp, Collections.Generic.IComparer(Of PO_DETAIL)))
            For X1 As Integer = 0 To UBound(_PODRecord)

                With _PODRecord(X1)
                    X += 1
                    ReDim Preserve _holdAccounts(X)

                    _holdAccounts(X).AccountClass = .PodxAtAcctclass
                    'Do all the rounding and format here each time.
                    _CovertMoney.Text = CStr(.PodxAtAmt)
                    _holdAccounts(X).Amount = _CovertMoney.FormattedValue
                End With

            Next
        End If

        If Not IsNothing(_XDXPRecord) Then
            'sort
            Dim XdxpSearchComp As New XDXPLineNoComparer
            Array.Sort(_XDXPRecord, CType(XdxpSearchComp, Collections.Generic.IComparer(Of PO_REQ_ACCT)))
            For j As Integer = 0 To UBound(_XDXPRecord)
                With _XDXPRecord(j)
                    Try
                        ' Percents are paired with _holdAccounts by index after the sort. When
                        ' there are more percent records than accounts, or no accounts at all, the
                        ' error is swallowed and the extra percents are dropped.
                        _holdAccounts(j).Percent = CStr(_XDXPRecord(j).Percent)
                    Catch ex As Exception

                    End Try

                End With
            Next
        End If

        'Get Budget balance info
        If Not IsNothing(_holdAccounts) Then
            ' Account classes are collected in list order, and each budget result is written back
            ' to the same index.
            Dim tmpArray(UBound(_holdAccounts)) As String
            For x2 As Integer = 0 To UBound(_holdAccounts)
                tmpArray(x2) = _holdAccounts(x2).AccountClass
            Next
            Dim tmpBudBal() As BudgetBalLayout = GetBudgetBalance(tmpArray)
            If Not IsNothing(tmpBudBal) Then
                For x2 As Integer = 0 To UBound(tmpBudBal)
                    ' Only balances the lookup actually found are stored. The rest keep their
                    ' earlier value, which is empty after the reset above.
                    If tmpBudBal(x2).BudgetFound Then
                        Try
                            _holdAccounts(x2).BudgetBalance = CStr(tmpBudBal(x2).BudgetAmt)
                        Catch ex As Exception

                        End Try

                    End If
                Next
            End If

        End If

        Return ""

    End Function
#End Region

#Region "Send Record To Add"
    ''' <summary>
    ''' Sends a prepared record to the server as an add request, using the same wait-claim-send-wait
    ''' pattern as CheckToSeeIfReqUpdatable.
    ''' </summary>
    Private Function SendRecordToAdd(holdRec As String) As String
        Dim retValue As String = Nothing
        Dim localCommand As String = ""
        'Pad record so disk is bigger than RSD record
        Try
            ' Eight trailing spaces are appended before sending, making the sent command eight
            ' characters longer than holdRec.
            localCommand = holdRec & "        "
        Catch ex As Exception

        End Try

        ' Waits for any outstanding request to finish before using the shared socket.
        Do While _IsProcessing = True

            Application.DoEvents()

        Loop

        _IsProcessing = True
        _MySocket = EntryPoint._MySocketProxy

        'Set up So Data Arrives In a Call Back
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        'Set up Events to retrieve Data 
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        'Add Handler if the server has issues
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Marks this as the second request type for the shared ProcessDatabaseReturn handler.
        _intRecordCall = 2

        'Add record to disk
        Dim tmpCmdInfo As New ServerCommandInfo(_MySocket.TaskInfo, _
                                                "05", "06", "02", "Y", localCommand)
        With _MySocket
            .CommandInfo = tmpCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With


        ' Blocks, while still pumping messages, until something outside this method clears
        ' _IsProcessing.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        ' retValue is never assigned, so this always returns Nothing.
        Return retValue
    End Function
#End Region

End Class
