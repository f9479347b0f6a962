' Stands in for the framework's CoreRoutines and the small helpers of TELTANORNetBase: fixed-width strings,
' four-digit years, form captions, and signed zoned numbers of the server's records.

Namespace TELTANORSystem.TELTANORNetBase

    Public Module CoreRoutines

        ''' <summary>
        ''' The text (or number) at exactly the length: left-aligned (filled on the right) or right-aligned (filled
        ''' on the left, e.g. "37" to 4 with "0" gives "0037"); longer text is cut on the fill side's
        ''' opposite end (the left n characters when left-aligned, the right n otherwise).
        ''' </summary>
        Public Function GetFixedLengthString(ByVal data As Object, ByVal length As Integer, ByVal fillChar As Char, Optional ByVal leftAlign As Boolean = False) As String
            Dim value As String = If(data Is Nothing, "", Convert.ToString(data, Globalization.CultureInfo.InvariantCulture))
            If length <= 0 Then Return ""
            If leftAlign Then
                If value.Length >= length Then Return value.Substring(0, length)
                Return value.PadRight(length, fillChar)
            End If
            If value.Length >= length Then Return value.Substring(value.Length - length)
            Return value.PadLeft(length, fillChar)
        End Function

        ''' <summary>The four-digit year of a two- or four-digit year ("25" gives "2025", "75" gives "1975").</summary>
        Public Function getFullYear(ByVal value As String) As String
            Dim s As String = If(value, "").Trim
            Dim n As Integer
            If Not Integer.TryParse(s, n) OrElse n < 0 Then Throw New ArgumentException("Not a year: " & s)
            If s.Length > 2 Then Return n.ToString("0000")
            If n < 50 Then Return (2000 + n).ToString
            Return (1900 + n).ToString
        End Function

        ''' <summary>Sets the form's caption: title, then the subtitle (district) and the suite.</summary>
        Public Sub SetupFormCaption(ByVal form As Form, ByVal title As String, ByVal subTitle As String, ByVal suite As String)
            If form Is Nothing Then Return
            Dim caption As String = If(title, "").Trim
            If Not String.IsNullOrWhiteSpace(subTitle) Then caption &= " - " & subTitle.Trim
            If Not String.IsNullOrWhiteSpace(suite) Then caption &= "   [" & suite.Trim & "]"
            form.Text = caption
        End Sub

        ''' <summary>
        ''' The value of a signed zoned number as the server writes it: digits with the sign carried
        ''' by the last character ("{" or A-I for +0..+9, "}" or J-R for -0..-9; plain digits are
        ''' positive; a leading or trailing "-" also counts), with the given number of implied
        ''' decimals. "0000012345E" with 2 decimals is 1234.55; blank is 0.
        ''' </summary>
        Public Function HPSignedNumToVar(ByVal value As String, ByVal decimals As Integer) As Decimal
            Dim s As String = If(value, "").Trim
            If s = "" Then Return 0D
            Dim negative As Boolean = False
            If s.StartsWith("-") Then negative = True : s = s.Substring(1).Trim
            If s.EndsWith("-") Then negative = True : s = s.Substring(0, s.Length - 1).Trim
            If s.StartsWith("+") Then s = s.Substring(1).Trim
            If s = "" Then Return 0D
            Dim last As Char = s(s.Length - 1)
            Dim digit As Char = last
            Select Case last
                Case "{"c : digit = "0"c
                Case "A"c To "I"c : digit = ChrW(AscW("1"c) + AscW(last) - AscW("A"c))
                Case "}"c : digit = "0"c : negative = True
                Case "J"c To "R"c : digit = ChrW(AscW("1"c) + AscW(last) - AscW("J"c)) : negative = True
            End Select
            Dim digits As String = s.Substring(0, s.Length - 1) & digit
            Dim n As Decimal = Decimal.Parse(digits, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture)
            If digits.IndexOf("."c) < 0 Then
                For i As Integer = 1 To decimals
                    n /= 10D
                Next
            End If
            Return If(negative, -n, n)
        End Function

    End Module

End Namespace
