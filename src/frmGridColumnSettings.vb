' Shows a modal dialog of checkboxes that controls which columns the queue grid displays, each
' checkbox mirroring one shared Boolean queue column setting. Loading copies the settings into the
' checkboxes. OK copies them back and closes, while Cancel closes without copying, so the settings
' stay unchanged. The form's saved layout is restored on load and saved again on every close.
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase
Friend Class frmGridColumnSettings

    ''' <summary>
    ''' This runs for every way the form closes (OK, Cancel or the window's close box), so the
    ''' layout is saved even when column choices are discarded.
    ''' </summary>
    Private Sub frmGridColumnSettings_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub frmGridColumnSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Sets the icon for the form
        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")

        'Loads the initial form data.
        LoadData()

        'Disable AT checkbox if it is MPE
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then
            ' LoadData has already set this checkbox, so disabling it keeps the loaded value but
            ' blocks edits; SaveData then writes that same value back unchanged.
            chkAT.Enabled = False
        End If

        'Disable Special Notes checkbox if it is restricted
        If frmMain._UsersecRQRQMG.MustChangeOnRefer = False Then
            ' As with chkAT, the loaded value is kept and round-trips through SaveData untouched.
            chkSpecialNotes.Enabled = False
        End If

        'Loads the saved form settings
        SaveCustomSettings.LoadFormSettings(Me, 529, 363, "")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The Boolean result is ignored here; SaveData returns True on every path.
        SaveData()
        Me.Close()
    End Sub

    Private Sub LoadData()
        'Loads the current queue grid column settings to their checkboxes
        chkSE.Checked = QueueSEColumn
        chkReq.Checked = QueueReqColumn
        chkVen.Checked = QueueVenColumn
        chkDesc.Checked = QueueDescColumn
        chkAmt.Checked = QueueAmtColumn
        chkDateAdded.Checked = QueueDateAddColumn
        chkDelBy.Checked = QueueDelByColumn
        chkSubtBy.Checked = QueueSubtByColumn
        chkSite.Checked = QueueSiteColumn
        chkCommodity.Checked = QueueCommColumn
        chkPO.Checked = QueuePOColumn
        chkAppNotes.Checked = QueueAppNoteColumn
        chkRQNotes.Checked = QueueRQNoteColumn
        chkAT.Checked = QueueATColumn
        chkQueueName.Checked = QueueNameColumn
        chkSpecialNotes.Checked = QueueSpecNotesColumn
        chkDateQueued.Checked = QueueDateQueuedColumn
        chkPOType.Checked = QueuePOTypeColumn
    End Sub

    ''' <summary>
    ''' Every checkbox is written back, disabled ones included.
    ''' </summary>
    Private Function SaveData() As Boolean
        'Saves the checkbox settings to the global variables for queue grid columns
        QueueSEColumn = chkSE.Checked
        QueueReqColumn = chkReq.Checked
        QueueVenColumn = chkVen.Checked
        QueueDescColumn = chkDesc.Checked
        QueueAmtColumn = chkAmt.Checked
        QueueDateAddColumn = chkDateAdded.Checked
        QueueDelByColumn = chkDelBy.Checked
        QueueSubtByColumn = chkSubtBy.Checked
        QueueSiteColumn = chkSite.Checked
        QueueCommColumn = chkCommodity.Checked
        QueuePOColumn = chkPO.Checked
        QueueAppNoteColumn = chkAppNotes.Checked
        QueueRQNoteColumn = chkRQNotes.Checked
        QueueATColumn = chkAT.Checked
        QueueNameColumn = chkQueueName.Checked
        QueueSpecNotesColumn = chkSpecialNotes.Checked
        QueueDateQueuedColumn = chkDateQueued.Checked
        QueuePOTypeColumn = chkPOType.Checked
        Return True
    End Function

    Friend Sub ShowForm(ByVal sender As Object)
        Dim win As System.Windows.Forms.IWin32Window = Nothing

        ' TryCast gives Nothing when sender is Nothing or is not a window, which makes the dialog
        ' open without an owner.
        win = TryCast(sender, System.Windows.Forms.IWin32Window)

        If win IsNot Nothing Then
            Me.ShowDialog(win)
        Else
            Me.ShowDialog()
        End If
    End Sub
End Class
