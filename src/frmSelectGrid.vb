''' <summary>
''' A chooser dialog that records the user's pick in strGridOutput: Load clears it, the Accounts or
''' Items button sets that word and closes, and Cancel closes leaving it empty.
''' </summary>
Public Class frmSelectGrid

    Private Sub btnAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccounts.Click
        strGridOutput = "Accounts"
        Me.Close()
    End Sub

    Private Sub btnItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItems.Click
        strGridOutput = "Items"
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmSelectGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resetting here means Cancel or closing the window yields an empty value, not one left
        ' over from an earlier showing.
        strGridOutput = ""

        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub
End Class
