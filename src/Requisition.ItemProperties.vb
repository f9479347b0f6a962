' Presents the requisition's item records (the zero-based _DLXRecord array), its header
' (_POReqHeader) and its description and account tables as properties, and each item property
' takes the array index as intItemPointer. Money values become display text through a new
' TELTANORMoneyTextBoxControl: the code sets the control's options, writes Text and reads back
' FormattedValue, using four decimals for unit cost, three for the tax rate and two for totals.
' The totals build on each other: ItemTotalCost feeds ItemSubTotal and ItemSubjectToTax,
' ItemSubjectToTax feeds ItemTaxTotal, and ItemGrandTotal adds the tax total to the subtotal, with
' every level recomputed from the item array on each read. Most getters catch any exception and
' return an empty string or zero, so a bad index gives a blank instead of an error. The board and
' budget members store private fields, and their action flags default to "N" when set blank.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Shared
Imports System.Data.SqlClient
Partial Public Class Requisition
    Implements System.ICloneable


#Region "Private Variables"
    'the PO_REQ_HEADER database record of the requisition

    'the MISC_RECORD database record of the requisition

    'the PO_REQ_ITEM database records of the requisition, stored in a zero-based array.
    '  Public properties and functions defined in the Requisition class will manage and
    '  present this data to other users of the Requisition component.

#End Region


#Region "Requisition Properties"

    '      ItemDiscountPercent
    '      ItemDiscountAmount
    '      ItemSplit
    '      ItemQuantity
    '      ItemUnit
    '      ItemUnitCost
    '      ItemTotalCost
    '      ItemTax
    '      ItemStatus
    '      ItemStockNumber
    '      ItemDescription
    '      ItemSubjectToTax
    '      ItemRate
    '      ItemSubTotal
    '      ItemTaxTotal
    '      ItemGrandTotal
    '      ItemAccountLineAmounts
    '      ItemDisplayedCount
    '      ItemNumberOfAccounts

    Property ItemDiscountAmount(ByVal intItemPointer As Integer) As String

        Get

            Try

                ' Returns the plain ToString of DiscountAmt with no fixed decimal formatting; only
                ' the failure path returns the two-decimal "0.00".
                ItemDiscountAmount = _DLXRecord(intItemPointer).DiscountAmt.ToString

            Catch ex As Exception

                ItemDiscountAmount = "0.00"

            End Try

        End Get

        Set(ByVal value As String)

            Try

                ' With Option Strict Off the string is converted implicitly. Text that does not
                ' convert goes to the catch, which stores zero instead of keeping the old amount.
                _DLXRecord(intItemPointer).DiscountAmt = value

            Catch ex As Exception

                _DLXRecord(intItemPointer).DiscountAmt = 0.0#

            End Try

        End Set

    End Property

    ''' <summary>
    ''' Maps the stored AcctSplit code to a two-letter display code: "D" reads as "SD" and "P" as
    ''' "SP". Any other stored value, including the "N" the setter writes, reads as "CP", and an
    ''' exception reads as "".
    ''' </summary>
    Property ItemSplit(ByVal intItemPointer As Integer) As String

        Get

            Try

                If _DLXRecord(intItemPointer).AcctSplit = "D" Then
                    ItemSplit = "SD"
                ElseIf _DLXRecord(intItemPointer).AcctSplit = "P" Then
                    ItemSplit = "SP"
                Else
                    ItemSplit = "CP"
                End If

            Catch

                ItemSplit = ""

            End Try

        End Get

        Set(ByVal value As String)

            ' The setter first checks whether value converts to an integer. CInt throws on
            ' non-numeric text, and the empty catch leaves booIsNumeric False.
            Dim intTestValue As Integer

            Dim booIsNumeric As Boolean

            booIsNumeric = False

            Try

                intTestValue = CInt(value)

                booIsNumeric = True
            Catch ex As Exception
                'do nothing.  value is not numeric
            End Try
            ' Only items whose Kind is "Y" or "S" may carry a split. Every other item is set to
            ' "N" whatever value is given.
            If _DLXRecord(intItemPointer).Kind = "Y" _
                Or _DLXRecord(intItemPointer).Kind = "S" Then

                ' A numeric value is treated like "SD": "3" stores "D", "SP" stores "P", and "CP"
                ' or any other text stores "N", which the getter shows again as "CP".
                If booIsNumeric Then
                    _DLXRecord(intItemPointer).AcctSplit = "D"
                ElseIf value.Trim = "SD" Then
                    _DLXRecord(intItemPointer).AcctSplit = "D"
                ElseIf value.Trim = "SP" Then
                    _DLXRecord(intItemPointer).AcctSplit = "P"
                Else
                    _DLXRecord(intItemPointer).AcctSplit = "N"
                End If


            Else
                _DLXRecord(intItemPointer).AcctSplit = "N"
            End If

        End Set

    End Property

    '************************************************************************
    'TITLE
    '   public property ItemQuantity(intItemPointer As Integer) as string
    Property ItemQuantity(ByVal intItemPointer As Integer) As String

        Get

            Try

                ' The value is converted implicitly to String. An out-of-range pointer or a
                ' missing array goes to the catch and returns "".
                ItemQuantity = _DLXRecord(intItemPointer).Quantity

            Catch

                ItemQuantity = ""

            End Try

        End Get

        Set(ByVal value As String)

            Try

                ' An empty or non-numeric value fails to convert, so the catch stores a quantity
                ' of zero.
                _DLXRecord(intItemPointer).Quantity = value

            Catch ex As Exception

                _DLXRecord(intItemPointer).Quantity = 0.0#

            End Try

        End Set

    End Property

    '************************************************************************
    'TITLE
    '   public property ItemUnit(intItemPointer As Integer) as string
    Property ItemUnit(ByVal intItemPointer As Integer) As String

        Get

            Try

                ItemUnit = _DLXRecord(intItemPointer).UnitIssue

            Catch

                ItemUnit = ""

            End Try

        End Get

        Set(ByVal value As String)

            ' The setter has no error handling, unlike the getter, so an invalid intItemPointer
            ' raises to the caller.
            _DLXRecord(intItemPointer).UnitIssue = value

        End Set

    End Property

    '************************************************************************
    'TITLE
    '   public property ItemUnitCost(intItemPointer As Integer) as string
    Property ItemUnitCost(ByVal intItemPointer As Integer) As String

        Get

            'unit cost is kept with a precision of four
            Try

                ' Each read builds a new control only to format the value: Price goes into Text
                ' and comes back as FormattedValue with four decimals, commas and no dollar sign.
                Dim MyControl As New TELTANORMoneyTextBoxControl
                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 4
                MyControl.Text = _DLXRecord(intItemPointer).Price
                ItemUnitCost = MyControl.FormattedValue

            Catch

                ItemUnitCost = ""

            End Try

        End Get

        Set(ByVal value As String)

            Try

                Dim MyControl As New TELTANORMoneyTextBoxControl
                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 4
                MyControl.Text = value
                ' The record receives the control's four-decimal formatted text, so input passes
                ' through the same formatter the getter uses before it is stored. Any exception
                ' stores zero.
                _DLXRecord(intItemPointer).Price = MyControl.FormattedValue
                MyControl = Nothing

            Catch

                _DLXRecord(intItemPointer).Price = 0.0#

            End Try

        End Set

    End Property

    '************************************************************************
    'TITLE
    '   public readonly Property ItemTotalCost(intItemPointer As Integer) as string

    'the cost of the item after subtracting discounts; the amount is computed, not stored
    ReadOnly Property ItemTotalCost(ByVal intItemPointer As Integer) As String

        Get

            Try

                Dim MyControl As New TELTANORMoneyTextBoxControl
                Dim dblItemCost As Double = 0#

                ' DiscountFlag chooses the discount: "G" applies the header's DiscountPct, "P" the
                ' item's own DiscountPct, "D" subtracts the item's fixed DiscountAmt, and any
                ' other flag applies none. For Price 10 and Quantity 3, flag "P" with DiscountPct
                ' 15 gives 30 - 30 × 0.15 = 25.5, and flag "D" with DiscountAmt 5 gives 25.
                If _DLXRecord(intItemPointer).DiscountFlag.Trim = "G" Then

                    dblItemCost = _DLXRecord(intItemPointer).Price * _DLXRecord(intItemPointer).Quantity - _DLXRecord(intItemPointer).Price * _DLXRecord(intItemPointer).Quantity * (_POReqHeader.DiscountPct / 100.0#)

                ElseIf _DLXRecord(intItemPointer).DiscountFlag.Trim = "P" Then

                    dblItemCost = _DLXRecord(intItemPointer).Price * _DLXRecord(intItemPointer).Quantity - _DLXRecord(intItemPointer).Price * _DLXRecord(intItemPointer).Quantity * (_DLXRecord(intItemPointer).DiscountPct / 100.0#)

                ElseIf _DLXRecord(intItemPointer).DiscountFlag.Trim = "D" Then

                    dblItemCost = _DLXRecord(intItemPointer).Price * _DLXRecord(intItemPointer).Quantity - _DLXRecord(intItemPointer).DiscountAmt

                Else

                    dblItemCost = _DLXRecord(intItemPointer).Price * _DLXRecord(intItemPointer).Quantity

                End If
                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                ' The total cost is formatted to two decimals, even though unit cost keeps four.
                MyControl.MoneyPrecision = 2
                MyControl.Text = dblItemCost
                Return MyControl.FormattedValue
            Catch

                ' An exception, such as a bad index or a DiscountFlag that cannot be trimmed,
                ' returns "". Callers that run CDec on this value then throw as well.
                Return ""

            End Try

        End Get

    End Property

    '************************************************************************
    'TITLE
    '   public Property ItemTax(intItemPointer As Integer) as string
    Property ItemTax(ByVal intItemPointer As Integer) As String

        Get

            Try

                ItemTax = _DLXRecord(intItemPointer).SubjTax

            Catch

                ItemTax = ""

            End Try

        End Get

        Set(ByVal Value As String)

            ' Any value other than "Y" is stored as "N", so this setter only ever writes one of
            ' those two codes.
            If Value = "Y" Then
                _DLXRecord(intItemPointer).SubjTax = "Y"
            Else
                _DLXRecord(intItemPointer).SubjTax = "N"
            End If

        End Set

    End Property

    '************************************************************************
    'TITLE
    '   public readonly Property ItemStatus(intItemPointer As Integer) as string
    ReadOnly Property ItemStatus(ByVal intItemPointer As Integer) As String

        Get

            Try

                ItemStatus = _DLXRecord(intItemPointer).Status

            Catch

                ItemStatus = ""

            End Try

        End Get

    End Property

    '************************************************************************
    'TITLE
    '   Property ItemStockNumber(intItemPointer As Integer) as string
    Property ItemStockNumber(ByVal intItemPointer As Integer) As String

        Get

            Try

                ' The stock number is left-padded with zeros to six characters: "42" reads as
                ' "000042". Values of six or more characters are unchanged.
                ItemStockNumber = _DLXRecord(intItemPointer).SkNo.PadLeft(6, "0")

            Catch

                ItemStockNumber = ""

            End Try

        End Get

        Set(ByVal value As String)

            'force stock no field to pad with zero's
            If IsNumeric(value.Trim) Then
                ' Non-numeric input is ignored and the earlier stock number is kept. Numeric input
                ' is trimmed and padded in the same way as the getter, and an invalid pointer
                ' raises to the caller.
                _DLXRecord(intItemPointer).SkNo = value.Trim.PadLeft(6, "0")
            End If

        End Set

    End Property

    '************************************************************************
    'TITLE
    '   Property ItemAsset(intItemPointer As Integer) as string
    Property ItemAsset(ByVal intItemPointer As Integer) As String

        Get

            Try

                ItemAsset = _DLXRecord(intItemPointer).Asset

            Catch

                ItemAsset = ""

            End Try

        End Get

        Set(ByVal value As String)

            ' There is no error handling, so an invalid pointer raises to the caller.
            _DLXRecord(intItemPointer).Asset = value

        End Set

    End Property

    '************************************************************************
    'TITLE
    '   ReadOnly Property ItemDescription(intItemPointer As Integer) as string
    ReadOnly Property ItemDescription(ByVal intItemPointer As Integer) As String
        Get
            Dim strLIne As String
            Dim strWhereClause As String
            Dim dView As DataView
            Dim strReturn As String
            Try
                ' Description rows are matched on the item's LineNo padded to four digits, so
                ' LineNo "7" filters on Line = '0007'. The rows come back ordered by Sequence.
                strLIne = Me._DLXRecord(intItemPointer).LineNo
                strWhereClause = "Line = '" & strLIne.PadLeft(4, "0") & "'"
                dView = New DataView(Me._dtDescription, strWhereClause, "Sequence", DataViewRowState.CurrentRows)

                strReturn = ""
                ' Rows are joined with CrLf between them. When no rows match, the result is "".
                For Each drv As DataRowView In dView
                    If strReturn = "" Then
                        strReturn = strReturn & drv.Item("Description").ToString
                    Else
                        strReturn = strReturn & vbCrLf & drv.Item("Description").ToString
                    End If
                Next

                Return strReturn
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    ReadOnly Property ItemDescriptionAsArray(ByVal intItemPointer As Integer) As String()
        Get
            Dim strLIne As String
            Dim strWhereClause As String
            Dim dView As DataView
            Dim strReturn() As String
            Dim intCount As Integer
            Try
                strLIne = Me._DLXRecord(intItemPointer).LineNo
                strWhereClause = "Line = '" & strLIne.PadLeft(4, "0") & "'"
                dView = New DataView(Me._dtDescription, strWhereClause, "Sequence", DataViewRowState.CurrentRows)

                ' The array starts as Nothing and grows one slot per row through ReDim Preserve.
                ' An item with no description rows therefore returns Nothing, not an empty array.
                strReturn = Nothing
                intCount = -1
                For Each drv As DataRowView In dView
                    intCount += 1
                    ReDim Preserve strReturn(intCount)
                    strReturn(intCount) = drv.Item("Description").ToString
                Next

                Return strReturn
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    '************************************************************************
    'TITLE
    '   ItemCount() as Integer
    Public ReadOnly Property ItemCount() As Integer
        Get
            Try
                ' UBound throws when the array is Nothing, and the catch turns that into a count
                ' of zero.
                Return UBound(Me._DLXRecord) + 1
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    '************************************************************************
    'TITLE
    '   ItemDisplayedCount() as Integer
    Public ReadOnly Property ItemDisplayedCount() As Integer
        Get
            Try
                ' Counts items whose Status is not "D". Starting from -1 and returning intCount +
                ' 1 gives the plain count: four items with one marked "D" return 3.
                Dim intCount As Integer = -1
                For intItemPointer As Integer = 0 To UBound(Me._DLXRecord)
                    If Me._DLXRecord(intItemPointer).Status <> "D" Then
                        intCount += 1
                    End If
                Next
                Return intCount + 1
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    '*********************************************************************************
    'TITLE
    '   Public ReadOnly Property OriginalItemCount() As Integer
    Public ReadOnly Property OriginalItemCount() As Integer
        Get
            Try
                ' Reads the stored _intOriginalItemCount. The catch value of 1 is used only if
                ' that read throws.
                Return Me._intOriginalItemCount
            Catch ex As Exception
                Return 1
            End Try
        End Get
    End Property

    '************************************************************************
    Public ReadOnly Property ItemSubjectToTax() As String
        Get

            Dim MyControl As New TELTANORMoneyTextBoxControl

            Dim decTotalCost As Decimal = 0.0#
            Dim intX As Integer = 0
            Try

                ' Sums ItemTotalCost over items that are not marked "D" and whose SubjTax is "Y".
                ' Each formatted total is parsed back with CDec, so one blank from ItemTotalCost
                ' makes CDec throw and the whole property returns "".
                For intX = 0 To UBound(_DLXRecord)

                    If Me._DLXRecord(intX).Status <> "D" Then

                        'need to add cost if object is subject to tax
                        If _DLXRecord(intX).SubjTax = "Y" Then
                            decTotalCost += CDec(Me.ItemTotalCost(intX))
                        End If

                    End If

                Next
                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 2
                ' The Decimal sum is passed in as text and formatted to two decimals with commas.
                ' ItemTaxTotal parses this same text back.
                MyControl.Text = CStr(decTotalCost)
                Return MyControl.FormattedValue
            Catch

                Return ""

            End Try

        End Get

    End Property

    '************************************************************************
    Public ReadOnly Property SingleItemSubjectToTax(ByVal intItemPointer As Integer) As String
        Get

            Dim MyControl As New TELTANORMoneyTextBoxControl
            Dim decTotalCost As Decimal = 0.0#
            Try
                ' This does not check the item's Status, unlike ItemSubjectToTax, so an item
                ' marked "D" still reports its taxable amount. A non-taxable item passes zero to
                ' the formatter.
                If _DLXRecord(intItemPointer).SubjTax = "Y" Then
                    decTotalCost += CDec(Me.ItemTotalCost(intItemPointer))
                End If
                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 2
                MyControl.Text = CStr(decTotalCost)
                Return MyControl.FormattedValue

            Catch

                Return ""

            End Try

        End Get

    End Property

    '************************************************************************
    Public ReadOnly Property ItemRate() As String

        Get

            'tax rate has three decimals of precision
            Try
                Dim MyControl As New TELTANORMoneyTextBoxControl
                MyControl.AllowNegativeNumbers = False
                MyControl.DisplayCommas = False
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 3
                ' The header's TaxPct is shown with three decimals, no commas and negative numbers
                ' disallowed.
                MyControl.Text = _POReqHeader.TaxPct.ToString
                Return MyControl.FormattedValue
            Catch

                Return ""

            End Try

        End Get

    End Property

    '************************************************************************
    Public ReadOnly Property ItemSubTotal() As String

        Get

            Dim MyControl As New TELTANORMoneyTextBoxControl

            Dim decTotalCost As Decimal = 0.0#
            Dim intX As Integer = 0
            Try

                ' Adds ItemTotalCost for every item not marked "D", taxable or not, which gives
                ' the pre-tax total that ItemGrandTotal uses.
                For intX = 0 To UBound(_DLXRecord)

                    'skip deleted records
                    If Me._DLXRecord(intX).Status <> "D" Then

                        'need to add cost amount regardles of subjtax flag
                        decTotalCost += CDec(Me.ItemTotalCost(intX))

                    End If

                Next

                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 2
                MyControl.Text = CStr(decTotalCost)

                Return MyControl.FormattedValue

            Catch

                Return ""

            End Try

        End Get

    End Property

    '************************************************************************
    Public ReadOnly Property ItemTaxTotal() As String
        Get

            Try

                Dim MyControl As New TELTANORMoneyTextBoxControl

                Dim decTotalCost As Double = 0.0#

                ' Tax is computed once on the summed taxable amount and rounded to cents with
                ' midpoints going away from zero. Taxable 10.50 at TaxPct 5 gives 0.525, which
                ' becomes 0.53, where banker's rounding would give 0.52.
                decTotalCost += Convert.ToDouble(Math.Round(CDec(ItemSubjectToTax) * (CDec(_POReqHeader.TaxPct) / 100), 2, MidpointRounding.AwayFromZero))

                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 2
                MyControl.Text = CStr(decTotalCost)

                Return MyControl.FormattedValue

            Catch

                Return ""

            End Try


        End Get

    End Property

    '************************************************************************
    Public ReadOnly Property SingleItemTaxTotal(ByVal intItemPointer As Integer) As String
        Get
            Dim MyControl As New TELTANORMoneyTextBoxControl

            Dim decTotalCost As Decimal = 0
            Try
                ' Tax here is rounded per item, so a sum of these values can differ from
                ' ItemTaxTotal. Two taxable items of 0.10 at 5% each give 0.005, rounded to 0.01,
                ' for a sum of 0.02, while ItemTaxTotal rounds 0.20 × 0.05 to 0.01.
                decTotalCost = Math.Round(CDec(SingleItemSubjectToTax(intItemPointer)) * (CDec(_POReqHeader.TaxPct) / 100), 2, MidpointRounding.AwayFromZero)

                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 2
                MyControl.Text = CStr(decTotalCost)

                Return MyControl.FormattedValue

            Catch

                Return ""

            End Try

        End Get

    End Property


    '************************************************************************
    Public ReadOnly Property ItemGrandTotal() As String

        Get
            Try

                Dim MyControl As New TELTANORMoneyTextBoxControl
                Dim decTotalCost As Decimal = 0

                ' Both operands are recomputed from the item array on this read and parsed back
                ' from formatted text. If either returns "", CDec throws and the grand total is
                ' "".
                decTotalCost = CDec(Me.ItemTaxTotal) + CDec(ItemSubTotal)
                MyControl.AllowNegativeNumbers = True
                MyControl.DisplayCommas = True
                MyControl.DisplayDollarSign = False
                MyControl.DisplayZeroWhenEmpty = False
                MyControl.MoneyPrecision = 2
                MyControl.Text = CStr(decTotalCost)
                Return MyControl.FormattedValue

            Catch

                Return ""

            End Try

        End Get

    End Property

    '************************************************************************
    'given a line number, return details for all account lines
    '   used to accumulate item cost for the line
    Public ReadOnly Property ItemAccountLineAmounts(ByVal intItemPointer As Integer) As ItemAccountLayout()

        Get

            Dim holdItemAccounts() As ItemAccountLayout = Nothing
            Dim intHoldAccountCount As Integer = -1

            Try
                Dim strLIne As String
                Dim strWhereClause As String
                Dim dView As DataView
                ' Account rows come from _dtXDXRecord, using the same four-digit padded Line
                ' filter as the description, and are ordered by AcctLine. AcctLine, Amount and
                ' Percent are each copied as text.
                strLIne = Me._DLXRecord(intItemPointer).LineNo
                strWhereClause = "Line = '" & strLIne.PadLeft(4, "0") & "'"
                dView = New DataView(Me._dtXDXRecord, strWhereClause, "AcctLine", DataViewRowState.CurrentRows)

                For Each drv As DataRowView In dView
                    intHoldAccountCount += 1
                    ReDim Preserve holdItemAccounts(intHoldAccountCount)

                    holdItemAccounts(intHoldAccountCount).AcctLine = drv.Item("AcctLine").ToString
                    holdItemAccounts(intHoldAccountCount).Amount = drv.Item("Amount").ToString
                    holdItemAccounts(intHoldAccountCount).Percent = drv.Item("Percent").ToString
                Next
                ' When no rows match, the array stays Nothing. On an exception, the rows copied
                ' before it are returned.
                Return holdItemAccounts

            Catch

                Return holdItemAccounts

            End Try

        End Get

    End Property

    '************************************************************************
    'returns number of accounts held
    Public ReadOnly Property ItemNumberOfAccounts() As Integer

        Get

            Try
                ' Counts _holdAccounts, which does not depend on any item pointer. A Nothing array
                ' gives zero.
                Return UBound(_holdAccounts) + 1
            Catch ex As Exception
                Return 0
            End Try

        End Get

    End Property

    Public ReadOnly Property ItemsAllHaveStockNumbers() As Boolean
        Get
            Try
                Dim bReturn As Boolean = True

                ' Stops at the first item whose stock number reads as "000000" or whose ItemPrint
                ' is "S" or "D". Items with Status "D" are not skipped here.
                For intItemPointer As Integer = 0 To UBound(Me._DLXRecord)
                    If Me.ItemStockNumber(intItemPointer) = "000000" _
                        OrElse Me.ItemPrint(intItemPointer) = "S" _
                        OrElse Me.ItemPrint(intItemPointer) = "D" Then
                        'if any item lacks stock number
                        '   then we set result to false
                        bReturn = False
                        Exit For
                    End If
                Next

                Return bReturn

            Catch

                'an error may occur if there are no items
                '   stored in the item array.  Since this
                '   function has no meaning unless all items have stock
                '   numbers, we just return false to denote any
                '   unknown condition.
                Return False


            End Try
        End Get
    End Property

    '************************************************************************
    'returns a printable string with selected misc variables
    Public ReadOnly Property MiscRecAsString() As String
        Get

            ' Builds a fixed 128-character text: MiscProg in columns 1-20, MiscRoom in 21-40 and
            ' RFU in 41-128. The Mid statement never changes the string's length, so a shorter
            ' value leaves trailing spaces and a longer one is cut at its field width.
            Try
                'declare return string
                Dim strReturn As String = ""
                'initialize return string
                strReturn = strReturn.PadRight(128, " ")

                'put string elements
                Mid(strReturn, 1, 20) = _MiscRecord.MiscProg
                Mid(strReturn, 21, 20) = _MiscRecord.MiscRoom
                Mid(strReturn, 41, 88) = _MiscRecord.RFU

                Return strReturn

            Catch

                Return ""

            End Try

        End Get

    End Property

#End Region

#Region "board support code"

    Public ReadOnly Property BugetCheckingInitized() As Boolean
        Get
            Return Me._booBugetCheckingInit
        End Get
    End Property

    Public Property BoardActionFlag() As String
        Get
            Return Me._BoardActionFlag
        End Get
        Set(ByVal Value As String)
            ' A blank or all-space flag is stored as "N", so this setter never leaves the field
            ' empty. Other values are kept as given, untrimmed.
            If Value.Trim = "" Then
                Me._BoardActionFlag = "N"
            Else
                Me._BoardActionFlag = Value
            End If

        End Set
    End Property

    Public Property BoardActionDate() As Date
        Get
            Return Me._BoardActionDate
        End Get
        Set(ByVal Value As Date)
            Try
                Me._BoardActionDate = Value
            Catch
                Me._BoardActionDate = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
            End Try

        End Set
    End Property

    Public Property BoardAgendaItem() As String
        Get
            Return Me._BoardAgendaItem
        End Get
        Set(ByVal Value As String)
            Me._BoardAgendaItem = Value
        End Set
    End Property

    Public Property BoardApprovalUser() As String
        Get
            Return Me._BoardApprovalUser
        End Get
        Set(ByVal Value As String)
            Me._BoardApprovalUser = Value
        End Set
    End Property
    Public Property BoardHasMessage() As Boolean
        Get
            Return Me._BoardHasMessage
        End Get
        Set(ByVal Value As Boolean)
            Me._BoardHasMessage = Value
        End Set
    End Property

    Public Property BoardMessage() As String
        Get
            Return Me._BoardMessage
        End Get
        Set(ByVal Value As String)
            Me._BoardMessage = Value
        End Set
    End Property

    Public Property BudgetActionFlag() As String
        Get
            Return Me._BudgetActionFlag
        End Get
        Set(ByVal Value As String)
            ' Uses the same rule as BoardActionFlag: a blank value becomes "N", and anything else
            ' is stored as given.
            If Value.Trim = "" Then
                Me._BudgetActionFlag = "N"
            Else
                Me._BudgetActionFlag = Value
            End If

        End Set
    End Property

#End Region

End Class
