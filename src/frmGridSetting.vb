' Lets the user pick foreground and background colors for the notes, attachment and NandA grid
' rows and preview them. On load, the shared color values are copied into the six color buttons'
' BackColor, and the preview labels mirror those buttons. Each color button opens one shared
' ColorDialog and refreshes the preview. OK writes the button colors back to the shared values,
' while Cancel closes without writing them.
Imports TELTANORSystem.TELTANORNetBase

Friend Class frmGridSetting
    ''' <summary>
    ''' A single dialog serves all six buttons and is seeded with the clicked button's color each
    ''' time.
    ''' </summary>
    Private WithEvents _CDL As ColorDialog = New ColorDialog
    Private Const ERR As String = "Duplicate colors found. Please choose unique colors."
    Private _CallShowColors As Boolean = False

#Region "FORM CONTROL EVENTS"

    Private Sub frmGridSetting_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs for both OK and Cancel, so the window layout is saved either way.
        SaveFormSettings(Me)
    End Sub

    Private Sub frmGridSetting_Load(sender As Object, e As EventArgs) Handles Me.Load
        Icon = GetTELTANORIcon("icoGLAPPLICATION24")
        _CallShowColors = True ' set to true so color subs can run
        Call ShowColors()
        Call ShowSearchGridPreview()

        ' With an "MPE" server, the attachment and NandA buttons cannot be clicked, but SaveData
        ' still writes back their loaded colors unchanged.
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then
            grpAttach.Enabled = False
            grpNandA.Enabled = False
        End If

        LoadFormSettings(Me, 578, 369)
    End Sub
#End Region

#Region "CONTROL EVENTS"

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Call Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' SaveData has no failing path, so OK always closes the form.
        If SaveData() = True Then
            Call Me.Close()
        End If
    End Sub

    'call colorpicker dialog
    Private Sub button_Click(sender As Object, e As EventArgs) Handles btnNoteForeColor.Click,
                                                                    btnNoteBackColor.Click,
                                                                    btnAttachForeColor.Click,
                                                                    btnAttachBackColor.Click,
                                                                    btnNandAForeColor.Click,
                                                                    btnNandABackColor.Click

        ChangeColorHandler(sender, e)
    End Sub
#End Region

#Region " Routines "

    Private Sub ShowColors()
        ' The buttons' BackColor is the working copy of each color until OK, so the shared values
        ' stay untouched while editing.
        btnNoteBackColor.BackColor = NotesBackColor
        btnNoteForeColor.BackColor = NotesFontColor
        btnAttachBackColor.BackColor = AttachBackColor
        btnAttachForeColor.BackColor = AttachFontColor
        btnNandABackColor.BackColor = NandABackColor
        btnNandAForeColor.BackColor = NandAFontColor
    End Sub

    Private Sub ShowSearchGridPreview()
        ' Reads from the buttons rather than the shared values, so the preview shows unsaved
        ' picks.
        lblNotesPreview.BackColor = btnNoteBackColor.BackColor
        lblNotesPreview.ForeColor = btnNoteForeColor.BackColor
        lblAttachPreview.BackColor = btnAttachBackColor.BackColor
        lblAttachPreview.ForeColor = btnAttachForeColor.BackColor
        lblNandAPreview.BackColor = btnNandABackColor.BackColor
        lblNandAPreview.ForeColor = btnNandAForeColor.BackColor
    End Sub

    'Call the dialog for choosing a color.
    Private Sub ChangeColorHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' The only caller is the handler for the six color buttons, so the cast holds.
        Dim button_ As Button = DirectCast(sender, Button)

        With _CDL
            ' If the dialog is cancelled, the button keeps its old color and the preview is not
            ' refreshed.
            .Color = button_.BackColor
            If .ShowDialog() = DialogResult.OK Then
                button_.BackColor = .Color
                Call ShowSearchGridPreview()
            End If
        End With
    End Sub

    Private Function SaveData() As Boolean
        ' Cancel skips this copy, which is how edits are discarded.
        NotesFontColor = btnNoteForeColor.BackColor
        NotesBackColor = btnNoteBackColor.BackColor
        AttachBackColor = btnAttachBackColor.BackColor
        AttachFontColor = btnAttachForeColor.BackColor
        NandABackColor = btnNandABackColor.BackColor
        NandAFontColor = btnNandAForeColor.BackColor

        Return True
    End Function

    Friend Sub ShowForm(ByVal sender As Object)
        Dim win_ As IWin32Window = Nothing

        ' A sender that is not a window yields Nothing, so the dialog opens without an owner.
        win_ = TryCast(sender, IWin32Window)

        If Not win_ Is Nothing Then
            Call Me.ShowDialog(win_)
        Else
            Call Me.ShowDialog()
        End If
    End Sub
#End Region
End Class
