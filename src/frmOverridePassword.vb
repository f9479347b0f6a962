Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

''' <summary>
''' Asks for the district's override password. The forms use the default instance:
''' PromptForPassword(Me) shows it modally, then Password holds what was typed ("" when cancelled)
''' for the caller to compare with the district record.
''' </summary>
Public Class frmOverridePassword

    Private _Password As String = ""

    Public Sub New()

        InitializeComponent()
        Icon = GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub

    Public ReadOnly Property Password() As String
        Get
            Return _Password
        End Get
    End Property

    Public Sub PromptForPassword(ByVal owner As IWin32Window)

        ' Each prompt starts empty, so an earlier entry is never reused.
        _Password = ""
        txtPassword.Text = ""
        Me.ShowDialog(owner)

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        _Password = txtPassword.Text
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        _Password = ""
        Me.Close()

    End Sub

End Class
