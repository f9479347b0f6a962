' Stands in for the framework's web API client (TELTANORNetRestClients): the base address set at
' start-up (Globals.GlobalAPICalls.SetBaseUrl) and the synchronous calls (WebApiSyncCalls(Of T)), with
' the data transfer objects the program reads. The web API itself can't be had: its stand-in answers
' the routes the program calls in process, from the server stand-in's data store, with no network.
' Routes answered:
'   GET /VendorConflict/SearchVendorConflicts/{district}/{vendor}
'       the rows of table vendor_emp_conflicts (stubs/data/vendor_emp_conflicts.tsv) for that
'       district and vendor: employees of the district who have an interest in the vendor.

Imports System.Globalization
Imports System.Reflection
Imports TELTANORSystem.AppServer

Namespace TELTANORNetRestClients.Globals

    ''' <summary>The web API connection that every call uses.</summary>
    Public NotInheritable Class GlobalAPICalls

        Private Shared _BaseUrl As String
        Private Shared _UserName As String

        Private Sub New()
        End Sub

        ''' <summary>Sets the web API's base address and the user the calls are made for.</summary>
        Public Shared Sub SetBaseUrl(ByVal baseUrl As String, ByVal userName As String)
            Dim address As Uri = Nothing
            If String.IsNullOrWhiteSpace(baseUrl) OrElse Not Uri.TryCreate(baseUrl.Trim, UriKind.Absolute, address) OrElse
               (address.Scheme <> Uri.UriSchemeHttp AndAlso address.Scheme <> Uri.UriSchemeHttps) Then
                Throw New ArgumentException("The web API base address is not an http(s) address: " & baseUrl, NameOf(baseUrl))
            End If
            _BaseUrl = baseUrl.Trim.TrimEnd("/"c)
            _UserName = userName
        End Sub

        ''' <summary>The base address, or Nothing while none is set.</summary>
        Friend Shared ReadOnly Property BaseUrl As String
            Get
                Return _BaseUrl
            End Get
        End Property

    End Class

End Namespace

Namespace TELTANORNetRestClients.DTO.Masterfiles.Finance

    ''' <summary>An employee's conflict of interest with a vendor (a row of vendor_emp_conflicts).</summary>
    Public Class VendorEmpConflictDTO
        Public Property District As String
        Public Property VendorNo As String
        Public Property EmployeeNo As String
        Public Property EmployeeName As String
        Public Property Relationship As String
    End Class

End Namespace

Namespace TELTANORNetRestClients

    ''' <summary>Synchronous web API calls that return records of type T.</summary>
    Public Class WebApiSyncCalls(Of T As New)

        ''' <summary>
        ''' Gets the list of records at the route (relative to the base address). True with the
        ''' records (possibly none) on success; False with the reason in errorMessage otherwise.
        ''' </summary>
        Public Function GetListOfRecords(ByVal route As String, ByRef records As List(Of T), ByRef errorMessage As String) As Boolean
            records = Nothing
            errorMessage = ""
            If Globals.GlobalAPICalls.BaseUrl Is Nothing Then
                errorMessage = "The web API base address is not set."
                Return False
            End If
            Try
                Dim rows As List(Of StoreRow) = WebApiRoutes.GetRows(route)
                If rows Is Nothing Then
                    errorMessage = "404 Not Found: " & route
                    Return False
                End If
                records = rows.Select(Function(r) ToRecord(r)).ToList()
                Return True
            Catch ex As Exception
                errorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>A T whose properties are filled from the row's columns of the same name.</summary>
        Private Shared Function ToRecord(ByVal row As StoreRow) As T
            Dim rec As New T
            For Each p As PropertyInfo In GetType(T).GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If Not p.CanWrite OrElse Not row.HasColumn(p.Name) Then Continue For
                Dim text As String = row(p.Name)
                Dim target As Type = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                If target Is GetType(String) Then
                    p.SetValue(rec, text)
                ElseIf text.Trim <> "" Then
                    p.SetValue(rec, Convert.ChangeType(text.Trim, target, CultureInfo.InvariantCulture))
                End If
            Next
            Return rec
        End Function

    End Class

    ''' <summary>The web API routes the stand-in answers, each from a table of the data store.</summary>
    Friend NotInheritable Class WebApiRoutes

        Private Sub New()
        End Sub

        ''' <summary>The rows that answer the route, or Nothing when no route fits.</summary>
        Friend Shared Function GetRows(ByVal route As String) As List(Of StoreRow)
            Dim path As String = route
            Dim q As Integer = path.IndexOf("?"c)
            If q >= 0 Then path = path.Substring(0, q)
            Dim parts() As String = path.Trim("/"c).Split("/"c).Select(Function(s) Uri.UnescapeDataString(s)).ToArray()

            If parts.Length = 4 AndAlso Same(parts(0), "VendorConflict") AndAlso Same(parts(1), "SearchVendorConflicts") Then
                Dim district As String = parts(2)
                Dim vendor As String = parts(3)
                Return DataStore.FindAll("vendor_emp_conflicts",
                                         Function(r) SameNumber(r("District"), district) AndAlso SameNumber(r("VendorNo"), vendor))
            End If
            Return Nothing
        End Function

        Private Shared Function Same(ByVal a As String, ByVal b As String) As Boolean
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>Equal as codes that may be zero-filled: "7", "07" and "007" are the same.</summary>
        Private Shared Function SameNumber(ByVal a As String, ByVal b As String) As Boolean
            Dim x As String = If(a, "").Trim.TrimStart("0"c)
            Dim y As String = If(b, "").Trim.TrimStart("0"c)
            Return String.Equals(x, y, StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

End Namespace
