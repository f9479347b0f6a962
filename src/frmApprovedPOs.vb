' Shows approved purchase orders from _ApprovedPOs in a grid whose cells are read-only, one row
' per entry, with PO number, requisition number, and the approval date and time. Load sets up the
' status strip, menu and toolbar, restores saved form settings, builds the four grid columns and
' then fills the rows. Clearing sets _ApprovedPOs to Nothing and reloads, which leaves the grid
' empty. On closing, form and grid layout are saved under the key "frmApprovedPOsGrid", the same
' key FormatGrid loads from.
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter
Imports TELTANORSystem.Databases.GLDSYS

Public Class frmApprovedPOs


#Region " Private Variables "
    Private _Mode As DATA_FORM_MODE
    Private _IsDirty As Boolean = False
    Private _HatchColor As System.Drawing.Color
    Private _DontRevertDates As Boolean
    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    ''' <summary>
    ''' Shared, so one value is held by every instance of the form.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    Private _tslEmployee As System.Windows.Forms.ToolStripStatusLabel

    Private _SelectedCommentLines As Integer = 0
    Private _BlankLines As Integer = 85
    Private _HoldtxtNote As String = Nothing
    ''' <summary>
    ''' True only while the Load handler runs; set back to False after the grid is filled.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    Private _strHoldArray() As String = Nothing
    Private _callingProgram As String
    Private _Type As String = Nothing
    Private _Reference As String = Nothing
    Private _NoteYear As String = Nothing
    Private _NoteDist As String = Nothing
    Private _NoteResults() As D_NOTEPAD
    Private _intRecordCount As Integer = -1
    Private _AddSuccessful As Boolean = False
#End Region

#Region " Form Events "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmApprovedPOs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Persists the layout here so the next Load can restore it through LoadSettings and
        ' FormatGrid.
        SaveSettings()
    End Sub

    Private Sub frmApprovedPOs_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _InitialLoad = True
        setUpStatusStrips() 'Start by setting up the status strip.
        SetupMenuIcons() 'Second, we want to make sure all the menu item option icons are set.
        SetupToolbar() 'Third, we want to set the contents of all toolstrip content.
        ' Child order decides how docked controls stack, so the menu and toolbar get fixed
        ' positions and the status strip is brought to the front.
        Me.Controls.SetChildIndex(Me.mnuMain, 5)
        Me.Controls.SetChildIndex(Me.ToolStrip1, 4)
        Me.ssStatus.BringToFront()
        LoadSettings() 'After that, we want to load the last settings saved by the user for this form.

        ' Must run before LoadData, because LoadData writes cells by column index 0 to 3 and those
        ' columns exist only after FormatGrid adds them.
        FormatGrid()

        LoadData()

        ' Grid output files are written to a temp folder under TELTANORPathDataQCCUser.
        grdData.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"
        _InitialLoad = False
        Me.Enabled = True
    End Sub

#End Region

#Region " Menu Events"

    Private Sub mnuErase_Click(sender As Object, e As EventArgs) Handles mnuErase.Click
        ' With the array gone, LoadData clears the rows and exits early, so the grid ends empty
        ' and this form has no way to bring the data back.
        _ApprovedPOs = Nothing
        LoadData()
    End Sub

    Private Sub tsbErase_Click(sender As Object, e As EventArgs) Handles tsbErase.Click
        _ApprovedPOs = Nothing
        LoadData()
    End Sub

    Private Sub tsbPrintGrid_Click(sender As Object, e As EventArgs) Handles tsbPrintGrid.Click
        grdData.OutputGrid()
    End Sub

    Private Sub mnuPrintGrid_Click(sender As Object, e As EventArgs) Handles mnuPrintGrid.Click
        grdData.OutputGrid()
    End Sub

    ''' <summary>
    ''' Only column 2 (Date) gets custom sorting, because its text would otherwise sort as strings;
    ''' for example, 1/5 vs 1/2: date2 is earlier, so the result is 1 and 1/2 sorts first in
    ''' ascending order. If either cell does not parse as a date, Handled stays False and the grid's
    ''' default comparison is used.
    ''' </summary>
    Private Sub grdNotes_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles grdData.SortCompare
        'Put each case statement in a separate case for specific column.

        If e.Column.Index = 2 Then

            'Sort as dates
            If IsDate(e.CellValue1) = True AndAlso IsDate(e.CellValue2) = True Then
                Dim date1 As DateTime = CType(e.CellValue1, DateTime)
                Dim date2 As DateTime = CType(e.CellValue2, DateTime)

                If date1 = date2 Then
                    e.SortResult = 0
                Else
                    If date2 > date1 Then
                        e.SortResult = -1
                    Else
                        e.SortResult = 1
                    End If
                End If
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub tsbPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click
        PrintForm()
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        PrintForm()
    End Sub

    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub
#End Region

#Region " Private Methods "

    Private Sub ClearGrids()

        Try
            ' Any exception while clearing is swallowed.
            grdData.Rows.Clear()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FormatGrid()
        ' This sub sets up the grid
        With grdData
            ' The grid itself allows editing, but every column added below is set ReadOnly, so no
            ' cell can be edited.
            .Editable = True
            .ReadOnly = False
            .GridFont = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .Columns.Add("PO", "PO")
            .Columns("PO").HeaderText = "PO#"
            .Columns("PO").Width = 60
            .Columns("PO").ReadOnly = True
            .Columns("PO").Visible = True
            .Columns("PO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("PO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Req", "Req")
            .Columns("Req").HeaderText = "Req#"
            .Columns("Req").Width = 60
            .Columns("Req").ReadOnly = True
            .Columns("Req").Visible = True
            .Columns("Req").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Req").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Date", "Date")
            .Columns("Date").HeaderText = "Date"
            .Columns("Date").Width = 80
            .Columns("Date").ReadOnly = True
            .Columns("Date").Visible = True
            .Columns("Date").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Date").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft


            .Columns.Add("Time", "Time")
            .Columns("Time").HeaderText = "Time"
            .Columns("Time").Width = 100
            .Columns("Time").ReadOnly = True
            .Columns("Time").Visible = True
            .Columns("Time").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Time").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Runs after all columns are added so the saved layout has columns to apply to; the
            ' key matches the one used in SaveSettings.
            LoadGridSettings(grdData, True, True, False, "frmApprovedPOsGrid")

        End With
    End Sub


    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub


    Private Sub LoadData()

        Try
            'Paint the screen from what is already in the screen properties
            ClearGrids()

            ' Nothing means there is no data, so the grid is left empty after the clear above.
            If _ApprovedPOs Is Nothing Then
                Exit Sub
            End If

            Dim intrec As Integer = 0

            ' Rows start at index 0 because the grid was just cleared, so row intrec matches entry
            ' intrec; for example, three POs give UBound 2 and rows 0, 1 and 2.
            For intrec = 0 To UBound(_ApprovedPOs)
                grdData.AddRow()
                grdData.SetCellValue(0, intrec, _ApprovedPOs(intrec).PONum)
                grdData.SetCellValue(1, intrec, _ApprovedPOs(intrec).ReqNum)
                ' Date and time both come from AppDate, formatted as the short date "d" and the
                ' long time "T" of the current culture; the sort handler parses column 2's text
                ' back into a date.
                grdData.SetCellValue(2, intrec, _ApprovedPOs(intrec).AppDate.ToString("d"))
                grdData.SetCellValue(3, intrec, _ApprovedPOs(intrec).AppDate.ToString("T"))
            Next intrec

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' This method manages the two toolstrips.
    ''' </summary>
    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        ' The status strip is built in custom progress bar mode with MODIFY_MODE.
        _SSManager.SetUpStatusStrips(True, _
                                     True, _
                                     True, _
                                     False, _
                                      True, _
                                       True, _
                                       True, _
                                       True, _
                                       True, _
                               TELTANORStatusStripMode.ShowCustomProgressBar, _
                               DATA_FORM_MODE.MODIFY_MODE)
        ' The manager's message panel is kept in _tslEmployee.
        _tslEmployee = _SSManager.MessagePanel
    End Sub

    Private Sub SetFormMode(ByVal formMode As DATA_FORM_MODE)

    End Sub

    Private Sub SetupMenuIcons()

        ' Menu items and the matching toolbar buttons use the same icons, and their click handlers
        ' call the same methods.
        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")

        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap

        mnuErase.ToolTipText = "Clear Data"
        mnuErase.Image = GetTELTANORIcon("icoERASE24").ToBitmap

    End Sub


    Private Sub SetupToolbar()

        ' The tooltips name the keyboard keys for each toolbar action.
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap

        tsbErase.ToolTipText = "Clear Data [F3]"
        tsbErase.Image = GetTELTANORIcon("icoERASE24").ToBitmap

    End Sub


    Private Sub PrintForm()
        ' Sends this form to TELTANORFormPrinter with two True flags.
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

#End Region

#Region " Saving and Loading Settings "

    'Saving and Loading of Screen settings

    Private Sub SaveSettings()
        SaveFormSettings(Me)
        ' The grid layout is saved with the same key that FormatGrid loads, so the two must stay
        ' in step if either changes.
        SaveGridSettings(grdData, True, True, True, "frmApprovedPOsGrid")
    End Sub

    Private Sub LoadSettings()
        ' Only form settings load here; grid settings load later in FormatGrid, once the columns
        ' exist.
        LoadFormSettings(Me, 367, 396)
    End Sub

#End Region

End Class
