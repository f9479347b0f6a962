' Lets the user choose which columns of a caller's grid are visible, and writes those choices back
' to that grid. On load, the grid's columns are copied into a two-column DataTable (name and
' visible flag) that is bound to grdMain, and the form's saved settings are restored. Select All
' and Unselect All set every row's flag. Save applies each row's flag to the column with the same
' name and then closes the form. Form settings are saved again on closing.
#Region "Imports"

Imports TELTANORSystem.GUI.Masks
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Shared
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetPOReqLookup

#End Region

Public Class frmRQReqItemGridSettings
    ''' <summary>
    ''' Rows shown in grdMain, one per offered column; its columns are created in FormatMainGrid.
    ''' </summary>
    Private WithEvents _DisplayDataTable As DataTable = New DataTable()
    ''' <summary>
    ''' The caller's grid; Save changes its columns' Visible flags directly.
    ''' </summary>
    Private _Grid As TELTANORGridNET

#Region "Form Methods"
    Public Sub New(ByRef Grid As TELTANORGridNET)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _Grid = Grid
    End Sub
#End Region
#Region "Form Events"
    Private Sub frmRQItemPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim icoMain As System.Drawing.Icon

        icoMain = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        Me.Icon = icoMain
        tsbSelectAll.Image = TELTANORGlobal.GetTELTANORIcon("icoQSSCHKBOX24").ToBitmap
        tsbUnselectAll.Image = TELTANORGlobal.GetTELTANORIcon("icoCOMMON_PROPERTIES_DOC24UNCHECK").ToBitmap
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuSelectAll.Image = TELTANORGlobal.GetTELTANORIcon("icoQSSCHKBOX24").ToBitmap
        mnuUnselectAll.Image = TELTANORGlobal.GetTELTANORIcon("icoCOMMON_PROPERTIES_DOC24UNCHECK").ToBitmap
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        ' Fills the rows before the stored form settings are applied.
        FormatMainGrid()
        SaveCustomSettings.LoadFormSettings(Me, 370, 436, "")
    End Sub
    Private Sub frmRQItemPreview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub
#End Region
#Region "Private Methods"
    Private Sub FormatMainGrid()
        Try
            ' Guards against adding the columns twice; rows, however, are appended on every call.
            If _DisplayDataTable.Columns.Count = 0 Then
                With _DisplayDataTable
                    .Columns.Add("Column Name", Type.GetType("System.String"))
                    .Columns.Add("Visible", Type.GetType("System.Boolean"))
                End With
            End If

            grdMain.DataSource = _DisplayDataTable
            For i As Integer = 0 To _Grid.Columns.Count - 1
                ' The empty branch leaves DF, DP and DA off the list when the server type is MPE,
                ' so Save never changes their visibility.
                If _MySocketProxy.ServerDataType.Trim = "MPE" AndAlso (_Grid.Columns(i).Name = "DF" OrElse _Grid.Columns(i).Name = "DP" OrElse _Grid.Columns(i).Name = "DA") Then
                Else
                    ' Skipping ItemNo means Save can never hide it.
                    If _Grid.Columns(i).Name = "ItemNo" Then Continue For 'Item No is not offered here
                    Dim MyRow As DataRow = _DisplayDataTable.NewRow
                    MyRow(0) = _Grid.Columns(i).Name
                    ' For example, grid columns ItemNo, Qty and a hidden Price give the rows
                    ' Qty/True and Price/False.
                    MyRow(1) = _Grid.Columns(i).Visible
                    _DisplayDataTable.Rows.Add(MyRow)
                End If
            Next

            With grdMain
                .AllowAddNew = False
                .AllowUserToOrderColumns = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .BackgroundColor = Me.BackColor
                .RowHeadersVisible = False
                .Editable = True
            End With
        Catch ex As Exception
        End Try

    End Sub
#End Region

    Private Sub tsbSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click, tsbSelectAll.Click
        For Each MyRow As DataRow In _DisplayDataTable.Rows
            Try
                MyRow("Visible") = True
            Catch ex As Exception

            End Try
        Next
        ' Commits the flag changes so the table holds no pending edits.
        _DisplayDataTable.AcceptChanges()
    End Sub
    Private Sub tsbUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnselectAll.Click, tsbUnselectAll.Click
        For Each MyRow As DataRow In _DisplayDataTable.Rows
            Try
                MyRow("Visible") = False
            Catch ex As Exception

            End Try
        Next
        _DisplayDataTable.AcceptChanges()
    End Sub
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
    End Sub
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click, tsbSave.Click
        Try
            ' Commits a checkbox cell still in edit, so the loop reads the user's latest click.
            grdMain.EndEdit()
            For Each MyRow As DataRow In _DisplayDataTable.Rows
                Try
                    ' The column is looked up by name; if one row fails, the empty Catch skips it
                    ' and the other rows are still applied.
                    _Grid.Columns(MyRow("Column Name").ToString).Visible = MyRow("Visible")
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try
        ' Reached even if the loop throws; closing triggers FormClosing, which saves the form
        ' settings.
        Me.Close()
    End Sub

End Class
