' Deletes one item or all items of a requisition, chosen from a drop-down. On load, an in-memory
' table gets an "All" row unless the user's CancelIsDelete flag is set, plus one row per item
' number; the table is bound to the combo and the saved form layout is restored. OK calls
' DeleteRequisitionCall twice, first with True and then with False, passing a padded item number
' or an empty string for all items.
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI

Public Class frmRQDelete

    Private CurrentReq As New Requisition


    Dim _dsDropDownLists As New DataSet("DropDownList")
    ''' <summary>
    ''' This table backs the combo; in every row, Key and Description hold the same text.
    ''' </summary>
    Dim _dtItems As DataTable = _dsDropDownLists.Tables.Add("AutoNum")

    Public Sub New(ByRef _CurrentReq As Requisition)
        Me.InitializeComponent()
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        Me.CurrentReq = _CurrentReq
    End Sub


    Private Sub frmRQDelete_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call SaveFormSettings(Me)
    End Sub

    Private Sub frmAssignPONum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtReqNum.Text = CurrentReq.ReqNumber
        Me.txtReqNum.Editable = False

        With Me._dtItems
            Dim dr As DataRow
            Dim parm0 As Integer
            Dim parm1 As Integer

            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            ' With CancelIsDelete set, no "All" row is offered, so only single items can be
            ' deleted.
            If _USERSEC_PXENCD.CancelIsDelete Then
                ' do nothing
            Else
                dr = .NewRow
                dr("Key") = "All"
                dr("Description") = "All"
                .Rows.Add(dr)
            End If
            Try
                parm0 = 0
                parm1 = CurrentReq.ItemCount
                ' An ItemCount of 3 adds rows "1", "2" and "3"; a count of zero or less adds none.
                For parm0 = 1 To parm1
                    dr = .NewRow
                    dr("Key") = parm0.ToString
                    dr("Description") = parm0.ToString
                    .Rows.Add(dr)
                Next
            Catch ex As Exception

            End Try
        End With

        With Me.cboItem
            .Clear()
            .DataSource = Me._dtItems
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' Index 0 is "All" when that row exists, otherwise item 1; on an empty list the
                ' exception is swallowed.
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        LoadFormSettings(Me, 399, 170)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Me.cboItem.SelectedValue Is Nothing Then Exit Sub
        Me.Enabled = False
        Dim pad As String = Me.cboItem.SelectedValue.ToString
        If pad = "All" Then
            pad = ""
        Else
            ' "7" becomes "07" and "12" stays "12", while "All" was turned into an empty string
            ' above.
            pad = pad.PadLeft(2, "0"c)
        End If
        ' If either call fails, its error is shown and the form is re-enabled so the user can
        ' retry.
        If Not CurrentReq.DeleteRequisitionCall(True, pad) Then
            MsgBox(CurrentReq.DeleteRequisitionError, , "Requisition Entry")
            Me.Enabled = True
            Exit Sub
        End If
        If Not CurrentReq.DeleteRequisitionCall(False, pad) Then
            MsgBox(CurrentReq.DeleteRequisitionError, , "Requisition Entry")
            Me.Enabled = True
            Exit Sub
        End If

        MsgBox("Delete Requisition Successful.", , "Requisition Entry")
        ' Set only after both delete calls succeed.
        booRequisitionDeleted = True
        Me.Enabled = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
