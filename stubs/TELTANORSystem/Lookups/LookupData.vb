' Stands in for the data side of the framework's lookups: reads the stand-in server's store
' (TELTANORSystem.AppServer.DataStore) for the vendor and account lookups, the account validator and
' the search panels: vendors and their addresses, accounts with budgets, and the district's account
' layout (used to show accounts as FF-OOOO-SSS-PPP).

Imports TELTANORSystem.AppServer

Namespace TELTANORSystem.TELTANORNetBase

    Friend NotInheritable Class LookupData

        Private Sub New()
        End Sub

        Friend Const VENDOR_TABLE As String = "vendor"
        Friend Const VENDOR_ADDRESS_TABLE As String = "vendor_address"
        Friend Const ACCOUNT_TABLE As String = "account"
        ''' <summary>The district records by fiscal year (District, YrNo and the GLDSYS.DISTRICT fields; arrays comma-separated).</summary>
        Friend Const DISTRICT_YEAR_TABLE As String = "district_years"

        ''' <summary>A district number as the store keeps it: two digits ("1", "001" and "01" give "01").</summary>
        Friend Shared Function District2(ByVal district As String) As String
            Dim t As String = If(district, "").Trim
            Dim n As Integer
            If Integer.TryParse(t, n) Then Return n.ToString("00")
            Return t
        End Function

        ''' <summary>A fiscal year as the store keeps it: two digits ("2027" and "27" give "27").</summary>
        Friend Shared Function Year2(ByVal year As String) As String
            Dim t As String = If(year, "").Trim
            Dim n As Integer
            If Integer.TryParse(t, n) Then Return (n Mod 100).ToString("00")
            Return t
        End Function

        ''' <summary>The vendors of a district that are in use, by number.</summary>
        Friend Shared Function Vendors(ByVal district As String) As List(Of StoreRow)
            Dim d As String = District2(district)
            Return DataStore.FindAll(VENDOR_TABLE, Function(r) District2(r("District")) = d AndAlso r("Deleted").Trim.ToUpper <> "Y").
                OrderBy(Function(r) r("No").Trim).ToList
        End Function

        ''' <summary>The additional addresses of a vendor, by address number.</summary>
        Friend Shared Function VendorAddresses(ByVal district As String, ByVal vendorNo As String) As List(Of StoreRow)
            Dim d As String = District2(district)
            Dim v As String = vendorNo.Trim
            Return DataStore.FindAll(VENDOR_ADDRESS_TABLE, Function(r) District2(r("District")) = d AndAlso r("VendorNo").Trim = v).
                OrderBy(Function(r) r("AddressNo").Trim).ToList
        End Function

        ''' <summary>The accounts of a district and fiscal year, by account.</summary>
        Friend Shared Function Accounts(ByVal district As String, ByVal year As String) As List(Of StoreRow)
            Dim d As String = District2(district)
            Dim y As String = Year2(year)
            Return DataStore.FindAll(ACCOUNT_TABLE, Function(r) District2(r("District")) = d AndAlso Year2(r("Year")) = y).
                OrderBy(Function(r) r("Account").Trim).ToList
        End Function

        ''' <summary>The stored account (plain form), or Nothing.</summary>
        Friend Shared Function FindAccount(ByVal district As String, ByVal year As String, ByVal plainAccount As String) As StoreRow
            Dim a As String = If(plainAccount, "").Trim.ToUpper
            Return Accounts(district, year).FirstOrDefault(Function(r) r("Account").Trim.ToUpper = a)
        End Function

        ''' <summary>Budget less encumbered less expended.</summary>
        Friend Shared Function Balance(ByVal account As StoreRow) As Decimal
            Return account.Dec("Budget") - account.Dec("Encumbered") - account.Dec("Expended")
        End Function

        ''' <summary>The field lengths and delimiters of a district's accounts in a fiscal year (its district_years row); empty when not stored.</summary>
        Friend Shared Function AccountLayout(ByVal district As String, ByVal year As String, ByRef lengths As List(Of Integer), ByRef delimiters As List(Of String)) As Boolean
            lengths = New List(Of Integer)
            delimiters = New List(Of String)
            Dim d As String = District2(district)
            Dim y As String = Year2(year)
            Dim row As StoreRow = DataStore.Find(DISTRICT_YEAR_TABLE, Function(r) District2(r("District")) = d AndAlso Year2(r("YrNo")) = y AndAlso r("AcFieldLen").Trim <> "")
            If row Is Nothing Then Return False
            Dim count As Integer = row.Int("AcNoFields")
            Dim lens() As String = row("AcFieldLen").Split(","c)
            Dim dels() As String = row("AcFieldDelim").Split(","c)
            If count <= 0 Then count = lens.Length
            For i As Integer = 0 To count - 1
                Dim n As Integer = 0
                If i < lens.Length Then Integer.TryParse(lens(i).Trim, n)
                lengths.Add(n)
                delimiters.Add(If(i < dels.Length, dels(i).Trim, ""))
            Next
            Return lengths.Sum > 0
        End Function

        ''' <summary>The plain account laid out with the delimiters of the given layout (as it is when there is none).</summary>
        Friend Shared Function FormatAccount(ByVal plain As String, ByVal lengths As List(Of Integer), ByVal delimiters As List(Of String)) As String
            If lengths Is Nothing OrElse lengths.Count = 0 Then Return plain
            Dim sb As New System.Text.StringBuilder
            Dim pos As Integer = 0
            For i As Integer = 0 To lengths.Count - 1
                Dim n As Integer = lengths(i)
                If pos < plain.Length Then sb.Append(plain.Substring(pos, Math.Min(n, plain.Length - pos)))
                pos += n
                If i < lengths.Count - 1 Then sb.Append(delimiters(i))
            Next
            If pos < plain.Length Then sb.Append(plain.Substring(pos))
            Return sb.ToString
        End Function

        ''' <summary>An account typed or formatted in any way, reduced to its plain characters.</summary>
        Friend Shared Function PlainAccount(ByVal account As String, ByVal delimiters As IEnumerable(Of String)) As String
            Dim t As String = If(account, "").Trim.ToUpper
            If delimiters IsNot Nothing Then
                For Each d As String In delimiters
                    If Not String.IsNullOrEmpty(d) AndAlso d.Trim <> "" Then t = t.Replace(d.Trim, "")
                Next
            End If
            Return t.Replace(" ", "")
        End Function
    End Class

End Namespace
