' Stands in for the framework's grid (TELTANORSystem.GUI.Controls.TELTANORGridNET) on DataGridView:
' rows added, read, written, coloured, removed and sorted by index, the current row and column, moves
' to a row or cell, the Dirty and ColumnOrRowChange events, fonts and row height, the shared money and
' account editors of its money and account columns, OutputGrid (the grid written to a file in
' FileSaveLocation) and the designer properties.

Imports System.IO
Imports System.Text

Namespace TELTANORSystem.GUI.Controls

    Public Class TELTANORGridNET
        Inherits DataGridView

        ''' <summary>How the grid's columns are typed (kept for the designers; columns are added by the forms).</summary>
        Public Enum GridColumnType
            Normal = 0
            NotSet = 0
            NotSpecified = 0
            Standard = 0
            GridColumn = 0
            IndividuallySet = 0
            BoundColumns = 0
            Customizeable = 0
            FileView = 0
            AllTypes = 0
            All = 0
            Text = 1
            TextBox = 1
            TextColumn = 1
            TextGrid = 1
            PlainText = 1
            JustTypeTextControl = 1
            DataType_Char = 1
            Alphabetic = 1
            TextAndButton = 2
            AccountWithDistrict = 3
        End Enum

        ''' <summary>Which columns an import fills (the designers name this choice three ways).</summary>
        Public Enum GridImportColumns
            AllRequiredImportColumns = 0
        End Enum

        Public Enum ImportColumnOptions
            None = 0
        End Enum

        Public Enum DataImportColumns
            None = 0
        End Enum

        ''' <summary>The user changed a cell (Reason tells what).</summary>
        Public Event Dirty(ByVal Reason As String)
        ''' <summary>The current cell moved.</summary>
        Public Event ColumnOrRowChange(ByVal CurrentRow As Integer, ByVal CurrentColumn As Integer, ByVal TotalRows As Integer, ByVal TotalColumns As Integer)

        Private ReadOnly _GlobalMoneyTextBox As New TELTANORMoneyTextBoxControl
        Private ReadOnly _GlobalAccountClass As New TELTANORAccountClass
        Private _GridBold As Boolean
        Private _HeaderBold As Boolean
        Private _RowHeight As Integer = 22
        Private _WordWrap As Boolean
        Private _EditDirty As Boolean

        Public Sub New()
            MyBase.New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            RowTemplate.Height = _RowHeight
        End Sub

#Region "Designer properties"
        ''' <summary>The user may add rows at the bottom.</summary>
        Public Property AllowAddNew As Boolean
            Get
                Return AllowUserToAddRows
            End Get
            Set(value As Boolean)
                AllowUserToAddRows = value
            End Set
        End Property

        ''' <summary>Cells may be typed into (the columns' ReadOnly still applies).</summary>
        Public Property Editable As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property

        ''' <summary>Tab skips the read-only cells.</summary>
        Public Property AutoTabInReadOnlyCell As Boolean
        ''' <summary>A right click makes the cell under the mouse the current cell.</summary>
        Public Property ChangeCellOnRightClick As Boolean
        Public Property ColumnType As GridColumnType = GridColumnType.Normal
        ''' <summary>The folder OutputGrid writes into.</summary>
        Public Property FileSaveLocation As String = ""
        Public Property GrowingCombo As Boolean
        Public Property SmartCombo As Boolean
        ''' <summary>Tab and Shift+Tab move between cells rather than leaving the grid.</summary>
        Public Property InterceptTabs As Boolean = True
        Public Property ProcessBackTabKeyPressed As Boolean
        Public Property JustCalculateNoOfPages As Boolean
        ''' <summary>Whether the layout is kept between runs (the forms keep it through SaveCustomSettings).</summary>
        Public Property Persistence As Boolean
        Public Property PresetNewAccountClassColumnWithWildCards As Boolean
        Public Property ImportAllowFixedLengthFile As Boolean
        Public Property ImportAppendData As Boolean
        Public Property ImportBypassRowsWithDuplicateData As Boolean
        Public Property ImportColumns As GridImportColumns
        Public Property ImportFileLocation As String
        Public Property ImportFixedLengthFileFilter As String = ""
        Public Property ImportFixedLengthFileFilterCol As Integer = -1
        Public Property ImportMaximumRows As Integer = 10000
        Public Property ImportProcessEveryAcctLine As Boolean
        Public Property ImportRemoveHeader As Boolean
        Public Property ImportReturnFixedLengthFileRow As Boolean
#End Region

#Region "Fonts and layout"
        Public Property GridFont As Font
            Get
                Return If(DefaultCellStyle.Font, Font)
            End Get
            Set(value As Font)
                If value IsNot Nothing AndAlso _GridBold Then value = New Font(value, value.Style Or FontStyle.Bold)
                DefaultCellStyle.Font = value
            End Set
        End Property

        Public Property HeaderFont As Font
            Get
                Return If(ColumnHeadersDefaultCellStyle.Font, Font)
            End Get
            Set(value As Font)
                If value IsNot Nothing AndAlso _HeaderBold Then value = New Font(value, value.Style Or FontStyle.Bold)
                ColumnHeadersDefaultCellStyle.Font = value
            End Set
        End Property

        Public Property GridBold As Boolean
            Get
                Return _GridBold
            End Get
            Set(value As Boolean)
                _GridBold = value
                Dim f As Font = GridFont
                If f IsNot Nothing Then DefaultCellStyle.Font = New Font(f, If(value, f.Style Or FontStyle.Bold, f.Style And Not FontStyle.Bold))
            End Set
        End Property

        Public Property HeaderBold As Boolean
            Get
                Return _HeaderBold
            End Get
            Set(value As Boolean)
                _HeaderBold = value
                Dim f As Font = HeaderFont
                If f IsNot Nothing Then ColumnHeadersDefaultCellStyle.Font = New Font(f, If(value, f.Style Or FontStyle.Bold, f.Style And Not FontStyle.Bold))
            End Set
        End Property

        ''' <summary>Height of the rows added from now on (rows already there keep theirs).</summary>
        Public Property RowHeight As Integer
            Get
                Return _RowHeight
            End Get
            Set(value As Integer)
                _RowHeight = Math.Max(2, value)
                RowTemplate.Height = _RowHeight
            End Set
        End Property

        ''' <summary>Cell text wraps onto several lines.</summary>
        Public Property WordWrap As Boolean
            Get
                Return _WordWrap
            End Get
            Set(value As Boolean)
                _WordWrap = value
                DefaultCellStyle.WrapMode = If(value, DataGridViewTriState.True, DataGridViewTriState.False)
            End Set
        End Property
#End Region

#Region "Shared editors"
        ''' <summary>The money settings that the money columns take when they are added.</summary>
        Public ReadOnly Property GlobalMoneyTextBox As TELTANORMoneyTextBoxControl
            Get
                Return _GlobalMoneyTextBox
            End Get
        End Property

        ''' <summary>The district whose account layout the grid's account columns use.</summary>
        Public Property GlobalGLDSYSDistrict As Databases.GLDSYS.DISTRICT
            Get
                Return _GlobalAccountClass.CurrGLDSYSDistrict
            End Get
            Set(value As Databases.GLDSYS.DISTRICT)
                _GlobalAccountClass.CurrGLDSYSDistrict = value
            End Set
        End Property

        ''' <summary>The account layout that the account columns are edited with.</summary>
        Public ReadOnly Property GlobalAccountClass As TELTANORAccountClass
            Get
                Return _GlobalAccountClass
            End Get
        End Property
#End Region

#Region "Rows and cells"
        ''' <summary>Adds count empty rows at the end; returns the index of the last one.</summary>
        Public Function AddRow(Optional ByVal count As Integer = 1) As Integer
            If DataSource IsNot Nothing Then
                Dim t As DataTable = BoundTable()
                If t Is Nothing Then Return -1
                For i As Integer = 1 To Math.Max(1, count)
                    t.Rows.Add(t.NewRow)
                Next
                Return LastDataRow()
            End If
            If ColumnCount = 0 Then Return -1
            Dim last As Integer = -1
            For i As Integer = 1 To Math.Max(1, count)
                last = Rows.Add()
                Rows(last).Height = _RowHeight
            Next
            Return last
        End Function

        Private Function BoundTable() As DataTable
            Dim t As DataTable = TryCast(DataSource, DataTable)
            If t IsNot Nothing Then Return t
            Dim v As DataView = TryCast(DataSource, DataView)
            If v IsNot Nothing Then Return v.Table
            Dim bs As BindingSource = TryCast(DataSource, BindingSource)
            If bs IsNot Nothing Then
                t = TryCast(bs.DataSource, DataTable)
                If t IsNot Nothing Then Return t
                Dim ds As DataSet = TryCast(bs.DataSource, DataSet)
                If ds IsNot Nothing AndAlso Not String.IsNullOrEmpty(bs.DataMember) Then Return ds.Tables(bs.DataMember)
            End If
            Dim dset As DataSet = TryCast(DataSource, DataSet)
            If dset IsNot Nothing Then
                If Not String.IsNullOrEmpty(DataMember) Then Return dset.Tables(DataMember)
                If dset.Tables.Count > 0 Then Return dset.Tables(0)
            End If
            Return Nothing
        End Function

        Private Function LastDataRow() As Integer
            Return RowCount - If(AllowUserToAddRows, 2, 1)
        End Function

        ''' <summary>Writes value into the cell of column col, row row.</summary>
        Public Sub SetCellValue(ByVal col As Integer, ByVal row As Integer, ByVal value As Object)
            Rows(row).Cells(col).Value = value
        End Sub

        ''' <summary>The value of the cell of column col, row row (Nothing when empty).</summary>
        Public Function GetCellValue(ByVal col As Integer, ByVal row As Integer) As Object
            Dim v As Object = Rows(row).Cells(col).Value
            If TypeOf v Is DBNull Then Return Nothing
            Return v
        End Function

        ''' <summary>Index of the current row (-1 when none).</summary>
        Public Function GetCurrentRow() As Integer
            If CurrentCell Is Nothing Then Return -1
            Return CurrentCell.RowIndex
        End Function

        ''' <summary>Index of the current column (-1 when none).</summary>
        Public Function GetCurrentColumn() As Integer
            If CurrentCell Is Nothing Then Return -1
            Return CurrentCell.ColumnIndex
        End Function

        ''' <summary>Index of the current row (-1 when none).</summary>
        Public ReadOnly Property RowIndex As Integer
            Get
                Return GetCurrentRow()
            End Get
        End Property

        ''' <summary>Index of the current column (-1 when none).</summary>
        Public ReadOnly Property ColIndex As Integer
            Get
                Return GetCurrentColumn()
            End Get
        End Property

        ''' <summary>Makes row the current (selected, shown) row; out-of-range rows are ignored.</summary>
        Public Sub GoToRow(ByVal row As Integer)
            If row < 0 OrElse row >= RowCount Then Return
            Dim col As Integer = GetCurrentColumn()
            If col < 0 OrElse Not Columns(col).Visible Then col = FirstVisibleColumn()
            If col < 0 Then Return
            CurrentCell = Rows(row).Cells(col)
            Rows(row).Selected = True
            ShowRow(row)
        End Sub

        ''' <summary>Makes the cell current; editCell starts editing it.</summary>
        Public Sub GotoCell(ByVal row As Integer, ByVal col As Integer, Optional ByVal editCell As Boolean = False)
            If row < 0 OrElse row >= RowCount OrElse col < 0 OrElse col >= ColumnCount Then Return
            CurrentCell = Rows(row).Cells(col)
            ShowRow(row)
            If editCell Then BeginEdit(True)
        End Sub

        Private Sub ShowRow(ByVal row As Integer)
            Try
                If Not Rows(row).Displayed AndAlso Rows(row).Visible Then FirstDisplayedScrollingRowIndex = row
            Catch ex As InvalidOperationException
            End Try
        End Sub

        ''' <summary>The visible columns in the order they are shown.</summary>
        Private Function VisibleColumns() As List(Of DataGridViewColumn)
            Return Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        End Function

        Private Function FirstVisibleColumn() As Integer
            Dim cols As List(Of DataGridViewColumn) = VisibleColumns()
            If cols.Count = 0 Then Return -1
            Return cols(0).Index
        End Function

        ''' <summary>Removes row row.</summary>
        Public Sub RemoveRow(ByVal row As Integer)
            If row < 0 OrElse row >= RowCount Then Return
            If Rows(row).IsNewRow Then Return
            Rows.RemoveAt(row)
        End Sub

        ''' <summary>Removes the given row.</summary>
        Public Sub RemoveRow(ByVal row As DataGridViewRow)
            If row Is Nothing OrElse row.IsNewRow OrElse row.DataGridView IsNot Me Then Return
            Rows.Remove(row)
        End Sub

        ''' <summary>Removes every row (a bound grid lets its data source go; the columns stay).</summary>
        Public Sub ClearGrid()
            If DataSource IsNot Nothing Then
                DataSource = Nothing
            End If
            Rows.Clear()
        End Sub

        Public Sub ChangeARowsBackColor(ByVal row As Integer, ByVal color As Color)
            If row < 0 OrElse row >= RowCount Then Return
            Rows(row).DefaultCellStyle.BackColor = color
        End Sub

        Public Sub ChangeARowsForeColor(ByVal row As Integer, ByVal color As Color)
            If row < 0 OrElse row >= RowCount Then Return
            Rows(row).DefaultCellStyle.ForeColor = color
        End Sub

        ''' <summary>Sorts by column col (SortOrder.None sorts ascending); SortCompare decides unbound sorts.</summary>
        Public Sub SortByColumn(ByVal col As Integer, ByVal order As SortOrder)
            If col < 0 OrElse col >= ColumnCount OrElse RowCount = 0 Then Return
            Dim dir As System.ComponentModel.ListSortDirection =
                If(order = SortOrder.Descending, System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending)
            Sort(Columns(col), dir)
        End Sub

        ''' <summary>
        ''' Sorts the rows by the column (a header click comes here too). Mono's own sort never raises
        ''' SortCompare, so unbound rows are sorted with a RowComparer that raises it for each pair.
        ''' </summary>
        Public Overrides Sub Sort(ByVal dataGridViewColumn As DataGridViewColumn, ByVal direction As System.ComponentModel.ListSortDirection)
            If dataGridViewColumn Is Nothing OrElse dataGridViewColumn.DataGridView IsNot Me OrElse DataSource IsNot Nothing OrElse VirtualMode Then
                MyBase.Sort(dataGridViewColumn, direction)
                Return
            End If
            Dim keepRow As DataGridViewRow = CurrentRow
            Dim keepCol As Integer = If(CurrentCell Is Nothing, -1, CurrentCell.ColumnIndex)
            Dim order As SortOrder = If(direction = System.ComponentModel.ListSortDirection.Descending, SortOrder.Descending, SortOrder.Ascending)
            MyBase.Sort(New RowComparer(Me, dataGridViewColumn, order))
            ' Sort(IComparer) leaves no sorted column and has no setter for it: set the grid's own fields,
            ' so SortedColumn/SortOrder, the glyph and the next header click (which reverses) read right.
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Dim sortedField As Reflection.FieldInfo = GetType(DataGridView).GetField("sortedColumn", flags)
            Dim orderField As Reflection.FieldInfo = GetType(DataGridView).GetField("sortOrder", flags)
            If sortedField IsNot Nothing Then sortedField.SetValue(Me, dataGridViewColumn)
            If orderField IsNot Nothing Then orderField.SetValue(Me, order)
            dataGridViewColumn.HeaderCell.SortGlyphDirection = order
            ' The current row stays current, as after the grid's own sort.
            If keepRow IsNot Nothing AndAlso keepCol >= 0 AndAlso CurrentCell Is Nothing AndAlso keepRow.Index >= 0 AndAlso keepRow.Visible Then CurrentCell = keepRow.Cells(keepCol)
        End Sub

        ''' <summary>
        ''' Compares two rows by one column: SortCompare's SortResult when a handler sets Handled, else the
        ''' plain comparison (numbers as numbers when the whole column holds numbers, values of one comparable
        ''' type by their order, else the shown text). Equal rows keep their order; the new row stays last.
        ''' </summary>
        Private Class RowComparer
            Implements IComparer

            Private ReadOnly _Grid As TELTANORGridNET
            Private ReadOnly _Column As DataGridViewColumn
            Private ReadOnly _Sign As Integer
            Private ReadOnly _Numeric As Boolean = True

            Public Sub New(ByVal grid As TELTANORGridNET, ByVal column As DataGridViewColumn, ByVal order As SortOrder)
                _Grid = grid
                _Column = column
                _Sign = If(order = SortOrder.Descending, -1, 1)
                Dim d As Double
                For Each r As DataGridViewRow In grid.Rows
                    If r.IsNewRow Then Continue For
                    Dim v As Object = r.Cells(column.Index).Value
                    If v IsNot Nothing AndAlso Not Double.TryParse(v.ToString, d) Then
                        _Numeric = False
                        Exit For
                    End If
                Next
            End Sub

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
                Dim a As DataGridViewRow = DirectCast(x, DataGridViewRow)
                Dim b As DataGridViewRow = DirectCast(y, DataGridViewRow)
                If a.IsNewRow OrElse b.IsNewRow Then Return If(a.IsNewRow, 1, 0) - If(b.IsNewRow, 1, 0)
                Dim v1 As Object = a.Cells(_Column.Index).Value
                Dim v2 As Object = b.Cells(_Column.Index).Value
                Dim e As New DataGridViewSortCompareEventArgs(_Column, v1, v2, a.Index, b.Index)
                _Grid.OnSortCompare(e)
                Dim result As Integer = If(e.Handled, e.SortResult, PlainCompare(a, b, v1, v2))
                If result = 0 Then Return a.Index.CompareTo(b.Index)
                Return result * _Sign
            End Function

            Private Function PlainCompare(ByVal a As DataGridViewRow, ByVal b As DataGridViewRow, ByVal v1 As Object, ByVal v2 As Object) As Integer
                If v1 Is Nothing OrElse v2 Is Nothing Then Return If(v1 Is Nothing, 0, 1) - If(v2 Is Nothing, 0, 1)
                If _Numeric Then Return Double.Parse(v1.ToString).CompareTo(Double.Parse(v2.ToString))
                If v1.GetType Is v2.GetType AndAlso TypeOf v1 Is IComparable AndAlso Not TypeOf v1 Is String Then Return DirectCast(v1, IComparable).CompareTo(v2)
                Return String.Compare(Convert.ToString(a.Cells(_Column.Index).FormattedValue), Convert.ToString(b.Cells(_Column.Index).FormattedValue), StringComparison.CurrentCulture)
            End Function
        End Class
#End Region

#Region "Output"
        ''' <summary>
        ''' Writes the visible columns (in display order, with their headers) and the rows as shown to a
        ''' comma-separated file in FileSaveLocation, opens it where the system can, and returns its path.
        ''' </summary>
        Public Function OutputGrid() As String
            Dim folder As String = If(FileSaveLocation, "").Trim
            If folder = "" Then folder = Path.GetTempPath
            If Path.DirectorySeparatorChar <> "\"c Then folder = folder.Replace("\"c, Path.DirectorySeparatorChar)
            Directory.CreateDirectory(folder)
            Dim baseName As String = If(String.IsNullOrEmpty(Name), "Grid", Name)
            Dim fileName As String = Path.Combine(folder, baseName & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".csv")

            Dim cols As List(Of DataGridViewColumn) = VisibleColumns()

            Dim sb As New StringBuilder
            sb.AppendLine(String.Join(",", cols.Select(Function(x) Quote(x.HeaderText))))
            For Each r As DataGridViewRow In Rows
                If r.IsNewRow OrElse Not r.Visible Then Continue For
                Dim values As New List(Of String)
                For Each col As DataGridViewColumn In cols
                    Dim v As Object = r.Cells(col.Index).FormattedValue
                    values.Add(Quote(If(v Is Nothing, "", v.ToString)))
                Next
                sb.AppendLine(String.Join(",", values))
            Next
            File.WriteAllText(fileName, sb.ToString, Encoding.UTF8)
            Try
                Process.Start(New ProcessStartInfo(fileName) With {.UseShellExecute = True})
            Catch ex As Exception
                ' No program is registered for the file here; it stays in FileSaveLocation.
            End Try
            Return fileName
        End Function

        Private Shared Function Quote(ByVal s As String) As String
            If s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                Return """" & s.Replace("""", """""") & """"
            End If
            Return s
        End Function
#End Region

#Region "Events"
        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If IsCurrentCellDirty Then RaiseEvent Dirty("Cell " & GetCurrentColumn() & " of row " & GetCurrentRow() & " changed")
        End Sub

        ''' <summary>
        ''' Under Mono the grid only repaints the cell here: it never sets IsCurrentCellDirty nor raises
        ''' CurrentCellDirtyStateChanged, so the grid raises Dirty and CurrentCellDirtyStateChanged itself the first
        ''' time an edit makes the cell dirty.
        ''' </summary>
        Public Overrides Sub NotifyCurrentCellDirty(ByVal dirty As Boolean)
            Dim wasDirty As Boolean = IsCurrentCellDirty OrElse _EditDirty
            MyBase.NotifyCurrentCellDirty(dirty)
            If IsCurrentCellDirty = dirty Then Return
            _EditDirty = dirty
            If dirty AndAlso Not wasDirty Then
                RaiseEvent Dirty("Cell " & GetCurrentColumn() & " of row " & GetCurrentRow() & " changed")
                OnCurrentCellDirtyStateChanged(EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' Under Mono a click on a check box cell only changes the value it holds in edit mode; as on Windows,
        ''' the cell is made dirty, so that a CurrentCellDirtyStateChanged handler can commit it with EndEdit.
        ''' </summary>
        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            If TypeOf CurrentCell Is DataGridViewCheckBoxCell AndAlso CurrentCell.IsInEditMode Then NotifyCurrentCellDirty(True)
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            _EditDirty = False
            MyBase.OnCellEndEdit(e)
        End Sub

        Protected Overrides Sub OnUserDeletedRow(ByVal e As DataGridViewRowEventArgs)
            MyBase.OnUserDeletedRow(e)
            RaiseEvent Dirty("Row deleted")
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If CurrentCell IsNot Nothing Then RaiseEvent ColumnOrRowChange(CurrentCell.RowIndex, CurrentCell.ColumnIndex, RowCount, ColumnCount)
        End Sub

        Protected Overrides Sub OnRowsAdded(ByVal e As DataGridViewRowsAddedEventArgs)
            MyBase.OnRowsAdded(e)
            For i As Integer = e.RowIndex To Math.Min(RowCount - 1, e.RowIndex + e.RowCount - 1)
                If Rows(i).Height <> _RowHeight Then Rows(i).Height = _RowHeight
            Next
        End Sub

        Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
            If ChangeCellOnRightClick AndAlso e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Try
                    CurrentCell = Rows(e.RowIndex).Cells(e.ColumnIndex)
                Catch ex As Exception
                End Try
            End If
            MyBase.OnCellMouseDown(e)
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If (keyData And Keys.KeyCode) = Keys.Tab AndAlso InterceptTabs AndAlso AutoTabInReadOnlyCell AndAlso CurrentCell IsNot Nothing Then
                Dim back As Boolean = (keyData And Keys.Shift) = Keys.Shift
                If MoveToEditableCell(back) Then Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        ''' <summary>Moves to the next (or previous) cell that may be edited.</summary>
        Private Function MoveToEditableCell(ByVal back As Boolean) As Boolean
            Dim r As Integer = CurrentCell.RowIndex
            Dim c As Integer = CurrentCell.ColumnIndex
            Dim steps As Integer = RowCount * Math.Max(1, ColumnCount)
            For i As Integer = 1 To steps
                If back Then
                    c -= 1
                    If c < 0 Then c = ColumnCount - 1 : r -= 1
                Else
                    c += 1
                    If c >= ColumnCount Then c = 0 : r += 1
                End If
                If r < 0 OrElse r >= RowCount Then Return False
                Dim cell As DataGridViewCell = Rows(r).Cells(c)
                If cell.Visible AndAlso Not cell.ReadOnly Then
                    CurrentCell = cell
                    Return True
                End If
            Next
            Return False
        End Function
#End Region

    End Class

End Namespace
