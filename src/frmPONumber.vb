' Dialog used when a PO number cannot be assigned automatically. OK rejects a blank entry.
' Otherwise it stores the trimmed entry, zero-padded to six characters, in _SetPONumber, sets
' _booPONumEntered and closes.
Partial Public Class frmPONumber

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer
        InitializeComponent()

    End Sub

    Private Sub frmPONumber_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.lblCaption.Text = "Could not automatically assign PO number."
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Me.txtPONumber.Text.Trim = "" Then

            MsgBox("A PO Number must be entered.")
            Exit Sub

        End If

        ' For example, " 42 " becomes "000042". Entries longer than six characters are kept
        ' unchanged.
        _SetPONumber = Me.txtPONumber.Text.Trim.PadLeft(6, "0")
        _booPONumEntered = True

        Me.Close()

    End Sub

End Class
