' Exposes the requisition header to callers as typed properties whose values live in four backing
' stores: the requisition header record _POReqHeader, the purchase-order header _POHeaderRec, the
' _GLPLRecord terms record, and the _ReqMessRecord message array. Nearly every getter runs inside
' Try and turns any exception into an empty string or the default Date, so a missing or malformed
' backing record reads as blank rather than failing. Several setters normalize input by
' zero-padding, flag coercion or numeric conversion before storing it. Vendor and date properties
' choose their backing record from Mode, IsRemoteRequisition, the remote-entry user setting and
' the PoNo value, so those must be settled before the properties are written. The discount setter
' also updates the _DLXRecord line array, and the message setters can append to _ReqMessRecord
' using District, Year and ReqNumber, so those three should be set before a message is first
' written.
Imports System.Data.SqlClient
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports UserSecurityManager.USERSEC_GUIPURCH
Imports TELTANORSystem.UserSecurityManager
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS

Partial Public Class Requisition
        Implements ICloneable



#Region "BEGIN REQUISITION HEADER PROPERTIES"

#Region "Requisition Header"

        ''' <summary>
        ''' Hides the stores number unless it is numerically positive: "000042" reads back
        ''' unchanged, "000000" reads as "", and a non-numeric value makes CInt throw, which the
        ''' Catch turns into "".
        ''' </summary>
        Public Property StoresNumber() As String
            Get
                Try
                    If CInt(_POReqHeader.SoNo) > 0 Then
                        Return _POReqHeader.SoNo
                    Else
                        Return ""
                    End If
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                ' Left-pads with the character '0' to at least six characters, so "42" is stored
                ' as "000042"; PadLeft never truncates, so a seven-character value is stored as
                ' is.
                _POReqHeader.SoNo = Value.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48))

            End Set
        End Property
        Public Property SubmittedBy() As String
            Get
                Try
                    Return _POReqHeader.Requestor
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                _POReqHeader.Requestor = Value
            End Set
        End Property
        ''' <summary>
        ''' Remote requisitions always read as "" and ignore writes, so the released state is only
        ''' meaningful for non-remote requisitions.
        ''' </summary>
        Public Property ReleasedFlag() As String
            Get
                Try
                    If IsRemoteRequisition = True Then
                        Return ""
                    End If
                    Return _POReqHeader.ReleasedFlag
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                If IsRemoteRequisition = False Then
                    ' PadRight(1) turns an empty string into a single space, which then fails the
                    ' "Y" test below; the result is that any value other than exactly "Y",
                    ' including "", "Yes" or " ", is stored as "N".
                    _POReqHeader.ReleasedFlag = Value.PadRight(1, Global.Microsoft.VisualBasic.ChrW(32))
                    If _POReqHeader.ReleasedFlag <> "Y" Then
                        _POReqHeader.ReleasedFlag = "N"
                    End If
                End If

            End Set
        End Property
        ''' <summary>
        ''' Returns the default Date value if reading the header throws; callers cannot tell that
        ''' from a real stored date.
        ''' </summary>
        Public Property DeliveryDate() As Date
            Get
                Try
                    Return _POReqHeader.RequiredDeliveryDate
                Catch E As System.Exception
                    Return #12:00:00 AM#
                End Try
            End Get
            Set(ByVal Value As Date)

                _POReqHeader.RequiredDeliveryDate = Value
            End Set
        End Property
        Public Property Buyer() As String
            Get
                Try
                    Return _POReqHeader.BuyerCode
                Catch e As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                ' Any exception raised while assigning the buyer code leaves the field set to ""
                ' instead of propagating.
                Try
                    _POReqHeader.BuyerCode = Value
                Catch e As System.Exception
                    _POReqHeader.BuyerCode = ""
                End Try
            End Set
        End Property

        '*******************************************************
        'added 9/14/01 to turn remote entry from purchasing
        'this property gets/sets the vendor numbers from the correct table
        '*******************************************************
        Public Property Vendor() As String
            Get
                ' The vendor comes from the requisition header's remote fields only for a remote
                ' requisition whose PoNo is "000000"; every other case, including every non-remote
                ' one, reads the PO header's PohxVeNo.
                Try
                    If IsRemoteRequisition = True Then
                        If _POReqHeader.PoNo = "000000" Then
                            Return _POReqHeader.RemoteVeNo
                        Else
                            Return _POHeaderRec.PohxVeNo
                        End If
                    Else
                        Return _POHeaderRec.PohxVeNo
                    End If
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                ' In add mode the target record depends only on IsRemoteRequisition, without the
                ' PoNo check used in other modes, so Mode and IsRemoteRequisition must be set
                ' before the vendor is assigned or the number lands in the other record.
                If Mode = DATA_FORM_MODE.ADD_MODE Then
                    If IsRemoteRequisition = True Then
                        _POReqHeader.RemoteVeNo = Value.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48))
                    Else
                        _POHeaderRec.PohxVeNo = Value.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48))
                    End If
                Else
                    ' Outside add mode the write follows the same rule as the getter, so a value
                    ' written here reads back from the same field.
                    If IsRemoteRequisition = True Then
                        If _POReqHeader.PoNo = "000000" Then
                            _POReqHeader.RemoteVeNo = Value.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48))
                        Else
                            _POHeaderRec.PohxVeNo = Value.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48))
                        End If
                    Else
                        _POHeaderRec.PohxVeNo = Value.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48))
                    End If
                End If
            End Set
        End Property
        '*******************************************************
        'added 9/14/01 to turn remote entry from purchasing
        'this property gets/sets the vendor address number from the correct table
        '*******************************************************
        Public Property VendorAddrNumber() As String
            Get
                ' Uses the same record-selection rule as Vendor, so the vendor number and its
                ' address number always come from the same record for a given state.
                Try
                    If IsRemoteRequisition = True Then
                        If _POReqHeader.PoNo = "000000" Then
                            Return _POReqHeader.RemoteVeAddrNo
                        Else
                            Return _POHeaderRec.PohxVeAddrNo
                        End If
                    Else
                        Return _POHeaderRec.PohxVeAddrNo
                    End If
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                If Mode = DATA_FORM_MODE.ADD_MODE Then
                    If IsRemoteRequisition = True Then
                        ' Address numbers are zero-padded to two characters, so "3" is stored as
                        ' "03"; longer values are kept whole.
                        _POReqHeader.RemoteVeAddrNo = Value.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48))
                    Else
                        _POHeaderRec.PohxVeAddrNo = Value.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48))
                    End If
                Else
                    If IsRemoteRequisition = True Then
                        If _POReqHeader.PoNo = "000000" Then
                            _POReqHeader.RemoteVeAddrNo = Value.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48))
                        Else
                            _POHeaderRec.PohxVeAddrNo = Value.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48))
                        End If
                    Else
                        _POHeaderRec.PohxVeAddrNo = Value.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48))
                    End If
                End If
            End Set
        End Property
        '*******************************************************
        'added 9/14/01 to turn remote entry from purchasing
        'this property gets/sets the PO_HEADER.PohxDate/REQ_HEADER.RemoteDate
        'from the correct table
        Public Property RemoteDate() As Date
            Get
                ' Unlike Vendor, add mode picks the record from the signed-in user's
                ' RemoteEntryUser permission rather than IsRemoteRequisition, and other modes look
                ' only at PoNo regardless of whether the requisition is remote.
                Try
                    If Mode = DATA_FORM_MODE.ADD_MODE Then
                        If modGlobal._USERSEC_GUIPURCH.RemoteEntryUser = True Then
                            Return _POReqHeader.RemoteDate
                        Else
                            Return _POHeaderRec.PohxDate
                        End If
                    Else
                        ' Outside add mode a PoNo of "000000" routes to the requisition header's
                        ' RemoteDate, and any other PoNo routes to the PO header's PohxDate.
                        If _POReqHeader.PoNo = "000000" Then
                            Return _POReqHeader.RemoteDate
                        Else
                            Return _POHeaderRec.PohxDate
                        End If
                    End If
                Catch E As System.Exception
                    Return #12:00:00 AM#
                End Try
            End Get
            Set(ByVal Value As Date)
                ' Mirrors the getter's branching exactly so a written date reads back from the
                ' same field in the same mode.
                If Mode = DATA_FORM_MODE.ADD_MODE Then
                    If modGlobal._USERSEC_GUIPURCH.RemoteEntryUser = True Then
                        _POReqHeader.RemoteDate = Value
                    Else
                        _POHeaderRec.PohxDate = Value
                    End If
                Else
                    If _POReqHeader.PoNo = "000000" Then
                        _POReqHeader.RemoteDate = Value
                    Else
                        _POHeaderRec.PohxDate = Value
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the tax percentage as display text, with formatting delegated to a throwaway
        ''' money text box control configured for three decimal places, no commas, no dollar sign
        ''' and no negatives; any failure yields "".
        ''' </summary>
        Public Property Tax() As String
            Get
                Try
                    Dim TempMoneyObject As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
                    With TempMoneyObject
                        .AllowNegativeNumbers = False
                        .DisplayCommas = False
                        .DisplayDollarSign = False
                        .DisplayZeroWhenEmpty = False
                        .MoneyPrecision = 3
                    End With
                    ' The control formats whatever text it is given, so the stored double is
                    ' handed to it through ToString and the formatted string is read back from
                    ' FormattedValue.
                    TempMoneyObject.Text = _POReqHeader.TaxPct.ToString()
                    Return TempMoneyObject.FormattedValue()
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                Try

                    ' CDbl throws for empty or non-numeric text, so "" or "abc" store 0 rather
                    ' than leaving the previous percentage in place.
                    _POReqHeader.TaxPct = CDbl(Value)
                Catch E As System.Exception
                    _POReqHeader.TaxPct = CDbl(0)
                End Try
            End Set
        End Property



        ''' <summary>
        ''' Formats the header discount the same way Tax does, but falls back to "0.000" instead of
        ''' "" when formatting throws.
        ''' </summary>
        Public Property Discount() As String
            Get
                Try
                    Dim TempMoneyObject As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
                    With TempMoneyObject
                        .AllowNegativeNumbers = False
                        .DisplayCommas = False
                        .DisplayDollarSign = False
                        .DisplayZeroWhenEmpty = False
                        .MoneyPrecision = 3
                    End With
                    TempMoneyObject.Text = _POReqHeader.DiscountPct.ToString()
                    Return TempMoneyObject.FormattedValue()
                Catch E As System.Exception
                    Return "0.000"
                End Try
            End Get
            Set(ByVal Value As String)
                ' An unparseable value stores 0, and the line update below then still runs with
                ' that 0, clearing the discount on every affected line.
                Try

                    _POReqHeader.DiscountPct = CDbl(Value)
                Catch E As System.Exception
                    _POReqHeader.DiscountPct = CDbl(0)
                End Try
                ' Pushes the header discount down to the line records so that lines following the
                ' header discount stay consistent with it; lines with any other flag keep their
                ' own discount.
                Try
                    Dim intcounter As Integer
                    intcounter = 0
                    If Not IsNothing(_DLXRecord) Then
                        For intcounter = 0 To UBound(_DLXRecord)
                            ' Only lines whose trimmed DiscountFlag is exactly "G" take the header
                            ' percentage; with a null line array this block is skipped.
                            If _DLXRecord(intcounter).DiscountFlag.Trim = "G" Then

                                _DLXRecord(intcounter).DiscountPct = _POReqHeader.DiscountPct
                                ' Discount amount is price times quantity times percent over 100,
                                ' rounded to two places with midpoints going away from zero; for
                                ' example price 12.50, quantity 4 and 10 percent gives 12.5 × 4 ×
                                ' 0.10 = 5.00.
                                _DLXRecord(intcounter).DiscountAmt = Math.Round(_DLXRecord(intcounter).Price * _DLXRecord(intcounter).Quantity * (_POReqHeader.DiscountPct / 100), 2, MidpointRounding.AwayFromZero)
                            End If
                        Next
                    End If
                Catch e As System.Exception

                End Try
            End Set
        End Property
        Public Property Control() As String
            Get
                Try
                    Return _POReqHeader.ControlNo
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                Try

                    _POReqHeader.ControlNo = Value
                Catch E As System.Exception
                    _POReqHeader.ControlNo = ""
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Parameterized property: by default the warehouse is hidden unless the stores number is
        ''' positive, using the same test as StoresNumber; passing True returns the stored warehouse
        ''' regardless.
        ''' </summary>
        Public Property Warehouse(Optional ByVal OverrideNoStoresNumber As Boolean = False) As String
            Get
                Try
                    If OverrideNoStoresNumber = True Then
                        Return _POReqHeader.WarehouseNo
                    End If
                    ' A non-numeric SoNo makes CInt throw, which is caught below and also reads as
                    ' "".
                    If CInt(_POReqHeader.SoNo) > 0 Then
                        Return _POReqHeader.WarehouseNo
                    Else
                        Return ""
                    End If
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                ' The setter is not gated by the stores number, so a warehouse can be stored while
                ' the getter still reports "".
                Try

                    _POReqHeader.WarehouseNo = Value
                Catch E As System.Exception
                    _POReqHeader.WarehouseNo = ""
                End Try
            End Set
        End Property
        Public Property POType() As String
            Get
                Try
                    Return _POReqHeader.PoType
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                _POReqHeader.PoType = Value
            End Set
        End Property
        Public Property Commodity() As String
            Get
                Try
                    Return _POReqHeader.CommodityCode
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                _POReqHeader.CommodityCode = Value
            End Set
        End Property
        ''' <summary>
        ''' Terms, FOB, the routing group and the misc fields live on the _GLPLRecord rather than on
        ''' the requisition header.
        ''' </summary>
        Public Property Terms() As String
            Get
                Try
                    Return _GLPLRecord.GlplTerms
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                _GLPLRecord.GlplTerms = Value
            End Set
        End Property
        Public Property FOB() As String
            Get
                Try
                    Return _GLPLRecord.GlplFob
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                _GLPLRecord.GlplFob = Value
            End Set
        End Property
        ''' <summary>
        ''' When routing is disabled the group always reads as "" and writes are discarded, so a
        ''' group set before routing is enabled is lost.
        ''' </summary>
        Public Property RoutingGroup() As String
            Get
                Try
                    If booRoutingEnabled = True Then
                        ' A Nothing group is reported as "" so callers never receive a null string
                        ' from this property.
                        If IsNothing(_GLPLRecord.GlplGroup) Then
                            Return ""
                        Else
                            Return _GLPLRecord.GlplGroup
                        End If
                    Else
                        Return ""
                    End If
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                If booRoutingEnabled = True Then

                    _GLPLRecord.GlplGroup = Value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the default Date value if the terms record cannot be read, the same fallback as
        ''' the other date properties.
        ''' </summary>
        Public Property MiscDate() As Date
            Get
                Try
                    Return _GLPLRecord.GlplMiscDate
                Catch E As System.Exception
                    Return #12:00:00 AM#
                End Try
            End Get
            Set(ByVal Value As Date)

                _GLPLRecord.GlplMiscDate = Value
            End Set
        End Property
        Public Property MiscText() As String
            Get
                Try
                    Return _GLPLRecord.GlplMisc
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)

                _GLPLRecord.GlplMisc = Value
            End Set
        End Property
        ''' <summary>
        ''' Header messages are rows in _ReqMessRecord identified by a trimmed Kind of "F" and a
        ''' SeqNo of "01", "02" or "03"; this property handles sequence "01".
        ''' </summary>
        Public Property BegMessage1() As String
            Get
                Try
                    If IsNothing(_ReqMessRecord) Then
                        Return ""
                    End If
                    Dim intcounter As Integer
                    intcounter = 0
                    For intcounter = 0 To UBound(_ReqMessRecord)
                        ' And evaluates both operands, so a record whose Kind is Nothing throws
                        ' here and the getter returns "" even if a later record would match; the
                        ' first matching record wins.
                        If (_ReqMessRecord(intcounter).Kind.Trim = "F" And _ReqMessRecord(intcounter).SeqNo = "01") Then
                            Return _ReqMessRecord(intcounter).MsgId
                        End If
                    Next
                    Return ""
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                ' Updates every existing "F"/"01" record, not just the first, and only appends a
                ' new record when none was found and the value is not blank.
                Try
                    Dim intcounter As Integer = 0
                    Dim blnFound As Boolean = False
                    If Not IsNothing(_ReqMessRecord) Then
                        For intcounter = 0 To UBound(_ReqMessRecord)
                            If (_ReqMessRecord(intcounter).Kind.Trim = "F" And _ReqMessRecord(intcounter).SeqNo = "01") Then
                                blnFound = True
                                _ReqMessRecord(intcounter).MsgId = Value
                            End If
                        Next
                    End If
                    ' A blank value never creates a record, so clearing a message leaves any
                    ' existing record in place with a blank MsgId rather than removing it.
                    If Value.Trim <> "" Then
                        If blnFound = False Then
                            Dim intlastindex As Integer = 0
                            If Not IsNothing(_ReqMessRecord) Then
                                ' With an empty array the new index is 0, and ReDim Preserve then
                                ' creates a one-element array; otherwise the array grows by one
                                ' slot at the end.
                                intlastindex = UBound(_ReqMessRecord) + 1
                            End If
                            ReDim Preserve _ReqMessRecord(intlastindex)
                            ' The new record is keyed to the current District, Year and ReqNumber
                            ' with line "0000", so those must already hold their final values when
                            ' the first message is written.
                            Dim objmessage As New PO_REQ_MSG("Initialize")
                            With objmessage
                                .RefDist = District
                                .RefYear = Year
                                .PrNo = ReqNumber
                                .LineNo = "0000"
                                .Tag = " "
                                .Kind = "F"
                                .SeqNo = "01"
                                .MsgId = Value
                            End With
                            'insert at end of array
                            _ReqMessRecord(intlastindex) = objmessage
                        End If
                    End If
                Catch e As System.Exception

                End Try
            End Set
        End Property
        ''' <summary>
        ''' Same lookup, update and append rules as BegMessage1, applied to the "F" record with
        ''' SeqNo "02".
        ''' </summary>
        Public Property BegMessage2() As String
            Get
                Try
                    If IsNothing(_ReqMessRecord) Then
                        Return ""
                    End If
                    Dim intcounter As Integer
                    intcounter = 0
                    For intcounter = 0 To UBound(_ReqMessRecord)
                        If (_ReqMessRecord(intcounter).Kind.Trim = "F" And _ReqMessRecord(intcounter).SeqNo = "02") Then
                            Return _ReqMessRecord(intcounter).MsgId
                        End If
                    Next
                    Return ""
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                ' As with message 1, all matching "02" records are overwritten and a new one is
                ' appended only when the value is non-blank and no match exists.
                Try
                    Dim intcounter As Integer = 0
                    Dim blnFound As Boolean = False
                    If Not IsNothing(_ReqMessRecord) Then
                        For intcounter = 0 To UBound(_ReqMessRecord)
                            If (_ReqMessRecord(intcounter).Kind.Trim = "F" And _ReqMessRecord(intcounter).SeqNo = "02") Then
                                blnFound = True
                                _ReqMessRecord(intcounter).MsgId = Value
                            End If
                        Next
                    End If
                    If Value.Trim <> "" Then
                        If blnFound = False Then
                            Dim intlastindex As Integer = 0
                            If Not IsNothing(_ReqMessRecord) Then
                                intlastindex = UBound(_ReqMessRecord) + 1
                            End If
                            ReDim Preserve _ReqMessRecord(intlastindex)
                            Dim objmessage As New PO_REQ_MSG("Initialize")
                            With objmessage
                                .RefDist = District
                                .RefYear = Year
                                .PrNo = ReqNumber
                                .LineNo = "0000"
                                .Tag = " "
                                .Kind = "F"
                                .SeqNo = "02"
                                .MsgId = Value
                            End With
                            'insert at end of array
                            _ReqMessRecord(intlastindex) = objmessage
                        End If
                    End If
                Catch e As System.Exception

                End Try
            End Set
        End Property
        ''' <summary>
        ''' Same lookup, update and append rules as BegMessage1, applied to the "F" record with
        ''' SeqNo "03".
        ''' </summary>
        Public Property BegMessage3() As String
            Get
                Try
                    If IsNothing(_ReqMessRecord) Then
                        Return ""
                    End If
                    Dim intcounter As Integer
                    intcounter = 0
                    For intcounter = 0 To UBound(_ReqMessRecord)
                        If (_ReqMessRecord(intcounter).Kind.Trim = "F" And _ReqMessRecord(intcounter).SeqNo = "03") Then
                            Return _ReqMessRecord(intcounter).MsgId
                        End If
                    Next
                    Return ""
                Catch E As System.Exception
                    Return ""
                End Try
            End Get
            Set(ByVal Value As String)
                ' A Nothing value makes Value.Trim throw after any matching records were already
                ' updated, and the Catch swallows it, so those updates stand and nothing is
                ' appended.
                Try
                    Dim intcounter As Integer = 0
                    Dim blnFound As Boolean = False
                    If Not IsNothing(_ReqMessRecord) Then
                        For intcounter = 0 To UBound(_ReqMessRecord)
                            If (_ReqMessRecord(intcounter).Kind.Trim = "F" And _ReqMessRecord(intcounter).SeqNo = "03") Then
                                blnFound = True
                                _ReqMessRecord(intcounter).MsgId = Value
                            End If
                        Next
                    End If
                    If Value.Trim <> "" Then
                        If blnFound = False Then
                            Dim intlastindex As Integer = 0
                            If Not IsNothing(_ReqMessRecord) Then
                                intlastindex = UBound(_ReqMessRecord) + 1
                            End If
                            ReDim Preserve _ReqMessRecord(intlastindex)
                            Dim objmessage As New PO_REQ_MSG("Initialize")
                            With objmessage
                                .RefDist = District
                                .RefYear = Year
                                .PrNo = ReqNumber
                                .LineNo = "0000"
                                .Tag = " "
                                .Kind = "F"
                                .SeqNo = "03"
                                .MsgId = Value
                            End With
                            'insert at end of array
                            _ReqMessRecord(intlastindex) = objmessage
                        End If
                    End If
                Catch e As System.Exception

                End Try
            End Set
        End Property


#End Region
#End Region


    End Class
