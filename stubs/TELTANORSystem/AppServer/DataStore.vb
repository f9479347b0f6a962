' Stands in for the application server's database: plain-text tables (see the API at the top of
' AppServer.vb). Seed tables come from stubs/data/*.tsv (copied next to the program into data\), and
' each is copied on first use to the working folder, where every change is saved.

Imports System.IO
Imports System.Text

Namespace TELTANORSystem.AppServer

    ''' <summary>One row of a store table; columns are read and written as text by name.</summary>
    Public Class StoreRow
        Private ReadOnly _Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(ByVal column As String) As String
            Get
                Dim v As String = Nothing
                If _Values.TryGetValue(column, v) Then Return v
                Return ""
            End Get
            Set(value As String)
                _Values(column) = If(value, "")
            End Set
        End Property

        Public Function Int(ByVal column As String) As Integer
            Dim v As Integer
            Integer.TryParse(Item(column).Trim, v)
            Return v
        End Function

        Public Function Dec(ByVal column As String) As Decimal
            Dim v As Decimal
            Decimal.TryParse(Item(column).Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, v)
            Return v
        End Function

        ''' <summary>The columns this row holds a value for.</summary>
        Public ReadOnly Property ColumnNames As IEnumerable(Of String)
            Get
                Return _Values.Keys
            End Get
        End Property

        Public Function HasColumn(ByVal column As String) As Boolean
            Return _Values.ContainsKey(column)
        End Function

        Public Function Copy() As StoreRow
            Dim r As New StoreRow
            For Each kv As KeyValuePair(Of String, String) In _Values
                r(kv.Key) = kv.Value
            Next
            Return r
        End Function
    End Class

    ''' <summary>A loaded table: its columns in file order and its rows.</summary>
    Public Class StoreTable
        Public ReadOnly Name As String
        Public ReadOnly Columns As New List(Of String)
        Public ReadOnly Rows As New List(Of StoreRow)
        Friend Comments As New List(Of String)

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public NotInheritable Class DataStore
        Private Shared ReadOnly _Tables As New Dictionary(Of String, StoreTable)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _Lock As New Object
        Private Shared _WorkingFolder As String

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Folder of the live tables: ZALVALIO_DATA_DIR, else LocalApplicationData/ZalvaLio/data
        ''' (the user's home), else the temp folder.
        ''' </summary>
        Public Shared ReadOnly Property WorkingFolder As String
            Get
                If _WorkingFolder Is Nothing Then
                    Dim folder As String = Environment.GetEnvironmentVariable("ZALVALIO_DATA_DIR")
                    If String.IsNullOrWhiteSpace(folder) Then
                        Dim baseDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                        If String.IsNullOrEmpty(baseDir) Then baseDir = Path.GetTempPath()
                        folder = Path.Combine(baseDir, "ZalvaLio", "data")
                    End If
                    Directory.CreateDirectory(folder)
                    _WorkingFolder = folder
                End If
                Return _WorkingFolder
            End Get
        End Property

        ''' <summary>Folder of the seed tables: ZALVALIO_SEED_DIR, else data\ beside this assembly.</summary>
        Public Shared ReadOnly Property SeedFolder As String
            Get
                Dim folder As String = Environment.GetEnvironmentVariable("ZALVALIO_SEED_DIR")
                If Not String.IsNullOrWhiteSpace(folder) Then Return folder
                Return Path.Combine(Path.GetDirectoryName(GetType(DataStore).Assembly.Location), "data")
            End Get
        End Property

        ''' <summary>Forgets the loaded tables and the working folder (tests switch ZALVALIO_DATA_DIR).</summary>
        Public Shared Sub Reset()
            SyncLock _Lock
                _Tables.Clear()
                _WorkingFolder = Nothing
            End SyncLock
        End Sub

        Private Shared Function FileOf(ByVal table As String) As String
            Return Path.Combine(WorkingFolder, table & ".tsv")
        End Function

        ''' <summary>The table, loaded on first use (copied from the seed when the working folder lacks it).</summary>
        Public Shared Function Table(ByVal name As String) As StoreTable
            SyncLock _Lock
                Dim t As StoreTable = Nothing
                If _Tables.TryGetValue(name, t) Then Return t
                Dim file As String = FileOf(name)
                If Not IO.File.Exists(file) Then
                    Dim seed As String = Path.Combine(SeedFolder, name & ".tsv")
                    If IO.File.Exists(seed) Then IO.File.Copy(seed, file)
                End If
                t = New StoreTable(name)
                If IO.File.Exists(file) Then Load(t, file)
                _Tables(name) = t
                Return t
            End SyncLock
        End Function

        Private Shared Sub Load(ByVal t As StoreTable, ByVal file As String)
            Dim headerRead As Boolean = False
            For Each line As String In IO.File.ReadAllLines(file, Encoding.UTF8)
                If line.StartsWith("#") Then
                    If Not headerRead Then t.Comments.Add(line)
                    Continue For
                End If
                If line.Trim = "" Then Continue For
                Dim fields() As String = line.Split(ControlChars.Tab)
                If Not headerRead Then
                    For Each f As String In fields
                        t.Columns.Add(f.Trim)
                    Next
                    headerRead = True
                    Continue For
                End If
                Dim row As New StoreRow
                For i As Integer = 0 To t.Columns.Count - 1
                    row(t.Columns(i)) = If(i < fields.Length, Unescape(fields(i)), "")
                Next
                t.Rows.Add(row)
            Next
        End Sub

        Private Shared Function Unescape(ByVal s As String) As String
            If s.IndexOf("\"c) < 0 Then Return s
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < s.Length
                Dim c As Char = s(i)
                If c = "\"c AndAlso i + 1 < s.Length Then
                    Select Case s(i + 1)
                        Case "t"c : sb.Append(ControlChars.Tab) : i += 2 : Continue While
                        Case "n"c : sb.Append(ControlChars.Lf) : i += 2 : Continue While
                        Case "r"c : sb.Append(ControlChars.Cr) : i += 2 : Continue While
                        Case "\"c : sb.Append("\"c) : i += 2 : Continue While
                    End Select
                End If
                sb.Append(c)
                i += 1
            End While
            Return sb.ToString
        End Function

        Private Shared Function Escape(ByVal s As String) As String
            Return If(s, "").Replace("\", "\\").Replace(ControlChars.Tab, "\t").Replace(ControlChars.Lf, "\n").Replace(ControlChars.Cr, "\r")
        End Function

        ''' <summary>Writes the table back to the working folder.</summary>
        Public Shared Sub Save(ByVal table As String)
            SyncLock _Lock
                Dim t As StoreTable = DataStore.Table(table)
                ' Columns that rows gained since loading are added to the header.
                For Each r As StoreRow In t.Rows
                    For Each c As String In r.ColumnNames
                        If Not t.Columns.Contains(c, StringComparer.OrdinalIgnoreCase) Then t.Columns.Add(c)
                    Next
                Next
                Dim sb As New StringBuilder
                For Each c As String In t.Comments
                    sb.Append(c).Append(vbLf)
                Next
                sb.Append(String.Join(ControlChars.Tab, t.Columns)).Append(vbLf)
                For Each r As StoreRow In t.Rows
                    Dim fields As New List(Of String)
                    For Each c As String In t.Columns
                        fields.Add(Escape(r(c)))
                    Next
                    sb.Append(String.Join(ControlChars.Tab, fields)).Append(vbLf)
                Next
                Dim file As String = FileOf(table)
                IO.File.WriteAllText(file & ".tmp", sb.ToString, New UTF8Encoding(False))
                If IO.File.Exists(file) Then IO.File.Delete(file)
                IO.File.Move(file & ".tmp", file)
            End SyncLock
        End Sub

        ''' <summary>All rows of the table (the live list).</summary>
        Public Shared Function Rows(ByVal table As String) As List(Of StoreRow)
            Return DataStore.Table(table).Rows
        End Function

        Private Shared Function Matches(ByVal row As StoreRow, ByVal pairs() As String) As Boolean
            For i As Integer = 0 To pairs.Length - 2 Step 2
                If Not String.Equals(row(pairs(i)).Trim, If(pairs(i + 1), "").Trim, StringComparison.OrdinalIgnoreCase) Then Return False
            Next
            Return True
        End Function

        ''' <summary>First row whose columns equal the values (trimmed, case-insensitive): Find(t, "Col", "v", "Col2", "w").</summary>
        Public Shared Function Find(ByVal table As String, ByVal ParamArray columnValuePairs() As String) As StoreRow
            Return Rows(table).FirstOrDefault(Function(r) Matches(r, columnValuePairs))
        End Function

        Public Shared Function FindAll(ByVal table As String, ByVal ParamArray columnValuePairs() As String) As List(Of StoreRow)
            Return Rows(table).Where(Function(r) Matches(r, columnValuePairs)).ToList
        End Function

        Public Shared Function Find(ByVal table As String, ByVal predicate As Func(Of StoreRow, Boolean)) As StoreRow
            Return Rows(table).FirstOrDefault(predicate)
        End Function

        Public Shared Function FindAll(ByVal table As String, ByVal predicate As Func(Of StoreRow, Boolean)) As List(Of StoreRow)
            Return Rows(table).Where(predicate).ToList
        End Function

        ''' <summary>A new row with every column of the table blank (not yet added).</summary>
        Public Shared Function NewRow(ByVal table As String) As StoreRow
            Dim r As New StoreRow
            For Each c As String In DataStore.Table(table).Columns
                r(c) = ""
            Next
            Return r
        End Function

        ''' <summary>Adds the row and saves (columns the row has and the table lacks are added).</summary>
        Public Shared Sub Add(ByVal table As String, ByVal row As StoreRow)
            SyncLock _Lock
                Dim t As StoreTable = DataStore.Table(table)
                t.Rows.Add(row)
                Save(table)
            End SyncLock
        End Sub

        ''' <summary>Adds a column to the table (blank in every row) if it lacks it.</summary>
        Public Shared Sub EnsureColumn(ByVal table As String, ByVal column As String)
            Dim t As StoreTable = DataStore.Table(table)
            If Not t.Columns.Contains(column, StringComparer.OrdinalIgnoreCase) Then t.Columns.Add(column)
        End Sub

        ''' <summary>Applies the action to every matching row, saves, and returns how many rows changed.</summary>
        Public Shared Function Update(ByVal table As String, ByVal predicate As Func(Of StoreRow, Boolean), ByVal action As Action(Of StoreRow)) As Integer
            SyncLock _Lock
                Dim hits As List(Of StoreRow) = FindAll(table, predicate)
                For Each r As StoreRow In hits
                    action(r)
                Next
                If hits.Count > 0 Then Save(table)
                Return hits.Count
            End SyncLock
        End Function

        ''' <summary>Removes every matching row, saves, and returns how many were removed.</summary>
        Public Shared Function Delete(ByVal table As String, ByVal predicate As Func(Of StoreRow, Boolean)) As Integer
            SyncLock _Lock
                Dim n As Integer = Rows(table).RemoveAll(New Predicate(Of StoreRow)(Function(r) predicate(r)))
                If n > 0 Then Save(table)
                Return n
            End SyncLock
        End Function

        ''' <summary>
        ''' Takes the next number of a district counter (table counters: District, Counter, Value):
        ''' returns the stored value plus one and stores it. A counter not yet stored starts at 1.
        ''' </summary>
        Public Shared Function NextNumber(ByVal district As String, ByVal counter As String) As Long
            SyncLock _Lock
                Dim row As StoreRow = Find("counters", "District", district, "Counter", counter)
                If row Is Nothing Then
                    row = NewRow("counters")
                    row("District") = district
                    row("Counter") = counter
                    row("Value") = "0"
                    Rows("counters").Add(row)
                End If
                Dim value As Long
                Long.TryParse(row("Value").Trim, value)
                value += 1
                row("Value") = value.ToString
                Save("counters")
                Return value
            End SyncLock
        End Function
    End Class

End Namespace
