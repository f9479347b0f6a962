' Lists a requisition's items in a read-only grid that can be filtered by description, and prints
' them as fixed-width text through an InstaPrint preview. The constructor builds the grid columns
' and restores saved grid settings. Load then creates the status strip manager and calls
' BindDataToGrid, which rebuilds _ItemDataTable from CurrentReq and hands it to
' CreateDataViewOfItems as a filtered DataView. CreateItemView works from what the grid shows, so
' the filter, the sort order and column visibility all shape the printout. Closing saves form and
' grid settings under the same grid key that FormatMainGrid loads from.
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Public Class frmRQItemPreview


    'Private Members
#Region "Private Members"
    ''' <summary>
    ''' Created only in the Load handler, so it is Nothing whenever Mode is set before the form
    ''' loads.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Set to False in the constructor and never changed afterwards, so every Mode assignment runs
    ''' EnableDisableFields.
    ''' </summary>
    Private _InitialLoad As Boolean
    ''' <summary>
    ''' Backing value for Mode; it is passed to SetUpStatusStrips both in the property setter and in
    ''' Load.
    ''' </summary>
    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE
    ''' <summary>
    ''' The requisition whose items are listed. The constructor starts with an empty one, and the
    ''' overloaded constructor replaces it before Load binds the grid.
    ''' </summary>
    Private CurrentReq As Requisition
    ''' <summary>
    ''' Rebuilt from scratch on every BindDataToGrid call. Every column holds preformatted text
    ''' rather than numbers.
    ''' </summary>
    Private _ItemDataTable As DataTable
    ''' <summary>
    ''' Collects the text lines of the printout. The same instance is reused across prints, and
    ''' ClearText empties it at the start of each one.
    ''' </summary>
    Private inpMain As TELTANORInstaPrint

#End Region

    ''' <summary>
    ''' Fields are created before InitializeComponent, and FormatMainGrid runs after it because
    ''' grdMain only exists once the designer code has run. No data is bound yet; that waits for
    ''' Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _InitialLoad = False
        CurrentReq = New Requisition
        _ItemDataTable = New DataTable("ItemDataTable")
        inpMain = New TELTANORInstaPrint
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        SetupIcons()
        FormatMainGrid()

    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor so the grid columns exist, then swaps in the
    ''' caller's requisition. Binding happens in Load, so the swap is in place before any rows are
    ''' built.
    ''' </summary>
    Public Sub New(ByRef Req As Requisition)
        Me.New()
        CurrentReq = Req
    End Sub

    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As TELTANOREnumerations.DATA_FORM_MODE)

            ' The value is stored first so the status strip call below, which reads Mode, sees the
            ' new value.
            _Mode = value
            ' Before Load, _SSManager is Nothing and the call throws. The empty Catch drops that
            ' exception, and Load applies the stored Mode once the manager exists.
            Try
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.SS_ASSTANDARDSTATUSSTRIP, Mode)
            Catch
            End Try

            'If this is the initial form Load then set the Enable/Disable logic
            'to false. After the form load event then set to true
            If _InitialLoad = False Then
                EnableDisableFields()
            End If

        End Set
    End Property

#Region "Form Load and Close Functions"
    Private Sub frmRQItemPreview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The grid key passed below must match the key FormatMainGrid passes to LoadGridSettings,
        ' or saved layouts are never read back.
        SaveCustomSettings.SaveFormSettings(Me, "")
        SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmRQItemPreviewGrid")
    End Sub

    ''' <summary>
    ''' Order matters: the caption comes first, then the status strip manager is built, then the
    ''' grid is bound, and only then are saved form settings restored.
    ''' </summary>
    Private Sub frmRQItemPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        setupFormCaption()
        'Setup status strip options for this form
        _SSManager = New TELTANORStatusStripManager(Me)
        ' Repeats the setter's status strip setup now that the manager exists, using whatever Mode
        ' was assigned before the form loaded.
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.SS_ASSTANDARDSTATUSSTRIP, Mode)

        ' The grid's own file output goes to the user's temp folder, the same default
        ' CreateItemView gives inpMain.
        grdMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        ' Rows are built here rather than in the constructor, so a requisition supplied through
        ' the overloaded constructor is already in place.
        BindDataToGrid()

        SaveCustomSettings.LoadFormSettings(Me, 963, 617, "")
        'If this is the initial form Load then set the Enable/Disable logic
        'to true
        EnableDisableFields()


    End Sub
#End Region

#Region "Command Menu / Toolbar Routines"
    ''' <summary>
    ''' The toolbar button and the menu item share this handler, which builds the text printout of
    ''' the grid.
    ''' </summary>
    Private Sub tsbPOQuickView_Click(sender As Object, e As EventArgs) Handles tsbPOQuickView.Click, mnuPOQuickView.Click
        CreateItemView()
    End Sub

    ''' <summary>
    ''' The settings dialog receives grdMain itself, so any changes it makes apply directly to the
    ''' live grid.
    ''' </summary>
    Private Sub mnuGridSettings_Click(sender As Object, e As EventArgs) Handles mnuGridSettings.Click
        Dim frm As frmRQReqItemGridSettings
        frm = New frmRQReqItemGridSettings(grdMain)

        ' Exceptions from the dialog are dropped, and Finally still disposes the dialog either
        ' way.
        Try
            frm.ShowDialog()
        Catch ex As Exception

        Finally
            frm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Setting Text to empty raises TextChanged only if the text actually changed. The explicit
    ''' call below refreshes the view even when the box was already empty.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        txtDesc.Text = ""
        CreateDataViewOfItems()
    End Sub

    ''' <summary>
    ''' Every keystroke builds a new filtered DataView and rebinds the grid.
    ''' </summary>
    Private Sub txtDesc_TextChanged(sender As Object, e As EventArgs) Handles txtDesc.TextChanged
        CreateDataViewOfItems()
    End Sub

    Private Sub tsbPrintGrid_Click(sender As Object, e As EventArgs) Handles tsbPrintGrid.Click, mnuPrintGrid.Click
        grdMain.OutputGrid()
    End Sub
    Private Sub tsbPrintForm_Click(sender As Object, e As EventArgs) Handles tsbPrintForm.Click, mnuPrint.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub
    Private Sub tsmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
    End Sub

#End Region



    ''' <summary>
    ''' Rebuilds all rows from CurrentReq. Any earlier table is dropped, and IntializeDatasets
    ''' supplies a fresh one with 17 string columns.
    ''' </summary>
    Public Sub BindDataToGrid()

        'Clear out the old datatable
        _ItemDataTable = Nothing

        Call IntializeDatasets()
        Dim dr As DataRow
        ' Never shown on the form; it is used only as a number formatter. Each value is set by
        ' choosing MoneyPrecision, assigning ClipText and then reading Text, so the precision must
        ' be set before each ClipText.
        Dim txtItemQuantity As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
        txtItemQuantity.AllowNegativeNumbers = False
        txtItemQuantity.DisplayCommas = True
        txtItemQuantity.DisplayDollarSign = False
        txtItemQuantity.DisplayZeroWhenEmpty = True
        txtItemQuantity.MoneyPrecision = 4

        ' Items with status "D" and items flagged as skipped get no row. Surviving rows therefore
        ' may not line up with item indexes, which is why ItemNo stores the index.
        For i As Integer = 0 To CurrentReq.ItemCount - 1
            If CurrentReq.ItemStatus(i) <> "D" Then
                ' Add row to datatable if not marked as delete
                If CurrentReq.ItemSkipped(i) = False Then
                    dr = _ItemDataTable.NewRow
                    dr("Item") = CurrentReq.ItemNumber(i)
                    dr("Desc") = CurrentReq.ItemDescription(i)
                    dr("Print") = CurrentReq.ItemPrint(i)
                    dr("Split") = CurrentReq.ItemSplit(i)
                    ' Quantities show no decimals when the server data type is "MPE" and two
                    ' otherwise.
                    If _MySocketProxy.ServerDataType.Trim() = "MPE" Then
                        txtItemQuantity.MoneyPrecision = 0
                    Else
                        txtItemQuantity.MoneyPrecision = 2
                    End If
                    txtItemQuantity.ClipText = CurrentReq.ItemQuantity(i)
                    dr("Quantity") = txtItemQuantity.Text
                    dr("Unit") = CurrentReq.ItemUnit(i)
                    ' Unit cost is formatted with four decimals, and the precision drops back to
                    ' two for the subtotal below.
                    txtItemQuantity.MoneyPrecision = 4
                    txtItemQuantity.ClipText = CurrentReq.ItemUnitCost(i)
                    dr("UnitCost") = txtItemQuantity.Text

                    txtItemQuantity.MoneyPrecision = 2
                    txtItemQuantity.ClipText = CurrentReq.ItemTotalCost(i)
                    dr("SubTotal") = txtItemQuantity.Text

                    'compute the estimated tax
                    If CurrentReq.ItemTax(i) = "Y" Then
                        Dim decToInput As Double = 0
                        Dim decTax As Decimal
                        Try
                            ' If either value cannot be converted to Double, the exception is
                            ' dropped and the tax stays 0.
                            decToInput = decToInput + Math.Round(CDbl(CurrentReq.ItemTotalCost(i)) * (CDbl(CurrentReq.ItemRate) / 100), 2, MidpointRounding.AwayFromZero)
                        Catch ex As Exception

                        End Try
                        txtItemQuantity.ClipText = decToInput.ToString
                        dr("EstTax") = txtItemQuantity.Text
                        ' Assigning Nothing to a Decimal sets it to 0. That is the value used if
                        ' the conversion below throws.
                        decTax = Nothing
                        Try
                            ' The Double tax plus the Decimal total is computed as a Double and
                            ' then stored back into the Decimal.
                            decTax = decToInput + CDec(CurrentReq.ItemTotalCost(i))
                        Catch ex As Exception

                        End Try

                        txtItemQuantity.ClipText = decTax.ToString
                        dr("EstTotal") = txtItemQuantity.Text
                    Else
                        ' For untaxed items the textbox still holds the formatted subtotal from
                        ' above, so EstTotal equals SubTotal.
                        dr("EstTax") = "0.00"
                        dr("EstTotal") = txtItemQuantity.Text
                    End If

                    dr("Tax") = CurrentReq.ItemTax(i)
                    dr("Stock") = CurrentReq.ItemStockNumber(i)
                    dr("FA") = CurrentReq.ItemAsset(i)
                    ' On "MPE" servers the discount cells stay empty. FormatMainGrid hides those
                    ' columns in that case as well.
                    If _MySocketProxy.ServerDataType.Trim() <> "MPE" Then
                        dr("DF") = CurrentReq.ItemDiscountFlag(i)
                        txtItemQuantity.MoneyPrecision = 4
                        txtItemQuantity.ClipText = CurrentReq.ItemDiscountPercent(i)
                        dr("DP") = txtItemQuantity.Text
                        txtItemQuantity.MoneyPrecision = 2
                        txtItemQuantity.ClipText = CurrentReq.ItemDiscountAmount(i)
                        dr("DA") = txtItemQuantity.Text
                    End If
                    ' Stores the item's original index in CurrentReq. CreateItemView uses it to
                    ' fetch the description array even after deleted or skipped items have shifted
                    ' row positions; for example, if item 0 is deleted, the first row carries "1".
                    dr("ItemNo") = i.ToString

                    _ItemDataTable.Rows.Add(dr)
                End If
            End If
        Next
        ' Marks every new row as unchanged.
        _ItemDataTable.AcceptChanges()
        ' Clears any leftover filter text before the view is built.
        txtDesc.Text = ""
        CreateDataViewOfItems()

    End Sub

    ''' <summary>
    ''' Any exception while building or binding the view is dropped, and the grid keeps its previous
    ''' source.
    ''' </summary>
    Private Sub CreateDataViewOfItems()
        Try

            ' A new view replaces the old one each time, so the filter and the sort below are
            ' applied again on every call.
            Dim dv As New DataView(_ItemDataTable)
            ' The trimmed text is escaped and wrapped in leading and trailing * wildcards, so
            ' matches can fall anywhere in the description; "pen" matches "Blue pens, box".
            dv.RowFilter = "Desc LIKE '*" & EscapeLikeValue(txtDesc.Text.Trim()) & "*'"
            grdMain.DataSource = dv
            grdMain.ReadOnly = True
            ' Sorts descending by the grid's first column each time the view is rebuilt.
            grdMain.SortByColumn(0, SortOrder.Descending)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Makes user text literal inside a RowFilter LIKE pattern. *, %, [ and ] are each wrapped in
    ''' brackets, and a single quote is doubled so it cannot end the string literal. For example,
    ''' 50% off's becomes 50[%] off''s.
    ''' </summary>
    Private Shared Function EscapeLikeValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In value
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Defines the table schema. Column names must match the DataPropertyName values set in
    ''' FormatMainGrid and the cell names read by CreateItemView. An exception partway through is
    ''' dropped and leaves a partial table.
    ''' </summary>
    Private Sub IntializeDatasets()
        Try

            Dim workColumn As DataColumn
            _ItemDataTable = New DataTable("ItemDataTable")

            ' =================================================
            'Start Item DataTable Schema
            ' =================================================
            workColumn = New DataColumn()
            workColumn.ColumnName = "Item"
            ' All columns are String because values arrive preformatted. Sorting a numeric-looking
            ' column therefore compares text, so "10" sorts before "9".
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "Desc"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "Print"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "Split"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)


            workColumn = New DataColumn()
            workColumn.ColumnName = "Quantity"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "Unit"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "UnitCost"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "SubTotal"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "EstTax"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "EstTotal"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "Tax"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "Stock"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "FA"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "DF"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "DP"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "DA"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            workColumn = New DataColumn()
            workColumn.ColumnName = "ItemNo"
            workColumn.DataType = System.Type.GetType("System.String")
            _ItemDataTable.Columns.Add(workColumn)

            'End Item DataTable

        Catch ex As Exception

        End Try
    End Sub

#Region "Print Item View"
    ''' <summary>
    ''' Builds a fixed-width text report of the grid's visible rows and columns. Each column's
    ''' header text is the same width as its padded detail cells so they line up.
    ''' </summary>
    Private Sub CreateItemView()

        Try

            'If no setting put in a file output location...place in user\temp and assume its loaded
            If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
                inpMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
            End If

            inpMain.SetFormWidth = 900
            ' Checks the full table, not the filtered grid. A filter that matches nothing still
            ' produces a printout with headers and no item lines.
            If _ItemDataTable.Rows.Count <> 0 Then

                inpMain.ClearText()

                inpMain.AddLine("                                                Item Preview", 0)
                inpMain.AddLine("", 0)
                Dim line As String = ""
                With grdMain
                    ' Output header columns
                    If .Columns("Item").Visible = True Then
                        line = line & " Item"
                    End If
                    If .Columns("Print").Visible = True Then
                        line = line & " Print"
                    End If
                    If .Columns("Split").Visible = True Then
                        line = line & " Split"
                    End If
                    If .Columns("Quantity").Visible = True Then
                        line = line & "  Qty "
                    End If
                    If .Columns("Unit").Visible = True Then
                        line = line & " Unit"
                    End If
                    If .Columns("UnitCost").Visible = True Then
                        line = line & "  Unit Cost "
                    End If
                    If .Columns("SubTotal").Visible = True Then
                        line = line & "  Sub-Total "
                    End If
                    If .Columns("EstTax").Visible = True Then
                        line = line & "   Est Tax  "
                    End If
                    If .Columns("EstTotal").Visible = True Then
                        line = line & "  Est Total "
                    End If
                    If .Columns("Tax").Visible = True Then
                        line = line & " Tax"
                    End If
                    If .Columns("Stock").Visible = True Then
                        line = line & " Stock#"
                    End If
                    If .Columns("FA").Visible = True Then
                        line = line & " FA"
                    End If
                    If .Columns("DF").Visible = True Then
                        line = line & " DF"
                    End If
                    If .Columns("DP").Visible = True Then
                        line = line & "   Disc% "
                    End If
                    If .Columns("DA").Visible = True Then
                        line = line & "   Disc Amt "
                    End If
                End With

                inpMain.AddLine(line, 0)

                Dim lineDet As String = ""
                ' Walks grdMain.Rows, so the output follows the grid's current filter and sort
                ' order.
                For Each Row As DataGridViewRow In grdMain.Rows
                    lineDet = ""
                    If grdMain.Columns("Item").Visible = True Then
                        ' PadLeft and PadRight only widen values and never truncate them. A value
                        ' longer than its width pushes the rest of the line to the right.
                        lineDet = lineDet & Row.Cells("Item").Value.ToString.PadLeft(4, " "c)
                        lineDet = lineDet & " "
                    End If
                    If grdMain.Columns("Print").Visible = True Then
                        lineDet = lineDet & "   "
                        ' Padding a one-character field to width 1 only guarantees at least one
                        ' character. Together with the three leading and two trailing spaces it
                        ' fills the 6 characters of " Print".
                        lineDet = lineDet & Row.Cells("Print").Value.ToString.PadLeft(1, " "c)
                        lineDet = lineDet & "  "
                    End If
                    If grdMain.Columns("Split").Visible = True Then
                        lineDet = lineDet & "  "
                        lineDet = lineDet & Row.Cells("Split").Value.ToString.PadLeft(2, " "c)
                        lineDet = lineDet & "  "
                    End If
                    If grdMain.Columns("Quantity").Visible = True Then
                        lineDet = lineDet & Row.Cells("Quantity").Value.ToString.PadLeft(6, " "c)
                    End If
                    If grdMain.Columns("Unit").Visible = True Then
                        lineDet = lineDet & " "
                        lineDet = lineDet & Row.Cells("Unit").Value.ToString.PadRight(4, " "c)
                    End If
                    If grdMain.Columns("UnitCost").Visible = True Then
                        lineDet = lineDet & " "
                        lineDet = lineDet & Row.Cells("UnitCost").Value.ToString.PadLeft(11, " "c)
                    End If
                    If grdMain.Columns("SubTotal").Visible = True Then
                        lineDet = lineDet & " "
                        lineDet = lineDet & Row.Cells("SubTotal").Value.ToString.PadLeft(11, " "c)
                    End If
                    If grdMain.Columns("EstTax").Visible = True Then
                        lineDet = lineDet & " "
                        lineDet = lineDet & Row.Cells("EstTax").Value.ToString.PadLeft(11, " "c)
                    End If
                    If grdMain.Columns("EstTotal").Visible = True Then
                        lineDet = lineDet & " "
                        lineDet = lineDet & Row.Cells("EstTotal").Value.ToString.PadLeft(11, " "c)
                    End If
                    If grdMain.Columns("Tax").Visible = True Then
                        lineDet = lineDet & "  "
                        lineDet = lineDet & Row.Cells("Tax").Value.ToString.PadRight(2, " "c)
                    End If
                    If grdMain.Columns("Stock").Visible = True Then
                        lineDet = lineDet & " "
                        lineDet = lineDet & Row.Cells("Stock").Value.ToString.PadRight(6, " "c)
                    End If
                    If grdMain.Columns("FA").Visible = True Then
                        lineDet = lineDet & "  "
                        lineDet = lineDet & Row.Cells("FA").Value.ToString.PadRight(1, " "c)
                    End If
                    If grdMain.Columns("DF").Visible = True Then
                        lineDet = lineDet & "  "
                        lineDet = lineDet & Row.Cells("DF").Value.ToString.PadRight(1, " "c)
                    End If
                    If grdMain.Columns("DP").Visible = True Then
                        ' No separator is added before Disc%, because its 9-character pad already
                        ' matches the 9-character "   Disc% " header.
                        lineDet = lineDet & Row.Cells("DP").Value.ToString.PadLeft(9, " "c)
                    End If
                    If grdMain.Columns("DA").Visible = True Then
                        lineDet = lineDet & " "
                        lineDet = lineDet & Row.Cells("DA").Value.ToString.PadLeft(11, " "c)
                    End If

                    'Add Item Information to output line
                    inpMain.AddLine(lineDet, 0)

                    ' Resets the buffer so the description lines start empty.
                    lineDet = ""

                    'If there is a description add it to the next line
                    If grdMain.Columns("Desc").Visible = True Then
                        Dim desc As String()
                        ' Description lines come from CurrentReq through the hidden ItemNo index,
                        ' not from the grid's Desc cell, so the full multi-line description is
                        ' printed.
                        desc = CurrentReq.ItemDescriptionAsArray(CInt(Row.Cells("ItemNo").Value))

                        Dim firstTime As Boolean = True
                        For Each descLine As String In desc
                            lineDet = ""

                            ' The first line carries the 18-character "     Description: " label,
                            ' and continuation lines are indented by 18 spaces so the text lines
                            ' up under it.
                            If firstTime = True Then
                                lineDet += "     Description: "
                                firstTime = False
                            Else
                                lineDet += "                  "
                            End If
                            lineDet = lineDet & descLine.PadRight(60, " "c)
                            inpMain.AddLine(lineDet, 0)
                        Next descLine
                    End If
                Next

                'Render Output
                Try
                    ' Exceptions while showing the preview are dropped separately, so they do not
                    ' reach the outer handler.
                    inpMain.ShowInstaPrint(False)

                Catch ex3 As Exception

                End Try

            Else

                MsgBox("There was no data found to print.", MsgBoxStyle.OkOnly, "Purchase Order Quick View")

            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Data Format and Fill Procedures"

    ''' <summary>
    ''' Called from the constructor. Each column's name and DataPropertyName must match a table
    ''' column for the binding to fill it.
    ''' </summary>
    Private Sub FormatMainGrid()

        With grdMain

            'set gridlike properties
            .Editable = True
            ' Cells cannot be edited, because every column and the grid itself are read-only.
            .ReadOnly = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            'allow ordering of columns for user
            .AllowUserToOrderColumns = True

            ' add columns to grid
            .Columns.Add("Item", "Item")
            .Columns("Item").HeaderText = "Item"
            .Columns("Item").Width = 38
            .Columns("Item").ReadOnly = True
            .Columns("Item").Visible = True
            .Columns("Item").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Item").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Item").DataPropertyName = "Item"

            .Columns.Add("Desc", "Desc")
            .Columns("Desc").HeaderText = "Description"
            .Columns("Desc").Width = 250
            .Columns("Desc").ReadOnly = True
            .Columns("Desc").Visible = True
            .Columns("Desc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Desc").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Desc").DataPropertyName = "Desc"

            .Columns.Add("Print", "Print")
            .Columns("Print").HeaderText = "Print"
            .Columns("Print").Width = 45
            .Columns("Print").ReadOnly = True
            .Columns("Print").Visible = True
            .Columns("Print").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Print").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Print").DataPropertyName = "Print"

            .Columns.Add("Split", "Split")
            .Columns("Split").HeaderText = "Split"
            .Columns("Split").Width = 45
            .Columns("Split").ReadOnly = True
            .Columns("Split").Visible = True
            .Columns("Split").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Split").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Split").DataPropertyName = "Split"

            .Columns.Add("Quantity", "Quantity")
            .Columns("Quantity").HeaderText = "Qty"
            .Columns("Quantity").Width = 35
            .Columns("Quantity").ReadOnly = True
            .Columns("Quantity").Visible = True
            .Columns("Quantity").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("Quantity").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Quantity").DataPropertyName = "Quantity"

            .Columns.Add("Unit", "Unit")
            .Columns("Unit").HeaderText = "Unit"
            .Columns("Unit").Width = 45
            .Columns("Unit").ReadOnly = True
            .Columns("Unit").Visible = True
            .Columns("Unit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Unit").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Unit").DataPropertyName = "Unit"

            .Columns.Add("UnitCost", "Unit Cost")
            .Columns("UnitCost").HeaderText = "Unit Cost"
            .Columns("UnitCost").Width = 80
            .Columns("UnitCost").ReadOnly = True
            .Columns("UnitCost").Visible = True
            .Columns("UnitCost").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("UnitCost").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("UnitCost").DataPropertyName = "UnitCost"

            .Columns.Add("SubTotal", "SubTotal")
            .Columns("SubTotal").HeaderText = "Sub-Total"
            .Columns("SubTotal").Width = 80
            .Columns("SubTotal").ReadOnly = True
            .Columns("SubTotal").Visible = True
            .Columns("SubTotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("SubTotal").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("SubTotal").DataPropertyName = "SubTotal"

            .Columns.Add("EstTax", "EstTax")
            .Columns("EstTax").HeaderText = "Estimated Tax"
            .Columns("EstTax").Width = 80
            .Columns("EstTax").ReadOnly = True
            .Columns("EstTax").Visible = True
            .Columns("EstTax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("EstTax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("EstTax").DataPropertyName = "EstTax"

            .Columns.Add("EstTotal", "EstTotal")
            .Columns("EstTotal").HeaderText = "Est. Total w/ Tax"
            .Columns("EstTotal").Width = 80
            .Columns("EstTotal").ReadOnly = True
            .Columns("EstTotal").Visible = True
            .Columns("EstTotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("EstTotal").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("EstTotal").DataPropertyName = "EstTotal"

            .Columns.Add("Tax", "Tax")
            .Columns("Tax").HeaderText = "Tax"
            .Columns("Tax").Width = 35
            .Columns("Tax").ReadOnly = True
            .Columns("Tax").Visible = True
            .Columns("Tax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Tax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Tax").DataPropertyName = "Tax"

            .Columns.Add("Stock", "Stock")
            .Columns("Stock").HeaderText = "Stock#"
            .Columns("Stock").Width = 52
            .Columns("Stock").ReadOnly = True
            .Columns("Stock").Visible = True
            .Columns("Stock").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("Stock").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Stock").DataPropertyName = "Stock"

            .Columns.Add("FA", "FA")
            .Columns("FA").HeaderText = "FA"
            .Columns("FA").Width = 25
            .Columns("FA").ReadOnly = True
            .Columns("FA").Visible = True
            .Columns("FA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("FA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("FA").DataPropertyName = "FA"

            .Columns.Add("DF", "DF")
            .Columns("DF").HeaderText = "DF"
            .Columns("DF").Width = 25
            .Columns("DF").ReadOnly = True
            ' Discount flag, percent and amount are hidden on "MPE" servers, matching
            ' BindDataToGrid, which leaves them empty there.
            If _MySocketProxy.ServerDataType.Trim() = "MPE" Then
                .Columns("DF").Visible = False
            Else
                .Columns("DF").Visible = True
            End If
            .Columns("DF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("DF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DF").DataPropertyName = "DF"

            .Columns.Add("DP", "DP")
            .Columns("DP").HeaderText = "Disc%"
            .Columns("DP").Width = 60
            .Columns("DP").ReadOnly = True
            If _MySocketProxy.ServerDataType.Trim() = "MPE" Then
                .Columns("DP").Visible = False
            Else
                .Columns("DP").Visible = True
            End If
            .Columns("DP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("DP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DP").DataPropertyName = "DP"

            .Columns.Add("DA", "DA")
            .Columns("DA").HeaderText = "Disc Amt"
            .Columns("DA").Width = 80
            .Columns("DA").ReadOnly = True
            If _MySocketProxy.ServerDataType.Trim() = "MPE" Then
                .Columns("DA").Visible = False
            Else
                .Columns("DA").Visible = True
            End If
            .Columns("DA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("DA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DA").DataPropertyName = "DA"

            ' Hidden column that carries each row's original item index for CreateItemView.
            .Columns.Add("ItemNo", "ItemNo")
            .Columns("ItemNo").HeaderText = "ItemNo"
            .Columns("ItemNo").Width = 250
            .Columns("ItemNo").ReadOnly = True
            .Columns("ItemNo").Visible = False
            .Columns("ItemNo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("ItemNo").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("ItemNo").DataPropertyName = "ItemNo"


        End With
        'Load Grid Settings
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, True, "frmRQItemPreviewGrid")

    End Sub

#End Region


#Region "Local Private Routines"

    Private Sub DisplayStatus(ByVal msg As String)
        ' Writes msg to this form's status strip through the shared manager.
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub


    Private Sub EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Menu items and toolbar buttons for the same action get the same icon. The toolbar tooltips
    ''' also show key hints.
    ''' </summary>
    Private Sub SetupIcons()
        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap
        mnuPOQuickView.Image = TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap
        tsbPOQuickView.Image = TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap
        tsbPOQuickView.ToolTipText = "Print Items - [Ctrl + F11] "
    End Sub

    Private Sub setupFormCaption()
        Try
            ' If building the caption throws, the Catch builds it again with "NO NAME" in place of
            ' the CurrentDistRecord name.
            CoreRoutines.SetupFormCaption(Me, "Item Preview", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        Catch
            CoreRoutines.SetupFormCaption(Me, "Item Preview", TELTANORClass.UserDiNo & " - " & "NO NAME", "TELTANOR/OASIS")
        End Try
    End Sub
#End Region


End Class
