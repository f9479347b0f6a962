' Stands in for the framework's fixed-width record conversion behind the Databases record types
' (GetSize, FromString, AsString). Each record type declares its layout once, as a list of text
' rows "Property Kind Width [xCount]"; this class turns a record into its fixed-width text and back.
'
' Kinds:  S  text, padded on the right with spaces (cut at the width)
'         N  whole number, right-aligned, padded on the left with zeros ("-" first when negative)
'         D  decimal number with a fixed number of decimals, written "Width.Decimals" (e.g. D 16.2),
'            right-aligned with spaces, the point written out (invariant culture)
'         T  date, 8 characters yyyyMMdd; an empty date (Date.MinValue, 12/31/1899 or the date
'            picker's ZERO_DATE) is written 00000000 and read back as ZERO_DATE
' "xCount" after the width makes the field an array of Count such items, stored one after the other.
' The same layout serves every server data type ("QDBI" and "MPE").

Imports System.Globalization
Imports System.Reflection
Imports System.Text

Namespace TELTANORSystem.Databases

    Public NotInheritable Class RecordLayout

        ''' <summary>The value the records use for "no date": the date picker's ZERO_DATE.</summary>
        Public Shared ReadOnly Property ZeroDate As Date
            Get
                Return TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
            End Get
        End Property

        Private Class FieldSpec
            Public Name As String
            Public Kind As Char
            Public Width As Integer
            Public Decimals As Integer
            Public Count As Integer     ' 0 = a single value, else the array length
            Public Info As PropertyInfo
            Public ReadOnly Property TotalWidth As Integer
                Get
                    Return Width * Math.Max(Count, 1)
                End Get
            End Property
        End Class

        Private ReadOnly _type As Type
        Private ReadOnly _fields As New List(Of FieldSpec)
        Private ReadOnly _size As Integer

        Public Sub New(ByVal recordType As Type, ByVal ParamArray rows() As String)
            _type = recordType
            For Each row As String In rows
                Dim parts() As String = row.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                Dim f As New FieldSpec With {.Name = parts(0), .Kind = Char.ToUpperInvariant(parts(1)(0))}
                Dim widthText As String = parts(2)
                If widthText.Contains(".") Then
                    f.Width = CInt(widthText.Split("."c)(0))
                    f.Decimals = CInt(widthText.Split("."c)(1))
                Else
                    f.Width = CInt(widthText)
                End If
                If parts.Length > 3 Then f.Count = CInt(parts(3).TrimStart("x"c, "X"c))
                f.Info = recordType.GetProperty(f.Name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                If f.Info Is Nothing Then Throw New ArgumentException(recordType.Name & " has no property " & f.Name)
                _fields.Add(f)
                _size += f.TotalWidth
            Next
        End Sub

        ''' <summary>Length of the record's text.</summary>
        Public ReadOnly Property Size As Integer
            Get
                Return _size
            End Get
        End Property

        ''' <summary>The record's fixed-width text (Size characters).</summary>
        Public Function Write(ByVal record As Object) As String
            Dim sb As New StringBuilder(_size)
            For Each f As FieldSpec In _fields
                Dim value As Object = f.Info.GetValue(record)
                If f.Count = 0 Then
                    sb.Append(Format(f, value))
                Else
                    Dim items As Array = TryCast(value, Array)
                    For i As Integer = 0 To f.Count - 1
                        Dim item As Object = Nothing
                        If items IsNot Nothing AndAlso i < items.Length Then item = items.GetValue(i)
                        sb.Append(Format(f, item))
                    Next
                End If
            Next
            Return sb.ToString
        End Function

        ''' <summary>A new record (boxed) filled from the text; missing text counts as blanks.</summary>
        Public Function Read(ByVal text As String) As Object
            If text Is Nothing Then text = ""
            If text.Length < _size Then text = text.PadRight(_size)
            ' Held as ValueType: Visual Basic copies a boxed structure whenever it passes an Object
            ' on, so an Object variable would let SetValue fill a copy.
            Dim record As ValueType = CType(Activator.CreateInstance(_type), ValueType)
            Dim pos As Integer = 0
            For Each f As FieldSpec In _fields
                If f.Count = 0 Then
                    f.Info.SetValue(record, Parse(f, text.Substring(pos, f.Width)))
                    pos += f.Width
                Else
                    Dim items As Array = Array.CreateInstance(f.Info.PropertyType.GetElementType(), f.Count)
                    For i As Integer = 0 To f.Count - 1
                        items.SetValue(Parse(f, text.Substring(pos, f.Width)), i)
                        pos += f.Width
                    Next
                    f.Info.SetValue(record, items)
                End If
            Next
            Return record
        End Function

        Private Shared Function Format(ByVal f As FieldSpec, ByVal value As Object) As String
            Select Case f.Kind
                Case "N"c
                    Dim n As Long = 0
                    If value IsNot Nothing AndAlso Not (TypeOf value Is String AndAlso CStr(value).Trim = "") Then n = CLng(value)
                    Dim digits As String = Math.Abs(n).ToString(CultureInfo.InvariantCulture)
                    If n < 0 Then Return Fit("-" & digits.PadLeft(f.Width - 1, "0"c), f.Width, True)
                    Return Fit(digits.PadLeft(f.Width, "0"c), f.Width, True)
                Case "D"c
                    Dim d As Decimal = 0D
                    If value IsNot Nothing AndAlso Not (TypeOf value Is String AndAlso CStr(value).Trim = "") Then d = CDec(value)
                    d = Math.Round(d, f.Decimals, MidpointRounding.AwayFromZero)
                    Return Fit(d.ToString("F" & f.Decimals.ToString, CultureInfo.InvariantCulture).PadLeft(f.Width), f.Width, True)
                Case "T"c
                    Dim dt As Date = Date.MinValue
                    If TypeOf value Is Date Then
                        dt = CDate(value)
                    ElseIf value IsNot Nothing AndAlso IsDate(value) Then
                        dt = CDate(value)
                    End If
                    If IsEmptyDate(dt) Then Return New String("0"c, f.Width)
                    Return Fit(dt.ToString("yyyyMMdd", CultureInfo.InvariantCulture), f.Width, False)
                Case Else
                    Dim s As String = If(value Is Nothing, "", CStr(value))
                    Return Fit(s, f.Width, False)
            End Select
        End Function

        Private Shared Function Parse(ByVal f As FieldSpec, ByVal text As String) As Object
            Select Case f.Kind
                Case "N"c
                    Dim n As Long
                    Long.TryParse(text.Trim, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, n)
                    Return Convert.ChangeType(n, ElementType(f))
                Case "D"c
                    Dim d As Decimal
                    Decimal.TryParse(text.Trim, NumberStyles.Number, CultureInfo.InvariantCulture, d)
                    Return Convert.ChangeType(d, ElementType(f))
                Case "T"c
                    Dim dt As Date
                    If text.Trim.Trim("0"c) = "" OrElse Not Date.TryParseExact(text.Trim, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then
                        dt = ZeroDate
                    End If
                    Return dt
                Case Else
                    Return text
            End Select
        End Function

        Private Shared Function ElementType(ByVal f As FieldSpec) As Type
            If f.Count > 0 Then Return f.Info.PropertyType.GetElementType()
            Return f.Info.PropertyType
        End Function

        Private Shared Function IsEmptyDate(ByVal dt As Date) As Boolean
            Return dt = Date.MinValue OrElse dt = ZeroDate OrElse dt = #12/31/1899#
        End Function

        ''' <summary>Cuts or pads to the width (numbers keep their right end, text its left end).</summary>
        Private Shared Function Fit(ByVal s As String, ByVal width As Integer, ByVal rightAlign As Boolean) As String
            If s.Length > width Then
                If rightAlign Then Return s.Substring(s.Length - width)
                Return s.Substring(0, width)
            End If
            If rightAlign Then Return s.PadLeft(width)
            Return s.PadRight(width)
        End Function

    End Class

End Namespace
