' Prompts for a stores order number and hands it back through the shared _booCancelled and
' _GenericPassString values. Load presets the cancelled state, so only an OK with a non-blank,
' non-zero entry clears it before the form closes.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

Public Class frmStoresNumber

    Public Sub New()

        InitializeComponent()
        Icon = GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub

    Private Sub frmStoresNumber_Load(sender As Object, e As EventArgs) Handles Me.Load

        _booCancelled = True
        _GenericPassString = ""

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        If String.IsNullOrWhiteSpace(txtStores.Text) Then
            MsgBox("A stores order number must be entered.")
            Exit Sub
        End If

        _booCancelled = False
        ' Pads to six characters, so "42" becomes "000042"; longer input is kept as typed.
        _GenericPassString = txtStores.Text.PadLeft(6, "0"c)


        If _GenericPassString = "000000" Then
            MsgBox("The stores order number cannot be zero.")
            _booCancelled = True
            Exit Sub
        End If

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

End Class
