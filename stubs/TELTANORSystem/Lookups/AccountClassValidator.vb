' Stands in for the framework's account validator (TELTANORSystem.TELTANORNetBase.AccountClassValidator):
' GetAccountClassFullValidationInfo checks an account against the accounts that the stand-in server
' stores for the district and fiscal year (complete, on file, active, and open to requisitions and
' purchase orders for the modules PO and PX) and reports the result with its reason.

Imports TELTANORSystem.AppServer

Namespace TELTANORSystem.TELTANORNetBase

    Public NotInheritable Class AccountClassValidator

        Private Sub New()
        End Sub

        ''' <summary>The result of a validation: IsValidAccount, and ToString the reason (or the account's description).</summary>
        Public Class AccountClassFullValidationInfo
            Public Property IsValidAccount As Boolean
            Public Property District As String = ""
            Public Property Year As String = ""
            Public Property ModuleCode As String = ""
            ''' <summary>The plain account checked.</summary>
            Public Property Account As String = ""
            ''' <summary>The account as shown (with the district's delimiters).</summary>
            Public Property FormattedAccount As String = ""
            Public Property Description As String = ""
            Public Property Budget As Decimal
            Public Property Encumbered As Decimal
            Public Property Expended As Decimal
            Public Property Balance As Decimal
            ''' <summary>Why the account is not valid ("" when it is).</summary>
            Public Property Message As String = ""

            Public Overrides Function ToString() As String
                If IsValidAccount Then Return "Account " & FormattedAccount & " is valid: " & Description
                Return Message
            End Function
        End Class

        ''' <summary>Validates account for district di and fiscal year yr in the module (PO purchasing, PX requisitions).</summary>
        Public Shared Function GetAccountClassFullValidationInfo(ByVal proxy As TELTANORSocketProxy, ByVal di As String, ByVal yr As String,
                                                                 ByVal moduleCode As String, ByVal account As String) As AccountClassFullValidationInfo
            Dim lengths As List(Of Integer) = Nothing
            Dim delimiters As List(Of String) = Nothing
            LookupData.AccountLayout(di, yr, lengths, delimiters)
            If delimiters.Count = 0 Then delimiters.Add("-")
            Return Validate(di, yr, moduleCode, account, lengths, delimiters)
        End Function

        ''' <summary>Validates account for the district record's district and fiscal year, laid out by its account fields.</summary>
        Public Shared Function GetAccountClassFullValidationInfo(ByVal proxy As TELTANORSocketProxy, ByVal district As Databases.GLDSYS.DISTRICT,
                                                                 ByVal moduleCode As String, ByVal account As String) As AccountClassFullValidationInfo
            Dim lengths As New List(Of Integer)
            Dim delimiters As New List(Of String)
            If district.AcFieldLen IsNot Nothing Then
                For i As Integer = 0 To Math.Min(district.AcNoFields, district.AcFieldLen.Length) - 1
                    lengths.Add(district.AcFieldLen(i))
                    delimiters.Add(If(district.AcFieldDelim IsNot Nothing AndAlso i < district.AcFieldDelim.Length, If(district.AcFieldDelim(i), ""), ""))
                Next
            End If
            If lengths.Count = 0 Then
                LookupData.AccountLayout(district.No, district.YrNo, lengths, delimiters)
                If delimiters.Count = 0 Then delimiters.Add("-")
            End If
            Return Validate(district.No, district.YrNo, moduleCode, account, lengths, delimiters)
        End Function

        Private Shared Function Validate(ByVal di As String, ByVal yr As String, ByVal moduleCode As String, ByVal account As String,
                                         ByVal lengths As List(Of Integer), ByVal delimiters As List(Of String)) As AccountClassFullValidationInfo
            Dim info As New AccountClassFullValidationInfo With {
                .District = LookupData.District2(di), .Year = LookupData.Year2(yr), .ModuleCode = If(moduleCode, "").Trim.ToUpper}
            Dim plain As String = LookupData.PlainAccount(account, delimiters)
            info.Account = plain
            info.FormattedAccount = LookupData.FormatAccount(plain, lengths, delimiters)

            If plain = "" Then
                info.Message = "An account must be entered."
                Return info
            End If
            If plain.Contains("?") Then
                info.Message = "Account " & info.FormattedAccount & " is not complete: every position must be filled (no ?)."
                Return info
            End If
            Dim total As Integer = If(lengths Is Nothing, 0, lengths.Sum)
            If total > 0 AndAlso plain.Length <> total Then
                info.Message = "Account " & info.FormattedAccount & " must have " & total & " characters."
                Return info
            End If

            Dim row As StoreRow = LookupData.FindAccount(info.District, info.Year, plain)
            If row Is Nothing Then
                info.Message = "Account " & info.FormattedAccount & " is not on file for district " & info.District & ", fiscal year " & info.Year & "."
                Return info
            End If
            info.Description = row("Description").Trim
            info.Budget = row.Dec("Budget")
            info.Encumbered = row.Dec("Encumbered")
            info.Expended = row.Dec("Expended")
            info.Balance = LookupData.Balance(row)

            If row("Status").Trim.ToUpper = "I" Then
                info.Message = "Account " & info.FormattedAccount & " (" & info.Description & ") is inactive."
                Return info
            End If
            If (info.ModuleCode = "PO" OrElse info.ModuleCode = "PX") AndAlso row("PO").Trim.ToUpper = "N" Then
                info.Message = "Account " & info.FormattedAccount & " (" & info.Description & ") may not be used on requisitions or purchase orders."
                Return info
            End If
            info.IsValidAccount = True
            Return info
        End Function
    End Class

End Namespace
