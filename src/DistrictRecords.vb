' Caches district records in one DataTable and answers lookups from that cache.
' RetrieveRecordsFromServer first builds the columns with SetupDataTable and then loads the server
' records through SetRecords. SetRecords needs those columns to exist, or its row assignments fail
' silently. Record, display-name and account-title lookups filter the cache on district No and
' YrNo. The dropdown builds a separate table for one year and can keep only rows marked with
' change access.
Imports TELTANOR.Lib.AppSettings
Imports TELTANOR.Lib.Base
Imports TELTANORSystem
Public Class DistrictRecords
  ''' <summary>
  ''' Shared cache that every lookup in the class reads and that SetRecords fills.
  ''' </summary>
  Dim glDistrictsDataSet As DataTable = New DataTable("DistrictsDataSet")

  Public Sub RetrieveRecordsFromServer()

    ' Must run before SetRecords so that the No, YrNo, DataObject and Access columns exist when
    ' rows are filled.
    SetupDataTable()

    SetRecords(GlobalServerCalls.GetDistrictRecords())

  End Sub
  ''' <summary>
  ''' Clear removes only rows. If the columns already exist, the first Add throws, the Catch
  ''' swallows it, and the existing layout is kept.
  ''' </summary>
  Public Sub SetupDataTable()

    Try

      With glDistrictsDataSet
        .Clear()
        .Columns.Add("No", System.Type.GetType("System.String"))
        .Columns.Add("YrNo", System.Type.GetType("System.String"))

        ' The column type comes from an instance, so the DataObject column holds the record object
        ' itself rather than a string.
        Dim tmp As New TELTANORSystem.Databases.GLDSYS.DISTRICT()
        Dim dt As System.Type = tmp.GetType()

        .Columns.Add("DataObject", dt)
        .Columns.Add("Access", System.Type.GetType("System.String"))
      End With
    Catch ex As Exception

    End Try

  End Sub
  ''' <summary>
  ''' An empty array gives UBound -1, so the loop adds nothing. Any exception ends the load
  ''' silently, and rows already added stay in the cache.
  ''' </summary>
  Public Sub SetRecords(ByRef holdRecs() As TELTANORSystem.Databases.GLDSYS.DISTRICT)

    Try
      Dim newRow As DataRow

      For Item As Int32 = 0 To UBound(holdRecs)

        Dim glGLDSYSWorker As TELTANORSystem.Databases.GLDSYS.DISTRICT = holdRecs(Item)

        newRow = glDistrictsDataSet.NewRow

        newRow("No") = holdRecs(Item).No
        newRow("YrNo") = holdRecs(Item).YrNo
        newRow("DataObject") = holdRecs(Item)

        ' Access is set to "Y" only when the user has access. Otherwise it stays DBNull, which
        ' GetDistrictList treats as no access.
        If UserSecurityManager.USERSEC_CHGDIS.HasAccess(holdRecs(Item).No) Then
          newRow("Access") = "Y"
        End If

        glDistrictsDataSet.Rows.Add(newRow)

      Next

    Catch ex As Exception

    End Try

  End Sub

#Region "Property Definitions"
  Public Property GLDistrictDataSet() As DataTable
    Get
      ' Returns a copy, so callers cannot alter the cache through the getter. The setter, by
      ' contrast, replaces the cache reference outright.
      Return (glDistrictsDataSet.Copy())
    End Get
    Set(ByVal value As DataTable)
      glDistrictsDataSet = value
    End Set
  End Property
  ''' <summary>
  ''' Default property, so an instance can be indexed as records(district, year).
  ''' </summary>
  Default Public ReadOnly Property GLDistrictRecord(District As String, Year As String) As TELTANORSystem.Databases.GLDSYS.DISTRICT
    Get
      Return (GLDSYSDistrictRecord(District, Year))
    End Get
  End Property
  Public ReadOnly Property DisplayDistrict(District As String, Year As String) As String
    Get
      Return (DistrictDisplayName(District, Year))
    End Get
  End Property
  Public ReadOnly Property DistrictDropdown(Year As String, IncludeBlankLine As Boolean, EnforceChgDis As Boolean) As DataTable
    Get
      Return GetDistrictList(Year, IncludeBlankLine, EnforceChgDis)
    End Get
  End Property
#End Region

#Region "Support Functions"
  ''' <summary>
  ''' Returns Nothing when no row matches. If several rows match, the last one in the view wins.
  ''' </summary>
  Private Function GLDSYSDistrictRecord(District As String, Year As String) As TELTANORSystem.Databases.GLDSYS.DISTRICT

    GLDSYSDistrictRecord = Nothing

    Dim sFilter As String = String.Empty
    sFilter = "No = '" & District & "' AND YrNo = '" & Year & "'"

    Dim MyView As New DataView(glDistrictsDataSet, sFilter, "No", DataViewRowState.CurrentRows)

    For Each MyRowView As DataRowView In MyView

      Try
        GLDSYSDistrictRecord = CType(MyRowView("DataObject"), TELTANORSystem.Databases.GLDSYS.DISTRICT)
      Catch
      End Try

    Next

  End Function
  Private Function DistrictDisplayName(District As String, Year As String) As String

    ' Falls back to the district code passed in. For a record with No "5 " and Name "North ", the
    ' result is "5 - North".
    DistrictDisplayName = District

    Dim sFilter As String = String.Empty
    sFilter = "No = '" & District & "' AND YrNo = '" & Year & "'"

    Dim MyView As New DataView(glDistrictsDataSet, sFilter, "No", DataViewRowState.CurrentRows)

    For Each MyRowView As DataRowView In MyView

      Dim GLDSYSRecord As TELTANORSystem.Databases.GLDSYS.DISTRICT = Nothing

      Try
        GLDSYSRecord = CType(MyRowView("DataObject"), TELTANORSystem.Databases.GLDSYS.DISTRICT)
      Catch
      End Try

      If Not IsNothing(GLDSYSRecord) Then
        Return (GLDSYSRecord.No.Trim & " - " & GLDSYSRecord.Name.Trim)
      End If

    Next

  End Function
  Public Function AccountTitle(District As String, Year As String) As String

    ' Returns the district code unchanged when no matching record is found.
    AccountTitle = District

    Dim sFilter As String = String.Empty
    sFilter = "No = '" & District & "' AND YrNo = '" & Year & "'"

    Dim MyView As New DataView(glDistrictsDataSet, sFilter, "No", DataViewRowState.CurrentRows)

    For Each MyRowView As DataRowView In MyView

      Dim GLDSYSRecord As TELTANORSystem.Databases.GLDSYS.DISTRICT = Nothing

      Try
        GLDSYSRecord = CType(MyRowView("DataObject"), TELTANORSystem.Databases.GLDSYS.DISTRICT)
      Catch
      End Try

      If Not IsNothing(GLDSYSRecord) Then
        Return (GLDSYSRecord.AcctTitle)
      End If

    Next

  End Function
  ''' <summary>
  ''' Builds a fresh two-column table, so callers never hold rows of the cache.
  ''' </summary>
  Private Function GetDistrictList(Year As String, IncludeBlankLine As Boolean, EnforceChgDis As Boolean) As DataTable

    Dim CodeDataTable As DataTable = New DataTable("DistrictDataSet")

    Try

      With CodeDataTable
        .Clear()
        .Columns.Add("No", System.Type.GetType("System.String"))
        .Columns.Add("Display", System.Type.GetType("System.String"))

        Dim newRow As DataRow

        ' The blank row uses a single space for both No and Display.
        If IncludeBlankLine Then
          newRow = CodeDataTable.NewRow
          newRow("No") = " "
          newRow("Display") = " "
          CodeDataTable.Rows.Add(newRow)
        End If

        Dim sFilter As String = String.Empty
        sFilter = "YrNo= '" & Year & "'"

        Dim MyView As New DataView(glDistrictsDataSet, sFilter, "YrNo", DataViewRowState.CurrentRows)

        For Each MyRowView As DataRowView In MyView

          Dim GLDSYSRecord As TELTANORSystem.Databases.GLDSYS.DISTRICT = Nothing

          Try
            GLDSYSRecord = CType(MyRowView("DataObject"), TELTANORSystem.Databases.GLDSYS.DISTRICT)
          Catch
          End Try

          If Not IsNothing(GLDSYSRecord) Then
            If EnforceChgDis Then

              Dim HasChgDisAccess As Boolean = False

              Try
                ' A DBNull Access value makes the cast throw, and the Catch leaves HasChgDisAccess
                ' False.
                If CType(MyRowView("Access"), String) = "Y" Then
                  HasChgDisAccess = True
                End If
              Catch
              End Try

              If HasChgDisAccess Then
                newRow = CodeDataTable.NewRow
                ' Codes are left-padded to two digits, so "7" becomes "07" and displays as "07 -
                ' Name".
                newRow("No") = GLDSYSRecord.No.PadLeft(2, "0"c)
                newRow("Display") = GLDSYSRecord.No.PadLeft(2, "0"c) & " - " & GLDSYSRecord.Name.Trim
                CodeDataTable.Rows.Add(newRow)
              End If
            Else
              newRow = CodeDataTable.NewRow
              newRow("No") = GLDSYSRecord.No.PadLeft(2, "0"c)
              newRow("Display") = GLDSYSRecord.No.PadLeft(2, "0"c) & " - " & GLDSYSRecord.Name.Trim
              CodeDataTable.Rows.Add(newRow)
            End If
          End If

        Next

      End With

    Catch ex As Exception

      ' On failure, the rows built so far are returned without the sort.
      Return CodeDataTable

    End Try

    Dim sFieldList As String = String.Empty
    Dim sOrderBy As String = String.Empty
    Dim sFmtString As String = String.Empty

    sFieldList = "Display"
    sOrderBy = " ASC"
    sFmtString = "{0} {1}"

    ' The sort string becomes "Display  ASC" and applies to DefaultView only, not to the order of
    ' Rows.
    CodeDataTable.DefaultView.Sort = String.Format(sFmtString, sFieldList, sOrderBy)

    Return CodeDataTable

  End Function
#End Region

End Class
