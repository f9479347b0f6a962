' Lets the user pick one warehouse from a table with "Code" and "Display" columns, returning the
' chosen code through _GenericPassString and the outcome through _booCancelled.
Option Strict On
Option Explicit On
Option Infer Off
Public Class frmWarehouse

    'trapping the incoming datatable
    Dim _dsDropDownLists As DataTable

    Sub New(ByRef WarehouseDatatable As DataTable)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        ' The caller's table is stored as given and bound as the drop-down's data source on load.
        _dsDropDownLists = WarehouseDatatable
    End Sub
    Private Sub frmWarehouse_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Starting as cancelled with an empty string means any close other than a valid OK reports
        ' a cancellation.
        _booCancelled = True
        _GenericPassString = ""
        Try
            With cboWarehouse
                .DataSource = _dsDropDownLists
                .ValueMember = "Code"
                .DisplayMember = "Display"
                .DropDownWidth = 200
                .AutoCompleteSource = AutoCompleteSource.ListItems
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .Sorted = False
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' No selection, or a code that is only spaces, keeps the form open.
        If IsNothing(cboWarehouse.SelectedValue) OrElse
            cboWarehouse.SelectedValue.ToString.Trim = "" Then
            MsgBox("A Warehouse must be selected.")
            Exit Sub
        End If
        _booCancelled = False
        _GenericPassString = cboWarehouse.SelectedValue.ToString
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' The flags set on load are left alone, so the caller sees a cancellation.
        Me.Close()
    End Sub
End Class
