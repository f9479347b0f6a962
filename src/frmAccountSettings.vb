' Edits the favorite-list settings: how many accounts and pseudo codes to show, whether each list
' loads at the top or bottom, and up to five favorite accounts and pseudo codes. LoadScreen copies
' the shared settings into the controls, and btnOK_Click copies them back, also removing each
' favorite from the matching MRU list. New entries are checked through server calls before they
' are added. Items can be reordered by drag and drop, and each dropped item is checked again
' before it moves.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.AccountClassValidator
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Public Class frmAccountSettings

    ''' <summary>
    ''' A hidden account control, used only in lbxAccounts_DragDrop to turn dropped text into the
    ''' FoxPro layout before validation.
    ''' </summary>
    Private internalAcctControl As New TELTANORAccountClass

    Public Sub New()
        InitializeComponent()
        Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        Me.Text = "Account Settings"
        ' Both controls are set up with the same CurrentDistRecord, so dropped accounts are
        ' formatted the same way as accounts typed into txtAccount.
        SetUpAccountDataEntry(Me.txtAccount, CurrentDistRecord)
        'Generate a special account control that will helps us validate new accounts entered into the list.
        SetUpAccountDataEntry(Me.internalAcctControl, CurrentDistRecord)

        ' Only real accounts can be typed here, because pseudo codes have their own input box and
        ' list.
        Me.txtAccount.AllowPseudo = False
        Me.txtAccount.AllowDropList = False


    End Sub


    Private Sub frmAccountSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' This runs on every close, including the Me.Close in btnOK_Click, so form settings are
        ' saved whichever way the dialog is closed.
        Call SaveFormSettings(Me, "")
    End Sub

    Private Sub frmAccountSettings_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        LoadScreen()
        Call LoadFormSettings(Me, 897, 366, "")
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ClearSettings()
        LoadScreen()
    End Sub

    Private Sub ClearSettings()
        ' The defaults are written straight into the shared settings, so a Reset stays in effect
        ' even if the dialog is then closed without pressing OK.
        NumberOfAccts = 10
        NumberOfCodes = 10
        LoadPseudoAtTop = True
        LoadAccountAtTop = True
        __FavoriteAccounts.Clear()
        __FavoritePseudo.Clear()
    End Sub

    Private Sub LoadScreen()

        txtNumOfAccts.Text = NumberOfAccts.ToString
        txtNumOfCodes.Text = NumberOfCodes.ToString
        If LoadPseudoAtTop = True Then
            radPTopList.Checked = True
        Else
            radPBottomList.Checked = True
        End If

        If LoadAccountAtTop = True Then
            radATopList.Checked = True
        Else
            radABottomList.Checked = True
        End If

        Try
            ' Each list is cleared before it is filled, so calling this again after Reset does not
            ' add the entries twice.
            lbxAccounts.Items.Clear()
            For Each s As String In __FavoriteAccounts
                lbxAccounts.Items.Add(s)
            Next
        Catch ex As Exception

        End Try

        Try
            lbxPseudoCodes.Items.Clear()
            For Each s As String In __FavoritePseudo
                lbxPseudoCodes.Items.Add(s)
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' The text is converted to an integer implicitly: "12" gives 12, while text such as
            ' "abc" throws and the count becomes 0.
            NumberOfAccts = txtNumOfAccts.Text
        Catch ex As Exception
            NumberOfAccts = 0
        End Try

        Try
            NumberOfCodes = txtNumOfCodes.Text
        Catch ex As Exception
            NumberOfCodes = 0
        End Try

        If radPTopList.Checked = True Then
            LoadPseudoAtTop = True
        Else
            LoadPseudoAtTop = False
        End If

        If radATopList.Checked = True Then
            LoadAccountAtTop = True
        Else
            LoadAccountAtTop = False
        End If

        Try
            ' The favorites are rebuilt from the list box items in order, so any order set by drag
            ' and drop is the order that is saved.
            __FavoriteAccounts.Clear()
            For Each s As String In lbxAccounts.Items
                'If the account exists in the MRUaccounts, remove it
                Try
                    ' An entry is kept in only one of the favorites and MRU lists. If the removal
                    ' fails, the error is swallowed and the favorite is still added.
                    If __mruAccounts.Contains(s) Then __mruAccounts.Remove(s)
                Catch ex As Exception

                End Try
                __FavoriteAccounts.Add(s)
            Next
        Catch ex As Exception

        End Try

        Try
            __FavoritePseudo.Clear()
            For Each s As String In lbxPseudoCodes.Items
                'If the pseudo code exists in the MRU pseudo codes, remove it
                Try
                    If __mruPseudo.Contains(s) Then __mruPseudo.Remove(s)
                Catch ex As Exception

                End Try
                __FavoritePseudo.Add(s)
            Next
        Catch ex As Exception

        End Try
        Me.Close()
    End Sub

    Private Sub btnPAdd_Click(sender As Object, e As EventArgs) Handles btnPAdd.Click
        ' The code is made upper case so the duplicate check matches: "abc" and "ABC" count as the
        ' same code.
        If txtPseudoCode.Text.Trim = "" Then Exit Sub
        Dim psyCode As String = txtPseudoCode.Text.ToUpper

        ' Items are added one at a time, so checking for exactly 5 is enough to cap the list at
        ' five.
        If lbxPseudoCodes.Items.Count = 5 Then
            MsgBox("You can only save 5 favorite Pseudo Codes.", MsgBoxStyle.Critical, "Account Settings")
            Exit Sub
        End If

        If lbxPseudoCodes.Items.Contains(psyCode) Then
            MsgBox("This Pseudo Code is already in your favorites list.", MsgBoxStyle.Critical, "Account Settings")
            Exit Sub
        End If

        'Verify the entered pseudo code is an existing resolved pseudo code:
        Dim faCode As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, UserDiNo, UserYear, psyCode)
        ' An empty or Nothing result from the server lookup means the code did not resolve, so
        ' only codes that resolve are added.
        If String.IsNullOrEmpty(faCode) Then
            MsgBox("That pseudo-code could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
            Exit Sub
        End If

        lbxPseudoCodes.Items.Add(psyCode)
        txtPseudoCode.Text = ""
    End Sub

    Private Sub btnPRemove_Click(sender As Object, e As EventArgs) Handles btnPRemove.Click
        Try
            ' If nothing is selected, SelectedIndex is -1 and RemoveAt throws, so the empty Catch
            ' turns the click into a no-op.
            Dim selItem As Integer = lbxPseudoCodes.SelectedIndex
            lbxPseudoCodes.Items.RemoveAt(selItem)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAAdd_Click(sender As Object, e As EventArgs) Handles btnAAdd.Click
        If txtAccount.Text.Trim = "" Then Exit Sub

        If lbxAccounts.Items.Count = 5 Then
            MsgBox("You can only save 5 favorite Accounts.", MsgBoxStyle.Critical, "Account Settings")
            Exit Sub
        End If

        'Evaluate whether the Account can be used as a favorite...
        Dim results As AccountClassFullValidationInfo = GetAccountClassFullValidationInfo(EntryPoint._MySocketProxy, CurrentDistRecord, "PO", txtAccount.GetAccountText(TELTANORAccountClass.AcctLayout.FoxPro))
        If Not results.IsValidAccount Then
            ' The message text shown here comes from results.ToString.
            MsgBox(results.ToString, , "Account Settings")
            Exit Sub
        End If

        ' The duplicate check and the stored value both use the FoxPro layout text, so the same
        ' account typed in a different layout still counts as a duplicate.
        If lbxAccounts.Items.Contains(txtAccount.GetAccountText(TELTANORAccountClass.AcctLayout.FoxPro)) Then
            MsgBox("This Account is already in your favorites list.", MsgBoxStyle.Critical, "Account Settings")
            Exit Sub
        End If

        lbxAccounts.Items.Add(txtAccount.GetAccountText(TELTANORAccountClass.AcctLayout.FoxPro))
        txtAccount.ClipText = ""

    End Sub

    Private Sub btnARemove_Click(sender As Object, e As EventArgs) Handles btnARemove.Click
        Try
            Dim selItem As Integer = lbxAccounts.SelectedIndex
            lbxAccounts.Items.RemoveAt(selItem)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbxPseudoCodes_DragDrop(sender As Object, e As DragEventArgs) Handles lbxPseudoCodes.DragDrop
        Try
            ' e.X and e.Y are screen coordinates. A drop below the last item gives -1 from
            ' IndexFromPoint, so the item goes to the end: with three items, selIndex becomes 2.
            Dim sizeSquare As Point = lbxPseudoCodes.PointToClient(New Point(e.X, e.Y))
            Dim selIndex As Integer = lbxPseudoCodes.IndexFromPoint(sizeSquare)
            If selIndex < 0 Then selIndex = lbxPseudoCodes.Items.Count - 1

            Dim data As Object = e.Data.GetData(DataFormats.Text)

            'Pull the pseudo code entry:
            Dim psyCode As String = data.ToString.ToUpper

            'Verify the entered pseudo code is an existing resolved pseudo code:
            Dim faCode As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, UserDiNo, UserYear, psyCode)
            If String.IsNullOrEmpty(faCode) Then
                MsgBox("That pseudo-code could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
                Exit Sub
            End If

            ' The item is removed and then inserted at the target index. For items A, B, C,
            ' dropping A onto C (index 2) gives B, C after the removal and then B, C, A.
            lbxPseudoCodes.Items.Remove(data)

            lbxPseudoCodes.Items.Insert(selIndex, data)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbxPseudoCodes_DragOver(sender As Object, e As DragEventArgs) Handles lbxPseudoCodes.DragOver
        Try
            ' A Move effect is offered for any drag over the list, so the DragDrop handler is what
            ' decides whether a drop is used.
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbxPseudoCodes_MouseDown(sender As Object, e As MouseEventArgs) Handles lbxPseudoCodes.MouseDown
        Try
            If IsNothing(lbxPseudoCodes.SelectedItem) Then Exit Sub

            ' The drag uses whatever item is selected when the mouse button goes down; if nothing
            ' is selected, no drag starts.
            lbxPseudoCodes.DoDragDrop(lbxPseudoCodes.SelectedItem, DragDropEffects.Move)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbxAccounts_DragDrop(sender As Object, e As DragEventArgs) Handles lbxAccounts.DragDrop
        Try
            Dim sizeSquare As Point = lbxAccounts.PointToClient(New Point(e.X, e.Y))
            Dim selIndex As Integer = lbxAccounts.IndexFromPoint(sizeSquare)
            If selIndex < 0 Then selIndex = lbxAccounts.Items.Count - 1

            Dim data As Object = e.Data.GetData(DataFormats.Text)

            'Use the control to validate the account:
            internalAcctControl.SetAccountText = data.ToString.ToUpper
            Dim results As AccountClassFullValidationInfo = GetAccountClassFullValidationInfo(EntryPoint._MySocketProxy, CurrentDistRecord, "PO", internalAcctControl.GetAccountText(TELTANORAccountClass.AcctLayout.FoxPro))
            If Not results.IsValidAccount Then
                MsgBox(results.ToString, , "Account Settings")
                Exit Sub
            End If

            ' Remove takes out the first item equal to the dropped value, and Insert then puts it
            ' at the index found above.
            lbxAccounts.Items.Remove(data)

            lbxAccounts.Items.Insert(selIndex, data)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbxAccounts_DragOver(sender As Object, e As DragEventArgs) Handles lbxAccounts.DragOver
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbxAccounts_MouseDown(sender As Object, e As MouseEventArgs) Handles lbxAccounts.MouseDown
        Try
            If IsNothing(lbxAccounts.SelectedItem) Then Exit Sub

            ' This starts the drag that lbxAccounts_DragDrop receives, so reordering accounts
            ' works like reordering pseudo codes.
            lbxAccounts.DoDragDrop(lbxAccounts.SelectedItem, DragDropEffects.Move)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnClearAcct_Click(sender As Object, e As EventArgs) Handles btnClearAcct.Click
        ClearAccounts()
    End Sub

    Private Sub btnClearPseudo_Click(sender As Object, e As EventArgs) Handles btnClearPseudo.Click
        ClearPseudo()
    End Sub
End Class
