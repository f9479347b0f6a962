' Part of the application-server stand-in: the handlers of the start-up area (command 36/01, the
' application date and the district's current fiscal year). See the API at the top of AppServer.vb.

Imports System.Globalization

Namespace TELTANORSystem.AppServer

    Friend NotInheritable Class CoreHandlers

        Private Sub New()
        End Sub

        Private Shared Function ParseDate(ByVal yyyymmdd As String) As Date?
            Dim d As Date
            If Date.TryParseExact(If(yyyymmdd, "").Trim, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        ''' <summary>
        ''' 36/01: application date and current fiscal year of the user's district. Criteria: the
        ''' user's two-digit year. Reply: a single message (the caller acts on the first one) with
        ''' status 00 and one 26-character record: fiscal year number (2), then the application
        ''' date, the fiscal year's first and last day (YYYYMMDD each); or status 04 with the error. The application
        ''' date is the district's AppDate, or today when blank; the fiscal year is the one that holds
        ''' it, else the one of the criteria year.
        ''' </summary>
        <ServerCommand("*", "36", "01")>
        Public Shared Sub AppDates(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.District
            Dim districtRow As StoreRow = DataStore.Find("districts", "District", district)
            If districtRow Is Nothing Then
                reply.Fail("District " & district & " not found")
                Return
            End If
            Dim appDate As Date = If(ParseDate(districtRow("AppDate")), Date.Today)

            Dim years As List(Of StoreRow) = DataStore.FindAll("fiscal_years", "District", district)
            Dim fy As StoreRow = years.FirstOrDefault(
                Function(r)
                    Dim b As Date? = ParseDate(r("BeginDate")), e As Date? = ParseDate(r("EndDate"))
                    Return b.HasValue AndAlso e.HasValue AndAlso appDate >= b.Value AndAlso appDate <= e.Value
                End Function)
            If fy Is Nothing Then fy = years.FirstOrDefault(Function(r) r("Year").Trim = req.Criteria.Trim)
            If fy Is Nothing Then
                reply.Fail("No fiscal year of district " & district & " holds " & appDate.ToString("MM/dd/yyyy"))
                Return
            End If

            Dim record As String = Fixed.Zero(fy("Year"), 2) & appDate.ToString("yyyyMMdd", CultureInfo.InvariantCulture) &
                                   Fixed.Left(fy("BeginDate").Trim, 8) & Fixed.Left(fy("EndDate").Trim, 8)
            reply.Message("00", record, record.Length, 1)
        End Sub

    End Class

End Namespace
