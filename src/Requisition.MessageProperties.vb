' Exposes requisition message text, misc fields, account classes and line-item details as
' properties over arrays and records shared across the Requisition partial class. Message
' properties scan _ReqMessRecord for a record with a given Kind ("F" for the BegMessage
' properties, "L" for the EndMessage properties) and a two-digit SeqNo. They read its MsgId, or on
' set overwrite every match or append a new PO_REQ_MSG stamped with District, Year and ReqNumber.
' Item properties index _DLXRecord by array position and treat Status "D" as deleted. Most getters
' swallow exceptions and return a default such as "" or 0.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports System.Data.SqlClient
Imports TELTANORSystem
Imports System.Math
Imports QSSNETShared

Partial Public Class Requisition
    Implements System.ICloneable

#Region "Public Constants"


#End Region

#Region "Internal Constants"
#End Region

#Region "Private Constants"
#End Region

#Region "Private Enumerators"
#End Region

#Region "Public Enumerators"
#End Region

#Region "Public Record Layouts"
#End Region

#Region "Internal Record Layouts"
#End Region

#Region "Private Record Layouts"
#End Region

#Region "Data Table Arrays"
#End Region

#Region "Public Class Objects"
#End Region

#Region "Internal Class Objects"
#End Region

#Region "Private Class Objects"
#End Region

#Region "Public Variables"


#End Region

#Region "Internal Variables"
#End Region

#Region "Private Variables"
#End Region

#Region "Error Handling Variables"
#End Region

#Region "Object Constructors"

#End Region

#Region "Object Destructors"

#End Region

#Region "Required Properties"


#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Returns the MsgId of the first record whose trimmed Kind is "F" and whose SeqNo is exactly
    ''' "04". SeqNo is not trimmed, so a stored "4" or " 4" never matches. Returns "" when the array
    ''' is Nothing, when nothing matches, or on any error.
    ''' </summary>
    Public Property BegMessage4() As String
        Get
            Try


                ' UBound on a Nothing array would throw, so the empty case is answered before the
                ' loop.
                If IsNothing(_ReqMessRecord) Then
                    Return ""
                End If


                For intx = 0 To UBound(_ReqMessRecord, 1)
                    If _ReqMessRecord(intx).Kind.Trim = "F" AndAlso _ReqMessRecord(intx).SeqNo = "04" Then
                        Return _ReqMessRecord(intx).MsgId()
                    End If
                Next intx
                Return ""

            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(value As String)
            ' Updates existing message records in place and adds a new one only when needed. The
            ' rest of the class sees the change through the shared _ReqMessRecord array.
            Try

                Dim intx As Integer = 0
                Dim found As Boolean = False

                If Not IsNothing(_ReqMessRecord) Then


                    ' There is no Exit For, so if duplicates exist every matching record receives
                    ' the new value, while the getter only ever reads the first one.
                    For intx = 0 To UBound(_ReqMessRecord, 1)
                        If _ReqMessRecord(intx).Kind.Trim = "F" AndAlso _ReqMessRecord(intx).SeqNo = "04" Then
                            found = True
                            _ReqMessRecord(intx).MsgId() = value
                        End If
                    Next intx

                End If

                ' A blank value with no existing record adds nothing. A blank value with an
                ' existing record only blanks its MsgId and leaves the row in the array.
                If value.Trim <> "" AndAlso found = False Then
                    Dim pointer As Integer = 0

                    If Not IsNothing(_ReqMessRecord) Then
                        ' The new slot goes after the current last index: with records at 0..2,
                        ' pointer is 3. When the array is Nothing, pointer stays 0 and ReDim
                        ' Preserve creates a one-element array.
                        pointer = UBound(_ReqMessRecord, 1) + 1
                    End If

                    ReDim Preserve _ReqMessRecord(pointer)

                    ' New rows take their keys from District, Year and ReqNumber at the moment of
                    ' the set, so those should already hold the requisition's values. LineNo is
                    ' "0000" and Tag is a single space.
                    Dim newrow As New PO_REQ_MSG("Initialize")
                    newrow.RefDist() = District()
                    newrow.RefYear() = Year()
                    newrow.PrNo() = ReqNumber()
                    newrow.LineNo() = "0000"
                    newrow.Tag() = " "
                    newrow.Kind() = "F"
                    newrow.SeqNo() = "04"
                    newrow.MsgId() = value
                    _ReqMessRecord(pointer) = newrow
                End If

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Same lookup as BegMessage4 but for Kind "F" with SeqNo "05". It returns the first match's
    ''' MsgId, or "" when none is found, the array is Nothing, or an error occurs.
    ''' </summary>
    Public Property BegMessage5() As String
        Get
            Try


                If IsNothing(_ReqMessRecord) Then
                    Return ""
                End If


                For intx = 0 To UBound(_ReqMessRecord, 1)
                    If _ReqMessRecord(intx).Kind.Trim = "F" AndAlso _ReqMessRecord(intx).SeqNo = "05" Then
                        Return _ReqMessRecord(intx).MsgId()
                    End If
                Next intx
                Return ""

            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(value As String)
            ' Same update-or-append logic as BegMessage4's setter. Every "F"/"05" record is
            ' overwritten, and a row is appended only for a non-blank value when none matched.
            Try

                Dim intx As Integer = 0
                Dim found As Boolean = False

                If Not IsNothing(_ReqMessRecord) Then


                    For intx = 0 To UBound(_ReqMessRecord, 1)
                        If _ReqMessRecord(intx).Kind.Trim = "F" AndAlso _ReqMessRecord(intx).SeqNo = "05" Then
                            found = True
                            _ReqMessRecord(intx).MsgId() = value
                        End If
                    Next intx

                End If

                If value.Trim <> "" AndAlso found = False Then
                    Dim pointer As Integer = 0

                    If Not IsNothing(_ReqMessRecord) Then
                        pointer = UBound(_ReqMessRecord, 1) + 1
                    End If

                    ReDim Preserve _ReqMessRecord(pointer)

                    Dim newrow As New PO_REQ_MSG("Initialize")
                    newrow.RefDist() = District()
                    newrow.RefYear() = Year()
                    newrow.PrNo() = ReqNumber()
                    newrow.LineNo() = "0000"
                    newrow.Tag() = " "
                    newrow.Kind() = "F"
                    newrow.SeqNo() = "05"
                    newrow.MsgId() = value
                    _ReqMessRecord(pointer) = newrow
                End If

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Reads the first record with trimmed Kind "L" and SeqNo exactly "01". Because Kind is trimmed
    ''' before comparing, a stored "L " matches, although rows added here store "L" unpadded.
    ''' </summary>
    Public Property EndMessage1() As String
        Get
            Try

                If IsNothing(_ReqMessRecord) Then
                    Return ""
                End If


                For intx = 0 To UBound(_ReqMessRecord, 1)
                    If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "01" Then
                        Return _ReqMessRecord(intx).MsgId()
                    End If
                Next intx
                Return ""

            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(value As String)
            ' Overwrites every "L"/"01" record, or appends one keyed to the current District, Year
            ' and ReqNumber when the value is non-blank and none exists. Any exception is
            ' swallowed, so a failed set leaves no trace.
            Try

                Dim intx As Integer = 0
                Dim found As Boolean = False

                If Not IsNothing(_ReqMessRecord) Then


                    For intx = 0 To UBound(_ReqMessRecord, 1)
                        If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "01" Then
                            found = True
                            _ReqMessRecord(intx).MsgId() = value
                        End If
                    Next intx

                End If

                If value.Trim <> "" AndAlso found = False Then
                    Dim pointer As Integer = 0

                    If Not IsNothing(_ReqMessRecord) Then
                        ' With an existing array of n records, the new row lands at index n and
                        ' earlier rows keep their positions.
                        pointer = UBound(_ReqMessRecord, 1) + 1
                    End If

                    ReDim Preserve _ReqMessRecord(pointer)

                    Dim newrow As New PO_REQ_MSG("Initialize")
                    newrow.RefDist() = District()
                    newrow.RefYear() = Year()
                    newrow.PrNo() = ReqNumber()
                    newrow.LineNo() = "0000"
                    newrow.Tag() = " "
                    newrow.Kind() = "L"
                    newrow.SeqNo() = "01"
                    newrow.MsgId() = value
                    _ReqMessRecord(pointer) = newrow
                End If

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Returns the MsgId of the first "L"/"02" record, or "" when none is found, the array is
    ''' Nothing, or an error occurs.
    ''' </summary>
    Public Property EndMessage2() As String
        Get
            Try

                If IsNothing(_ReqMessRecord) Then
                    Return ""
                End If


                For intx = 0 To UBound(_ReqMessRecord, 1)
                    If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "02" Then
                        Return _ReqMessRecord(intx).MsgId()
                    End If
                Next intx
                Return ""

            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(value As String)
            ' Update-or-append for Kind "L", SeqNo "02", following the same rules as the other
            ' message setters.
            Try

                Dim intx As Integer = 0
                Dim found As Boolean = False

                If Not IsNothing(_ReqMessRecord) Then


                    For intx = 0 To UBound(_ReqMessRecord, 1)
                        If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "02" Then
                            found = True
                            _ReqMessRecord(intx).MsgId() = value
                        End If
                    Next intx

                End If

                If value.Trim <> "" AndAlso found = False Then
                    Dim pointer As Integer = 0

                    If Not IsNothing(_ReqMessRecord) Then
                        pointer = UBound(_ReqMessRecord, 1) + 1
                    End If

                    ReDim Preserve _ReqMessRecord(pointer)

                    Dim newrow As New PO_REQ_MSG("Initialize")
                    newrow.RefDist() = District()
                    newrow.RefYear() = Year()
                    newrow.PrNo() = ReqNumber()
                    newrow.LineNo() = "0000"
                    newrow.Tag() = " "
                    newrow.Kind() = "L"
                    newrow.SeqNo() = "02"
                    newrow.MsgId() = value
                    _ReqMessRecord(pointer) = newrow
                End If

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Returns the MsgId of the first "L"/"03" record, or "" otherwise.
    ''' </summary>
    Public Property EndMessage3() As String
        Get
            Try

                If IsNothing(_ReqMessRecord) Then
                    Return ""
                End If


                For intx = 0 To UBound(_ReqMessRecord, 1)
                    If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "03" Then
                        Return _ReqMessRecord(intx).MsgId()
                    End If
                Next intx
                Return ""

            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(value As String)
            ' Update-or-append for Kind "L", SeqNo "03". A blank value never creates a record.
            Try

                Dim intx As Integer = 0
                Dim found As Boolean = False

                If Not IsNothing(_ReqMessRecord) Then


                    For intx = 0 To UBound(_ReqMessRecord, 1)
                        If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "03" Then
                            found = True
                            _ReqMessRecord(intx).MsgId() = value
                        End If
                    Next intx

                End If

                If value.Trim <> "" AndAlso found = False Then
                    Dim pointer As Integer = 0

                    If Not IsNothing(_ReqMessRecord) Then
                        pointer = UBound(_ReqMessRecord, 1) + 1
                    End If

                    ReDim Preserve _ReqMessRecord(pointer)

                    Dim newrow As New PO_REQ_MSG("Initialize")
                    newrow.RefDist() = District()
                    newrow.RefYear() = Year()
                    newrow.PrNo() = ReqNumber()
                    newrow.LineNo() = "0000"
                    newrow.Tag() = " "
                    newrow.Kind() = "L"
                    newrow.SeqNo() = "03"
                    newrow.MsgId() = value
                    _ReqMessRecord(pointer) = newrow
                End If

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Returns the MsgId of the first "L"/"04" record, or "" otherwise.
    ''' </summary>
    Public Property EndMessage4() As String
        Get
            Try

                If IsNothing(_ReqMessRecord) Then
                    Return ""
                End If


                For intx = 0 To UBound(_ReqMessRecord, 1)
                    If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "04" Then
                        Return _ReqMessRecord(intx).MsgId()
                    End If
                Next intx
                Return ""

            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(value As String)
            ' Update-or-append for Kind "L", SeqNo "04". Matches are updated in place, so their
            ' positions in _ReqMessRecord do not change.
            Try

                Dim intx As Integer = 0
                Dim found As Boolean = False

                If Not IsNothing(_ReqMessRecord) Then


                    For intx = 0 To UBound(_ReqMessRecord, 1)
                        If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "04" Then
                            found = True
                            _ReqMessRecord(intx).MsgId() = value
                        End If
                    Next intx

                End If

                If value.Trim <> "" AndAlso found = False Then
                    Dim pointer As Integer = 0

                    If Not IsNothing(_ReqMessRecord) Then
                        pointer = UBound(_ReqMessRecord, 1) + 1
                    End If

                    ReDim Preserve _ReqMessRecord(pointer)

                    Dim newrow As New PO_REQ_MSG("Initialize")
                    newrow.RefDist() = District()
                    newrow.RefYear() = Year()
                    newrow.PrNo() = ReqNumber()
                    newrow.LineNo() = "0000"
                    newrow.Tag() = " "
                    newrow.Kind() = "L"
                    newrow.SeqNo() = "04"
                    newrow.MsgId() = value
                    _ReqMessRecord(pointer) = newrow
                End If

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Returns the MsgId of the first "L"/"05" record, or "" otherwise.
    ''' </summary>
    Public Property EndMessage5() As String
        Get
            Try

                If IsNothing(_ReqMessRecord) Then
                    Return ""
                End If


                For intx = 0 To UBound(_ReqMessRecord, 1)
                    If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "05" Then
                        Return _ReqMessRecord(intx).MsgId()
                    End If
                Next intx
                Return ""

            Catch ex As Exception
                Return ""
            End Try
        End Get

        Set(value As String)
            ' Update-or-append for Kind "L", SeqNo "05", following the same rules as the other
            ' message setters.
            Try

                Dim intx As Integer = 0
                Dim found As Boolean = False

                If Not IsNothing(_ReqMessRecord) Then


                    For intx = 0 To UBound(_ReqMessRecord, 1)
                        If _ReqMessRecord(intx).Kind.Trim = "L" AndAlso _ReqMessRecord(intx).SeqNo = "05" Then
                            found = True
                            _ReqMessRecord(intx).MsgId() = value
                        End If
                    Next intx

                End If

                If value.Trim <> "" AndAlso found = False Then
                    Dim pointer As Integer = 0

                    If Not IsNothing(_ReqMessRecord) Then
                        pointer = UBound(_ReqMessRecord, 1) + 1
                    End If

                    ReDim Preserve _ReqMessRecord(pointer)

                    Dim newrow As New PO_REQ_MSG("Initialize")
                    newrow.RefDist() = District()
                    newrow.RefYear() = Year()
                    newrow.PrNo() = ReqNumber()
                    newrow.LineNo() = "0000"
                    newrow.Tag() = " "
                    newrow.Kind() = "L"
                    newrow.SeqNo() = "05"
                    newrow.MsgId() = value
                    _ReqMessRecord(pointer) = newrow
                End If

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Misc Program
    ''' </summary>
    Public Property MiscProgram() As String
        Get
            Try


                ' The getter trims the stored value, but the setter stores it untrimmed, so
                ' setting "  A " reads back as "A".
                If IsNothing(_MiscRecord.MiscProg) Then
                    Return ""
                End If

                Return _MiscRecord.MiscProg.Trim

            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            ' The setter has no Try, so any exception raised while assigning reaches the caller.
            _MiscRecord.MiscProg = value
        End Set
    End Property

    ''' <summary>
    ''' Misc Room
    ''' </summary>
    Public Property MiscRoom() As String
        Get
            Try


                ' Returns "" when MiscRoom is Nothing, otherwise the trimmed text, which can
                ' differ from what was set.
                If IsNothing(_MiscRecord.MiscRoom) Then
                    Return ""
                End If

                Return _MiscRecord.MiscRoom.Trim

            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            ' Stores the value as given, without trimming and without exception handling.
            _MiscRecord.MiscRoom = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the _holdAccounts array reference itself, not a copy. Assigning to its elements
    ''' through the result changes the array this class holds.
    ''' </summary>
    Public ReadOnly Property AccountClassInfo() As AccountClassLayout()
        Get
            Try
                Return _holdAccounts
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Each get builds a fresh DataTable through BuildAcctDataTable and returns Nothing if that
    ''' fails. A set hands the table to BuildUpdateAccounts with no Try, so its exceptions
    ''' propagate.
    ''' </summary>
    Public Property AccountClassDataTable() As DataTable
        Get
            Try
                Return BuildAcctDataTable()
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(value As DataTable)
            BuildUpdateAccounts(value)
        End Set

    End Property

#End Region

#Region "Public Name Lookup Tables"
#End Region

    ''' <summary>
    ''' Converts the item's LineNo text to an integer, which drops leading zeros: "0003" becomes
    ''' "3". Returns "" when the pointer is out of range, the array is Nothing, or LineNo is not
    ''' numeric.
    ''' </summary>
    Public ReadOnly Property ItemNumber(intItemPointer As Integer) As String
        Get

            Try
                Dim intSeq As Integer = CInt(_DLXRecord(intItemPointer).LineNo)
                Return intSeq.ToString
            Catch ex As Exception
                Return ""
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Returns the array index of the first item whose Status is not exactly "D". Returns 0 when
    ''' every item is deleted or the array is Nothing, which callers cannot tell apart from a real
    ''' first item at index 0.
    ''' </summary>
    Public ReadOnly Property FirstValidItem() As Integer
        Get
            Try

                ' The comparison is exact, so a Status of "D " with padding counts as not deleted.
                For intX = 0 To UBound(_DLXRecord, 1)
                    If _DLXRecord(intX).Status <> "D" Then
                        Return intX
                    End If
                Next


                Return 0

            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Scans the whole array and keeps the last non-deleted index. For statuses A, D, A, D the
    ''' result is 2. Returns 0 when all items are deleted or on error.
    ''' </summary>
    Public ReadOnly Property LastValidItem() As Integer
        Get
            Try
                Dim intlast As Integer = 0

                For intX = 0 To UBound(_DLXRecord, 1)
                    If _DLXRecord(intX).Status <> "D" Then
                        intlast = intX
                    End If
                Next


                Return intlast

            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Gives the item's 1-based position among non-deleted items, matched by ItemNo value rather
    ''' than array index. Example: ItemNo 1, 2, 3 with statuses "", "D", "" and pointer 2 gives
    ''' intLineSeq 3. Index 0 counts 1, index 1 is skipped, index 2 counts 2 and matches, so the
    ''' result is "2".
    ''' </summary>
    Public ReadOnly Property ItemSeqNumber(intItemPointer As Integer) As String
        Get

            Try
                Dim intSeq As Integer = 0
                Dim intLineSeq As Integer = CInt(_DLXRecord(intItemPointer).ItemNo)

                For intX = 0 To UBound(_DLXRecord, 1)
                    'Count the non-deleted items up to the matching item number, so the data table bound to the
                    '      grid stays intact and the 0 array item stays bound to the grid.
                    If _DLXRecord(intX).Status <> "D" Then
                        intSeq += 1
                    End If
                    ' The counter is updated before this test. For a deleted target, the result is
                    ' therefore the number of non-deleted items before it. With duplicate ItemNo
                    ' values the scan stops at the first one. If nothing matches, the result is
                    ' the count of all non-deleted items.
                    If CInt(_DLXRecord(intX).ItemNo) = intLineSeq Then
                        Exit For
                    End If
                Next

                Return intSeq.ToString
            Catch ex As Exception
                Return ""
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the item record's Kind field at the given array position. Only the getter
    ''' catches errors and returns "".
    ''' </summary>
    Public Property ItemPrint(intItemPointer As Integer) As String
        Get
            Try
                Return _DLXRecord(intItemPointer).Kind
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            _DLXRecord(intItemPointer).Kind = value
        End Set
    End Property

    ''' <summary>
    ''' Has no exception handling in either direction, so an out-of-range pointer or a Nothing array
    ''' throws to the caller.
    ''' </summary>
    Public Property ItemDiscountFlag(intItemPointer As Integer) As String
        Get
            Return _DLXRecord(intItemPointer).DiscountFlag
        End Get
        Set(value As String)
            _DLXRecord(intItemPointer).DiscountFlag = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns DiscountPct formatted by ToString with the current culture. It returns
    ''' "0.00" only when reading fails, such as for a bad pointer.
    ''' </summary>
    Public Property ItemDiscountPercent(intItemPointer As Integer) As String
        Get
            Try
                Return _DLXRecord(intItemPointer).DiscountPct.ToString

            Catch ex As Exception
                Return "0.00"
            End Try
        End Get
        Set(ByVal value As String)

            Try

                ' With Option Strict Off, the string is converted implicitly on assignment: "12.5"
                ' stores 12.5, while "" or "abc" fails to convert and falls to the Catch.
                _DLXRecord(intItemPointer).DiscountPct = value

            Catch ex As Exception

                ' Non-numeric input is stored as zero rather than rejected. If the pointer itself
                ' is invalid, this line throws again and the exception leaves the setter.
                _DLXRecord(intItemPointer).DiscountPct = 0.0#

            End Try

        End Set

    End Property

End Class
