' Lets the user re-route the requisition selected in the owning frmMain: choose one node in
' grdMain and an action on it, list the queues or routes to use, add up to ten comment lines, and
' send it all as one fixed-width update. GetRequisition issues three server requests in turn
' (re-route actions, valid routes, valid queues). Each request blocks in a DoEvents loop on
' _IsProcessing while ProcessDatabaseReturn fills the shared arrays from reply records. LoadGrids
' and LoadDropDowns then fill the grids. Saving runs EditDataError, then UpdateReqReroute, and on
' success moves the owner to its next checked row or closes the form.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORConstants
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter
Imports TELTANORSystem.GUI.Controls.TELTANORGridNET
Imports TELTANORSystem.GUI.Controls.TELTANORTextBox


Public Class frmReRoute

#Region " Variables "

    'Private Variables
    Private Shared _SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

    Private _ErrorsExist As Boolean
    ''' <summary>
    ''' Index of the last record stored by the reply handler. Each BEGIN status resets it to -1 so
    ''' the first record lands at 0. It is shared by all three query kinds, which works only because
    ''' requests run one after another.
    ''' </summary>
    Private _intRecordCount As Integer = 0

    ''' <summary>
    ''' Becomes column 0 of grdMain in FormatMainGrid; each of its cells gets its own item list in
    ''' LoadDropDowns.
    ''' </summary>
    Private _ActionCol As New DataGridViewComboBoxColumn
    ''' <summary>
    ''' The items of this column and of _RouteCol are shared by every row of grdQueue and grdRoute.
    ''' </summary>
    Private _QueueCol As New DataGridViewComboBoxColumn
    Private _RouteCol As New DataGridViewComboBoxColumn

    ''' <summary>
    ''' Rebuilt on every setUpStatusStrips call, which runs on load and after each navigation.
    ''' </summary>
    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    Private _tslEmployee As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Wrapped comment lines from LoadCommentsIntoArray. After GetRequisition it always has at
    ''' least one element, and a blank first element means no comment. UpdateReqReroute sends each
    ''' line padded to 50 characters.
    ''' </summary>
    Private _strCommentArray() As String = Nothing
    ''' <summary>
    ''' Maximum number of comment lines, set to 10 by GetRequisition; the remaining-lines label is
    ''' counted from it.
    ''' </summary>
    Private _BlankLines As Integer = 0
    ''' <summary>
    ''' Text of the comment box as it was before the latest key, restored when the line limit is
    ''' passed.
    ''' </summary>
    Private _HoldtxtComments As String = Nothing

    ''' <summary>
    ''' Gates editing and saving. Only a BEGIN status in the re-route actions reply sets it True;
    ''' errors, unknown statuses and an action list with no options set it back to False.
    ''' </summary>
    Private _booEditableReq As Boolean

    ''' <summary>
    ''' Set by the update reply; SaveData reads it to decide whether to advance or close.
    ''' </summary>
    Private _booUpdateSuccess As Boolean = False

#End Region

    ''' <summary>
    ''' Shared. Initialize runs on each load; ReRerouteDefault picks the mode the form opens in.
    ''' </summary>
    Private Shared _UsersecRQRQMG As UserSecurityManager.USERSEC_RQRQMG
    ''' <summary>
    ''' Two-digit count of codes to send, built with _StringToReturn by BuildReturnCodesString.
    ''' </summary>
    Private _NumberToReturn As String
    Private _StringToReturn As String

    ''' <summary>
    ''' One entry per node in the reply, in reply order. Entry i matches grdMain row i, which
    ''' LoadDropDowns relies on.
    ''' </summary>
    Friend _ReRouteActions() As ReRouteActions = Nothing


#Region " Form Control "

    ''' <summary>
    ''' Form and grid layouts are saved on every close, whichever path closes the form.
    ''' </summary>
    Private Sub frmReRoute_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Any progress display left open by the caller is closed before the form builds its toolbar,
    ''' menus and status strip.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        SeupToolbar()
        SetupMenuIcons()
        setUpStatusStrips()
        LoadSettings()

        ' Folder for files that grdMain saves.
        grdMain.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        
        _UsersecRQRQMG.Initialize()

        ' Checking a radio button raises its CheckedChanged handler, which updates the controls
        ' and clears the other mode's grid.
        If _UsersecRQRQMG.ReRerouteDefault = "Q" Then
            rbtQueue.Checked = True
        Else
            rbtRoute.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Runs on Shown, after Load. The columns must exist before GetRequisition, because LoadGrids
    ''' and LoadDropDowns reach cells by column name and cast the Action cells to combo cells.
    ''' </summary>
    Private Sub frmReRoute_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        FormatMainGrid()
        GetRequisition()
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' The request methods pump messages with DoEvents while they wait, so a second click could
    ''' arrive mid-save; saveStarted drops it.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        If Not saveStarted Then
            saveStarted = True
            SaveData()
            saveStarted = False
        End If
    End Sub

    ''' <summary>
    ''' Switching to routes empties grdQueue and refills 50 blank rows, so queue choices are lost.
    ''' Any exception here is ignored.
    ''' </summary>
    Private Sub rbtRoute_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbtRoute.CheckedChanged
        EnableDisableFields()
        Try
            grdQueue.Rows.Clear()
            grdQueue.AddRow(50)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the route handler: switching to queues discards route choices and restores 50
    ''' blank rows.
    ''' </summary>
    Private Sub rbtQueue_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbtQueue.CheckedChanged
        EnableDisableFields()
        Try
            grdRoute.Rows.Clear()
            grdRoute.AddRow(50)    
        Catch ex As Exception

        End Try
        
    End Sub
    ''' <summary>
    ''' Re-wraps the whole text on every change and shows remaining lines as _BlankLines minus the
    ''' wrapped count. For example, 10 allowed and 9 lines shows "1 line remaining.", while 3 lines
    ''' shows "7 lines remaining.". A negative result restores the text saved at the last key press;
    ''' that assignment raises this handler again and recounts from the restored text.
    ''' </summary>
    Private Sub txtComments_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComments.TextChanged

        LoadCommentsIntoArray()

        If _BlankLines - (UBound(_strCommentArray) + 1) = 1 Then
            lblLinesRemaining.Text = (_BlankLines - (UBound(_strCommentArray) + 1)) & " line remaining."
        Else
            lblLinesRemaining.Text = (_BlankLines - (UBound(_strCommentArray) + 1)) & " lines remaining."
        End If

        If _BlankLines - (UBound(_strCommentArray) + 1) < 0 Then
            txtComments.Text = _HoldtxtComments
            MessageBox.Show("You have exceeded the maximum available comment lines.", "Edit Comment", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' KeyPress is raised before the typed character reaches Text, so this keeps the text as it was
    ''' before the key.
    ''' </summary>
    Private Sub txtComments_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComments.KeyPress

        _HoldtxtComments = txtComments.Text

    End Sub

#End Region


#Region " Toolbar Code "
    ''' <summary>
    ''' Each navigation handler follows the same order: the owner moves its selection, the status
    ''' strip is rebuilt for the new row, the requisition is reloaded, and the controls are
    ''' refreshed from the owner's new button flags.
    ''' </summary>
    Private Sub tsbFirst_Click(sender As System.Object, e As System.EventArgs) Handles tsbFirst.Click
        CType(Me.Owner, frmMain).MoveToFirstInGrid()
        setUpStatusStrips()
        GetRequisition()
        EnableDisableFields()
    End Sub

    Private Sub tsbPrevious_Click(sender As System.Object, e As System.EventArgs) Handles tsbPrevious.Click
        CType(Me.Owner, frmMain).MoveToPreviousInGrid()
        setUpStatusStrips()
        GetRequisition()
        EnableDisableFields()
    End Sub

    Private Sub tsbNext_Click(sender As System.Object, e As System.EventArgs) Handles tsbNext.Click
        CType(Me.Owner, frmMain).MoveToNextInGrid()
        setUpStatusStrips()
        GetRequisition()
        EnableDisableFields()
    End Sub

    Private Sub tsbLast_Click(sender As System.Object, e As System.EventArgs) Handles tsbLast.Click
        CType(Me.Owner, frmMain).MoveToLastInGrid()
        setUpStatusStrips()
        GetRequisition()
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Menu items repeat the toolbar navigation with the same four steps.
    ''' </summary>
    Private Sub tsmFirst_Click(sender As System.Object, e As System.EventArgs) Handles mnuFirst.Click
        CType(Me.Owner, frmMain).MoveToFirstInGrid()
        setUpStatusStrips()
        GetRequisition()
        EnableDisableFields()
    End Sub

    Private Sub tsmPrevious_Click(sender As System.Object, e As System.EventArgs) Handles mnuPrevious.Click
        CType(Me.Owner, frmMain).MoveToPreviousInGrid()
        setUpStatusStrips()
        GetRequisition()
        EnableDisableFields()
    End Sub

    Private Sub tsmNext_Click(sender As System.Object, e As System.EventArgs) Handles mnuNext.Click
        CType(Me.Owner, frmMain).MoveToNextInGrid()
        setUpStatusStrips()
        GetRequisition()
        EnableDisableFields()
    End Sub

    Private Sub tsmLast_Click(sender As System.Object, e As System.EventArgs) Handles mnuLast.Click
        CType(Me.Owner, frmMain).MoveToLastInGrid()
        setUpStatusStrips()
        GetRequisition()
        EnableDisableFields()
    End Sub

    Private Sub tsbClose_Click(sender As System.Object, e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub

    Private Sub mnuExit_Click(sender As System.Object, e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(sender As System.Object, e As System.EventArgs) Handles tsbPrintScreen.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuPrint_Click(sender As System.Object, e As System.EventArgs) Handles mnuPrint.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub
#End Region

#Region " Subroutines "
    ''' <summary>
    ''' Each grid is saved under its own key. FormatMainGrid loads with the same keys, so the names
    ''' must stay in step.
    ''' </summary>
    Private Sub SaveSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(grdQueue, True, True, True, "frmReRouteQueue")
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmReRouteMain")
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(grdRoute, True, True, True, "frmReRouteRoute")
    End Sub

    Private Sub LoadSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 575, 672, "")
    End Sub

    ''' <summary>
    ''' Reads only the grid for the selected mode. It takes the displayed text of each non-blank row
    ''' and keeps its first 12 characters, which is the code part of the "code description" items
    ''' built in LoadDropDowns. Blank rows are skipped, so gaps close up. For example, codes picked
    ''' in rows 0 and 3 give two entries, a 24-character string and the count "02".
    ''' </summary>
    Private Sub BuildReturnCodesString()
        Dim intLoop As Integer = 0
        Dim intArrayLoop As Integer = 0
        Dim sb As New System.Text.StringBuilder
        Dim tmpArray() As String = {""}
        ' Defaults are set before the Try, so a failure leaves a count of "00" and an empty list.
        _NumberToReturn = "00"
        _StringToReturn = ""
        Dim x As Integer
        Try

            If rbtQueue.Checked Then

                For intLoop = 0 To grdQueue.RowCount - 1
                    If Not grdQueue.Item("Queue", intLoop).FormattedValue.ToString.Trim = "" Then

                        ' The array grows by one slot for each non-blank row, so entries stay in
                        ' grid order.
                        ReDim Preserve tmpArray(intArrayLoop)
                        tmpArray(intArrayLoop) = Mid(grdQueue.Item("Queue", intLoop).FormattedValue.ToString, 1, 12)

                        intArrayLoop = intArrayLoop + 1

                    End If
                Next intLoop
            Else

                For intLoop = 0 To grdRoute.RowCount - 1
                    If Not grdRoute.Item("Route", intLoop).FormattedValue.ToString.Trim = "" Then

                        ReDim Preserve tmpArray(intArrayLoop)
                        tmpArray(intArrayLoop) = Mid(grdRoute.Item("Route", intLoop).FormattedValue.ToString, 1, 12)

                        intArrayLoop = intArrayLoop + 1

                    End If
                Next intLoop
            End If

            With sb
                For x = 0 To UBound(tmpArray)
                    If tmpArray(x).Trim <> "" Then
                        ' Padding keeps each code in a fixed 12-character slot, so the receiver
                        ' can split the list by position.
                        .Append(String.Format(tmpArray(x).PadRight(12, " ")))
                    End If
                Next
            End With

            ' Count comes from the array size and is padded to two digits, for example 3 entries
            ' become "03".
            _NumberToReturn = (UBound(tmpArray) + 1).ToString.PadLeft(2, "0")
            _StringToReturn = sb.ToString
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Editing needs an editable requisition and a security flag other than "R". The "R" check runs
    ''' second, so it overrides the first. Only the grid for the selected mode is shown, and each
    ''' navigation pair copies the owner's enabled flags. Exceptions are ignored, so a failure
    ''' partway leaves the later controls as they were.
    ''' </summary>
    Private Sub EnableDisableFields()
        Try

            If _booEditableReq Then
                grpMain.Enabled = True
                mnuSave.Enabled = True
                tsbSave.Enabled = True
            Else
                grpMain.Enabled = False
                mnuSave.Enabled = False
                tsbSave.Enabled = False
            End If

            If __GlobalSecurityFlag = "R" Then
                grpMain.Enabled = False
                mnuSave.Enabled = False
                tsbSave.Enabled = False
            End If

            If rbtQueue.Checked Then
                grdQueue.Visible = True
            Else
                grdQueue.Visible = False
            End If

            If rbtRoute.Checked Then
                grdRoute.Visible = True
            Else
                grdRoute.Visible = False
            End If

            If CType(Me.Owner, frmMain).FirstButtonEnabled Then
                mnuFirst.Enabled = True
                tsbFirst.Enabled = True
            Else
                mnuFirst.Enabled = False
                tsbFirst.Enabled = False
            End If

            If CType(Me.Owner, frmMain).PreviousButtonEnabled Then
                mnuPrevious.Enabled = True
                tsbPrevious.Enabled = True
            Else
                mnuPrevious.Enabled = False
                tsbPrevious.Enabled = False
            End If

            If CType(Me.Owner, frmMain).NextButtonEnabled Then
                mnuNext.Enabled = True
                tsbNext.Enabled = True
            Else
                mnuNext.Enabled = False
                tsbNext.Enabled = False
            End If

            If CType(Me.Owner, frmMain).LastButtonEnabled Then
                mnuLast.Enabled = True
                tsbLast.Enabled = True
            Else
                mnuLast.Enabled = False
                tsbLast.Enabled = False
            End If
            'Strange glitch that only seems to affect the drop down
            'when first loaded
            Dim clm1 = Me.grdQueue.Columns(0)
            ' Net width is unchanged; the two writes only make the grid lay the column out again.
            clm1.Width = clm1.Width + 1
            clm1.Width = clm1.Width - 1
            'Strange glitch that only seems to affect the drop down
            'when first loaded
            Dim clm3 = Me.grdRoute.Columns(0)
            clm3.Width = clm3.Width + 1
            clm3.Width = clm3.Width - 1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Validation comes first. UpdateReqReroute reads the row at grdMain.RowIndex, so the loop
    ''' moves the grid to the single row holding an action before the update is built.
    ''' </summary>
    Private Sub SaveData()

        If EditDataError() Then
            Exit Sub
        End If

        Dim intLoop As Integer = 0
        Try
            For intLoop = 0 To grdMain.RowCount - 1
                If Not grdMain.Item("Action", intLoop).FormattedValue.ToString.Trim = "" Then
                    grdMain.GoToRow(intLoop)
                    Exit For
                End If
            Next intLoop
        Catch ex As Exception
            ' If the grid can't be read, nothing is sent.
            Exit Sub
        End Try

        UpdateReqReroute(EntryPoint._MySocketProxy)

        If _booUpdateSuccess Then
            ' Set on the shared flag only when the server accepted the update.
            _booRereadQueue = True
            ReDim _strCommentArray(0)
            ' Clears the owner's check on the current row, so GridHasCheckedRow reports only rows
            ' still waiting; with none left the form closes.
            CType(Me.Owner, frmMain).ClearCheckForRow()

            If CType(Me.Owner, frmMain).GridHasCheckedRow Then
                CType(Me.Owner, frmMain).MoveToNextInGrid()
                setUpStatusStrips()
                GetRequisition()
            Else
                Me.Close()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Returns True after showing a message at the first failed check. Exactly one grdMain row must
    ''' have an action, and the active queue or route grid must have at least one non-blank entry.
    ''' Exceptions inside a check are ignored, and that check then counts as passed.
    ''' </summary>
    Private Function EditDataError() As Boolean
        Dim errorExists As Boolean = False

        Try
            ' Moving focus out of the grids ends any open cell edit, so the checks below see the
            ' last drop-down choice.
            txtComments.Focus()
        Catch ex As Exception

        End Try

        Try
            ' There can be only one action.
            Dim intLoop As Integer = 0
            Dim boolProcess As Boolean = False

            ' Stops at the second row holding an action; for example, actions on rows 1 and 4 give
            ' the message when row 4 is reached.
            For intLoop = 0 To grdMain.RowCount - 1
                If Not grdMain.Item("Action", intLoop).FormattedValue.ToString.Trim = "" Then
                    If boolProcess Then
                        MsgBox("Only one row can have a selected action.")
                        errorExists = True
                        Return errorExists
                    Else
                        boolProcess = True
                    End If
                End If
            Next intLoop

            If Not boolProcess Then
                MsgBox("You must select a node to insert/replace with a route/queue.")
                errorExists = True
                Return errorExists
            End If
        Catch ex As Exception

        End Try

        Try
            If rbtRoute.Checked Then

                ' There has to be something to insert into or replace something.
                Dim intLoop As Integer = 0
                Dim boolRoute As Boolean = False

                For intLoop = 0 To grdRoute.RowCount - 1
                    If Not grdRoute.Item("Route", intLoop).FormattedValue.ToString.Trim = "" Then
                        boolRoute = True
                    End If
                Next intLoop

                If Not boolRoute Then
                    MsgBox("You must enter a route/queue to insert/replace.")
                    errorExists = True
                    Return errorExists
                End If
            Else

                ' There has to be something to insert into or replace something.
                Dim intLoop As Integer = 0
                Dim boolQueue As Boolean = False

                For intLoop = 0 To grdQueue.RowCount - 1
                    If Not grdQueue.Item("Queue", intLoop).FormattedValue.ToString.Trim = "" Then
                        boolQueue = True
                    End If
                Next intLoop

                If Not boolQueue Then
                    MsgBox("You must enter a route/queue to insert/replace.")
                    errorExists = True
                    Return errorExists
                End If
            End If
        Catch ex As Exception

        End Try

        Return errorExists
    End Function

    ''' <summary>
    ''' The form is disabled while the blocking requests run, so clicks pumped by their DoEvents
    ''' loops can't start other work. Comment state is reset to ten empty lines first. If the
    ''' actions request leaves the requisition read-only (error, timeout or no reply), the method
    ''' returns with the grids empty. Otherwise routes and queues are fetched and the grids are
    ''' filled.
    ''' </summary>
    Private Sub GetRequisition()
        Me.Enabled = False

        ' Ten lines, matching the label text set beside it.
        _BlankLines = 10
        lblLinesRemaining.Text = "10 lines remaining."
        ReDim _strCommentArray(0)
        _strCommentArray(0) = ""
        txtComments.Text = ""
        grdMain.ClearGrid()

        Call GetReRouteActions(EntryPoint._MySocketProxy)

        If Not _booEditableReq Then
            Me.Enabled = True
            Exit Sub
        End If

        Try
            Dim intLoop As Integer = 0
            Dim boolProcess As Boolean = False

            ' If the reply had no records, element 0 from the BEGIN reset has no text, so Trim
            ' throws and the Catch below marks the requisition read-only.
            For intLoop = 0 To UBound(_ReRouteActions)
                If Not _ReRouteActions(intLoop).ReRouteOptions.Trim = "" Then
                    boolProcess = True
                End If
            Next intLoop

            If Not boolProcess Then
                MsgBox("No re-route actions are available for this requisition.")
                _booEditableReq = False
                Me.Enabled = True
                Exit Sub
            End If
        Catch ex As Exception
            _booEditableReq = False
            Me.Enabled = True
            Exit Sub
        End Try

        ' Routes are fetched before queues, and both finish before LoadDropDowns uses them.
        getValidRoutes(EntryPoint._MySocketProxy)

        getValidQueues(EntryPoint._MySocketProxy)

        LoadGrids()

        LoadDropDowns()


        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Wraps the comment box into lines of at most 50 characters. A carriage return breaks the line
    ''' only when at least two characters follow it, so a trailing CR LF adds no line; line feeds
    ''' are dropped. A line that passes 50 characters breaks after its last space, and the rest
    ''' carries to the next line; with no space in its first 50 the word is cut at 50. For example,
    ''' when the 51st character arrives and the last space is at 45, the line keeps 45 characters
    ''' (ending in the space) and the next starts with the 6 after it.
    ''' </summary>
    Private Sub LoadCommentsIntoArray()
        ' The comment box is read afresh, so every call rebuilds the array from scratch.
        Dim strComments As String = txtComments.Text
        Dim intNumberOfLines As Integer = 0
        Dim intLineLength As Integer
        Dim intCharacterPosition As Integer = 0
        Dim intNextSpacePosition As Integer
        Dim strTestChar As String = ""
        Dim strTempLine As String = ""
        Dim strTempExtra As String = ""
        Dim boolLineComplete As Boolean = False
        ' Starting from one empty element means an empty box still yields a one-element array.
        ReDim _strCommentArray(0)
        _strCommentArray(0) = ""
        'loop through the characters in the comments box looking for carriage return/line feeds (ascii 10 & 13).
        For intLineLength = 1 To Len(strComments)
            strTestChar = Mid(strComments, intLineLength, 1)

            If strTestChar = Chr(13) Then
                'if a carriage return is encountered, i need to see if it is the last charecter in the string.
                If Len(strComments) - intLineLength > 1 Then
                    'if, i have room for two or more space, then the crlf really signifies that we should create a new line.
                    boolLineComplete = True
                End If
            ElseIf strTestChar = Chr(10) Then
                ' do nothing, ignore it.
            Else
                ' Only kept characters count toward the 50, so dropped line feeds take no space.
                strTempLine = strTempLine & strTestChar
                intCharacterPosition = intCharacterPosition + 1
            End If
            ' Cleared for each character, so only a wrap made on this character carries text over.
            strTempExtra = ""
            If intCharacterPosition > 50 Then
                intNextSpacePosition = InStrRev(strTempLine, " ")
                ' A space found at position 51 counts as no usable space: the line keeps 50
                ' characters and the lone space, carried as the extra, is dropped by the blank
                ' test below.
                If intNextSpacePosition = 0 OrElse intNextSpacePosition > 50 Then
                    'if no space in the first 50 characters of the line, then i have to
                    '...wordwrap by dividing the word at the 50th character.
                    strTempExtra = Mid(strTempLine, 51, 1)
                    strTempLine = Mid(strTempLine, 1, 50)
                    boolLineComplete = True
                Else
                    ' The line holds exactly 51 characters here, so this takes everything after
                    ' the last space.
                    strTempExtra = Mid(strTempLine, intNextSpacePosition + 1, 51 - intNextSpacePosition)
                    strTempLine = Mid(strTempLine, 1, intNextSpacePosition)
                    boolLineComplete = True
                End If
            End If
            If boolLineComplete Then
                ' A CR with no text before it still completes a line, so blank lines count toward
                ' the limit.
                ReDim Preserve _strCommentArray(intNumberOfLines)
                _strCommentArray(intNumberOfLines) = strTempLine
                intNumberOfLines = intNumberOfLines + 1
                intCharacterPosition = 0
                boolLineComplete = False
                strTempLine = ""
            End If
            ' The carried text begins the next line, and the count restarts from its length, so
            ' the next wrap comes after 50 characters in total.
            If strTempExtra.Trim <> "" Then
                strTempLine = strTempExtra
                intCharacterPosition = Len(strTempExtra)
            End If
        Next intLineLength
        ' A final partial line is kept only if it holds more than spaces.
        If strTempLine.Trim <> "" Then
            ReDim Preserve _strCommentArray(intNumberOfLines)
            _strCommentArray(intNumberOfLines) = strTempLine
            intNumberOfLines = intNumberOfLines + 1
        End If
    End Sub

    ''' <summary>
    ''' A new manager and message panel are created on every call, and the paint handler is attached
    ''' to that new panel.
    ''' </summary>
    Private Sub setUpStatusStrips()

        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)

        _SSManager.SetUpStatusStrips(True, True, True, False, False, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.NotSet, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Already_Exist)
        _tslEmployee = _SSManager.MessagePanel

        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel

        ' Keeps the status strip above other controls docked in the same area.
        ssStatus.BringToFront()

    End Sub

    ''' <summary>
    ''' Draws its own background, then the requisition and vendor text from the owner, centred
    ''' vertically with y = (panel height − text height) / 2. For example, a 22-pixel panel and
    ''' 14-pixel text give y = 4. The vendor text starts 5 pixels after the end of the requisition
    ''' text. The form title is also set on each paint.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        'Draw back color for the Status Panel so if there happens to be an exception, we would still see the COLOR.
        Dim backColor As Color = Color.LightBlue
        Dim backBrush As New SolidBrush(backColor)
        Dim foreColor As Color = Color.Black
        Dim foreBrush As New SolidBrush(foreColor)

        With _tslEmployee

            Dim r As Rectangle = .ContentRectangle
            e.Graphics.FillRectangle(backBrush, r)

            Dim stringOut1 As String = "Requisition: " & CType(Me.Owner, frmMain).QueueSelectedReq
            Dim stringOut2 As String = "Vendor: " & CType(Me.Owner, frmMain).QueueSelectedVenName
            Dim w1 As SizeF = e.Graphics.MeasureString(stringOut1, _tslEmployee.Font)
            Dim w2 As SizeF = e.Graphics.MeasureString(stringOut2, _tslEmployee.Font)

            'Paint Requisition
            Dim x As Single = 5.0F
            e.Graphics.DrawString(stringOut1, _tslEmployee.Font, foreBrush, x, (r.Height - w1.Height) / 2)

            'Paint Vendor.
            x += w1.Width + 5.0F
            e.Graphics.DrawString(stringOut2, _tslEmployee.Font, foreBrush, x, (r.Height - w2.Height) / 2)

            Dim strTitleText As String = "Re-route Requisition"

            Me.Text = strTitleText

        End With
        ' Brushes are created on every paint and released here.
        backBrush.Dispose()
        foreBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Adds one row per re-route action so that row i matches _ReRouteActions(i). Column indexes 1
    ''' to 4 are the Seq, Suf, Queue ID and Queue Name columns added in that order by
    ''' FormatMainGrid. The route and queue grids are emptied; LoadDropDowns adds their 50 rows
    ''' back.
    ''' </summary>
    Private Sub LoadGrids()
        grdMain.ClearGrid()

        Try
            Dim intLoop As Integer
            For intLoop = 0 To UBound(_ReRouteActions)
                grdMain.AddRow()
                grdMain.SetCellValue(1, intLoop, _ReRouteActions(intLoop).SequenceNumber.Trim)
                grdMain.SetCellValue(2, intLoop, _ReRouteActions(intLoop).SuffixNumber.Trim)
                grdMain.SetCellValue(3, intLoop, _ReRouteActions(intLoop).QueueID.Trim)
                grdMain.SetCellValue(4, intLoop, _ReRouteActions(intLoop).QueueName.Trim)
            Next intLoop
        Catch ex As Exception

        End Try

        grdRoute.ClearGrid()
        grdQueue.ClearGrid()
    End Sub

    ''' <summary>
    ''' Adds the columns once, from Shown. Column 0 of each grid is its combo column, named Action,
    ''' Queue or Route, and the rest of the form uses those names. Saved layout is loaded after the
    ''' columns exist, under the keys SaveSettings writes.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            .Columns.Add(_ActionCol)
            .Columns(0).Name = "Action"
            .Columns(0).HeaderText = "Action"
            .Columns("Action").Width = 75
            .Columns("Action").ReadOnly = False
            .Columns("Action").Visible = True
            .Columns("Action").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Seq", "Seq")
            .Columns("Seq").HeaderText = "Seq"
            .Columns("Seq").Width = 30
            .Columns("Seq").ReadOnly = True
            .Columns("Seq").Visible = True
            .Columns("Seq").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Seq").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Suf", "Suf")
            .Columns("Suf").HeaderText = "Suf"
            .Columns("Suf").Width = 30
            .Columns("Suf").ReadOnly = True
            .Columns("Suf").Visible = True
            .Columns("Suf").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Suf").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Queue ID", "Queue ID")
            .Columns("Queue ID").HeaderText = "Queue ID"
            .Columns("Queue ID").Width = 90
            .Columns("Queue ID").ReadOnly = True
            .Columns("Queue ID").Visible = True
            .Columns("Queue ID").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Queue ID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Queue Name", "Queue Name")
            .Columns("Queue Name").HeaderText = "Queue Name"
            .Columns("Queue Name").Width = 235
            .Columns("Queue Name").ReadOnly = True
            .Columns("Queue Name").Visible = True
            .Columns("Queue Name").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Queue Name").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmReRouteMain")
        End With

        With grdQueue
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            .Columns.Add(_QueueCol)
            .Columns(0).Name = "Queue"
            .Columns(0).HeaderText = "Queue"
            .Columns("Queue").Width = 336
            .Columns("Queue").ReadOnly = False
            .Columns("Queue").Visible = True
            .Columns("Queue").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdQueue, True, True, False, "frmReRouteQueue")
        End With

        With grdRoute
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            .Columns.Add(_RouteCol)
            .Columns(0).Name = "Route"
            .Columns(0).HeaderText = "Route"
            .Columns("Route").Width = 336
            .Columns("Route").ReadOnly = False
            .Columns("Route").Visible = True
            .Columns("Route").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdRoute, True, True, False, "frmReRouteRoute")
        End With

    End Sub

    ''' <summary>
    ''' Queue choices are a blank item followed by "code description" entries; the sorted list still
    ''' starts with the blank because an empty string sorts first. Route choices have no blank item.
    ''' Each Action cell gets a blank item plus Replace, Before or After for each of the letters R,
    ''' B and A found in that node's options. For example, options "RB " offer blank, Replace and
    ''' Before.
    ''' </summary>
    Private Sub LoadDropDowns()

        Try
            If Not _ValidQueues Is Nothing Then

                Dim intLoop As Integer = 0
                _QueueCol.Items.Clear()
                _QueueCol.Items.Add("")
                For intLoop = 0 To UBound(_ValidQueues)
                    _QueueCol.Items.Add(_ValidQueues(intLoop).QueueCode & " " & _ValidQueues(intLoop).QueueDescription)
                Next intLoop

                _QueueCol.Sorted = True

            End If
            ' Both grids hold 50 rows, which at 12 characters per code matches the 600-character
            ' list in the update. The rows are added after the choices, as changing the choices of
            ' a column whose cell is being edited fails.
            If grdQueue.RowCount <> 50 Then
                grdQueue.AddRow(50)
            End If

        Catch ex As Exception

        End Try

        Try
            _RouteCol.Items.Clear()
            ' No routes in the reply leaves the route column with no choices.
            If _ValidRoutes.Count > 0 Then

                Dim intLoop As ValidRoutes
                For Each intLoop In _ValidRoutes
                    _RouteCol.Items.Add(intLoop.RouteCode & " " & intLoop.RouteDescription)
                Next

                _RouteCol.Sorted = True
            End If
            If grdRoute.RowCount <> 50 Then
                grdRoute.AddRow(50)
            End If

        Catch ex As Exception

        End Try

        Try
            ' Cells are reached by row index, so grdMain must already hold one row per action, as
            ' LoadGrids leaves it.
            If Not _ReRouteActions Is Nothing Then

                'Add a drop down to each action cell.

                Dim Action As DataGridViewComboBoxCell
                Dim intLoop As Integer = 0

                For intLoop = 0 To UBound(_ReRouteActions)
                    Action = CType(grdMain.Item("Action", intLoop), DataGridViewComboBoxCell)
                    Action.Items.Clear()
                    Action.Items.Add("")
                    If Not _ReRouteActions(intLoop).ReRouteOptions.Trim = "" Then
                        If InStr(_ReRouteActions(intLoop).ReRouteOptions, "R") > 0 Then
                            Action.Items.Add("Replace")
                        End If
                        If InStr(_ReRouteActions(intLoop).ReRouteOptions, "B") > 0 Then
                            Action.Items.Add("Before")
                        End If
                        If InStr(_ReRouteActions(intLoop).ReRouteOptions, "A") > 0 Then
                            Action.Items.Add("After")
                        End If
                    End If
                Next intLoop
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    Private Sub SeupToolbar()

        tsbSave.ToolTipText = "Save" & " [" & "F9" & "]"
        tsbSave.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap()

        tsbClose.ToolTipText = "Close" & " [" & "F12" & "]"
        tsbClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()

        tsbPrintScreen.ToolTipText = "Print" & " this " & "Form" & " [" & "F11" & "]"
        tsbPrintScreen.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap()

        tsbNext.ToolTipText = "Next"
        tsbNext.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap()

        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()

        tsbLast.ToolTipText = "Last"
        tsbLast.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()
    End Sub

    Private Sub SetupMenuIcons()

        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap()

        mnuExit.ToolTipText = "Close" & " [" & "F12" & "]"
        mnuExit.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()


        mnuPrint.ToolTipText = "Print" & " this " & "Form" & " [" & "F11" & "]"
        mnuPrint.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

        mnuFirst.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap()
        mnuNext.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap()
        mnuPrevious.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()
        mnuLast.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()

    End Sub

    ''' <summary>
    ''' Sends option "10" with a 68-character command whose first 18 characters are the owner's
    ''' selected sequence/suffix text. It waits for any earlier request, marks a new one in
    ''' progress, attaches the reply handlers, sends, then pumps messages until the reply's end, an
    ''' error or a timeout clears _IsProcessing. It returns Nothing; the routes arrive in
    ''' _ValidRoutes through ProcessDatabaseReturn.
    ''' </summary>
    Protected Friend Function getValidRoutes(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy) As String()


        Dim strReturnListOfCompanyDBs() As String = Nothing

        Dim sCommandString As String = ""
        Dim CI As ServerCommandInfo

        Try
            ' A Mid assignment replaces characters in place and never lengthens the string, so the
            ' blank command must be built to full length first.
            sCommandString = sCommandString.PadRight(68, " ")
            Mid(sCommandString, 1, 18) = CType(Me.Owner, frmMain).QueueSelectedSeqSuf
        Catch ex As Exception

        End Try
        


        ' Waits for a request still in flight, so its reply isn't mixed with this one's reset of
        ' the shared callback state.
        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        _IsProcessing = True

        '/// Set caching to NOCACHING because this is an SINGLE ROW Search screen.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        ' Attached for each request and removed when the reply ends, errors or times out, so
        ' handlers don't pile up across requests.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Call DisplayStatus("Sending query to server..")

        _SearchSocket = SearchSocket

        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        CI = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "10", "00", "N", sCommandString)

        With _SearchSocket
            .CommandInfo = CI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Call DisplayStatus("Query sent waiting for server..")

        ' DoEvents keeps window messages and socket callbacks flowing while the method waits for
        ' the reply.
        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        Return strReturnListOfCompanyDBs


    End Function

    ''' <summary>
    ''' Same sequence as getValidRoutes, but with option "11"; the results go to _ValidQueues and
    ''' the method returns Nothing.
    ''' </summary>
    Protected Friend Function getValidQueues(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy) As String()


        Dim strReturnListOfCompanyDBs() As String = Nothing

        Dim sCommandString As String = ""
        Dim CI As ServerCommandInfo

        Try
            sCommandString = sCommandString.PadRight(68, " ")
            Mid(sCommandString, 1, 18) = CType(Me.Owner, frmMain).QueueSelectedSeqSuf
        Catch ex As Exception

        End Try
        

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        _IsProcessing = True

        '/// Set caching to NOCACHING because this is an SINGLE ROW Search screen.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Call DisplayStatus("Sending query to server..")

        _SearchSocket = SearchSocket

        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        CI = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "11", "00", "N", sCommandString)

        With _SearchSocket
            .CommandInfo = CI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With


        Call DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        Return strReturnListOfCompanyDBs


    End Function

    ''' <summary>
    ''' Same sequence with option "09" and a 46-character command. The reply fills _ReRouteActions
    ''' and, through its BEGIN status, sets _booEditableReq.
    ''' </summary>
    Protected Friend Function GetReRouteActions(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy) As String()

        Dim strReturnListOfCompanyDBs() As String = Nothing

        Dim sCommandString As String = ""
        Dim CI As ServerCommandInfo

        Try
            sCommandString = sCommandString.PadRight(46, " ")
            Mid(sCommandString, 1, 18) = CType(Me.Owner, frmMain).QueueSelectedSeqSuf
        Catch ex As Exception

        End Try
       
        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        _IsProcessing = True

        '/// Set caching to NOCACHING because this is an SINGLE ROW Search screen.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Call DisplayStatus("Sending query to server..")

        _SearchSocket = SearchSocket

        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        ' Only the reply's start marks the requisition editable, so one that never answers leaves
        ' it read-only.
        _booEditableReq = False
        CI = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "09", "00", "N", sCommandString)

        With _SearchSocket
            .CommandInfo = CI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Call DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        Return strReturnListOfCompanyDBs

    End Function

    ''' <summary>
    ''' Builds a 1154-character update. Positions 1–14 hold the owner's sequence/suffix text, 15–18
    ''' the chosen row's Seq and Suf, and 19 the owner's PO assign flag; 20–27 stay blank. Positions
    ''' 28–29 hold the action, 30 the mode, 31–32 the code count, 33–632 the 600-character code
    ''' list, 633–634 the comment count, and 635 onward 50 characters per comment line; ten lines
    ''' end at 1134. It then sends option "12" and waits like the other requests.
    ''' </summary>
    Protected Friend Function UpdateReqReroute(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy) As String()

        ' Cleared before sending, so only the reply to this update can report success.
        _booUpdateSuccess = False

        Dim strReturnListOfCompanyDBs() As String = Nothing

        Dim sCommandString As String = ""
        Dim CI As ServerCommandInfo

        ' Read before building the command; SaveData has already moved the grid to the row holding
        ' the action.
        Dim intCurrentRow As Integer = grdMain.RowIndex

        Try
            sCommandString = sCommandString.PadRight(1154, " ")
            Mid(sCommandString, 1, 14) = Mid(CType(Me.Owner, frmMain).QueueSelectedSeqSuf, 1, 14)
            Mid(sCommandString, 15, 2) = grdMain.Item("Seq", intCurrentRow).FormattedValue.ToString.Trim.PadRight(2, " ")
            Mid(sCommandString, 17, 2) = grdMain.Item("Suf", intCurrentRow).FormattedValue.ToString.Trim.PadRight(2, " ")
            Mid(sCommandString, 19, 1) = CType(Me.Owner, frmMain).QueuePOAssignFlag

            Dim rer As String = grdMain.Item("Action", intCurrentRow).FormattedValue.ToString
            If rer = "Before" Then
                Mid(sCommandString, 28, 2) = "IB"
            ElseIf rer = "After" Then
                Mid(sCommandString, 28, 2) = "IA"
            Else
                ' Any action other than Before or After, Replace included, is sent as "R ".
                Mid(sCommandString, 28, 2) = "R "
            End If

            If rbtQueue.Checked Then
                Mid(sCommandString, 30, 1) = "Q"
            Else
                Mid(sCommandString, 30, 1) = "R"
            End If

            BuildReturnCodesString()

            Mid(sCommandString, 31, 2) = _NumberToReturn
            ' Up to 50 codes of 12 characters fill exactly the 600-character list; padding keeps
            ' the comment fields at their fixed positions.
            Mid(sCommandString, 33, 600) = _StringToReturn.PadRight(600, " ")

            If _strCommentArray(0).Trim = "" Then
                Mid(sCommandString, 633, 2) = "00"
            Else
                ' For example, three wrapped lines send "03" and 150 characters starting at
                ' position 635.
                Mid(sCommandString, 633, 2) = (UBound(_strCommentArray) + 1).ToString.PadLeft(2, "0")
                Dim strCommentLine As New System.Text.StringBuilder
                With strCommentLine
                    Dim intLoop As Integer = 0
                    For intLoop = 0 To UBound(_strCommentArray)
                        .Append(_strCommentArray(intLoop).PadRight(50, " "))
                    Next
                End With

                Mid(sCommandString, 635, (UBound(_strCommentArray) + 1) * 50) = strCommentLine.ToString

            End If
        Catch ex As Exception

        End Try

        ' An exception while building is ignored, and the command is still sent with whatever
        ' fields were filled.
        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        _IsProcessing = True

        '/// Set caching to NOCACHING because this is an SINGLE ROW Search screen.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Call DisplayStatus("Sending update to server..")

        _SearchSocket = SearchSocket

        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        CI = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "12", "00", "N", sCommandString)

        With _SearchSocket
            .CommandInfo = CI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Call DisplayStatus("Update sent waiting for server..")

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        Return strReturnListOfCompanyDBs


    End Function

    ''' <summary>
    ''' Holds ValidRoutes structures, filled by the option "10" reply.
    ''' </summary>
    Private _ValidRoutes As New ArrayList
    ''' <summary>
    ''' Filled by the option "11" reply; after BEGIN it has at least one element.
    ''' </summary>
    Private _ValidQueues() As ValidQueues

    ''' <summary>
    ''' Re-entry guard for the Save button and menu item.
    ''' </summary>
    Private saveStarted As Boolean = False

    ''' <summary>
    ''' Handles replies by command, option and status. Status "01" resets the target data, "02"
    ''' appends fixed-width records from strInfo, "03" detaches the handlers and clears
    ''' _IsProcessing, and "04" shows the server's text. Clearing _IsProcessing releases the waiting
    ''' loop in the request method that sent the command.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        ' Header counts arrive as text and are converted here.
        Dim RecSize As Integer = CInt(MH.strRec_Size)
        Dim NumRecs As Integer = CInt(MH.strNum_Recs)
        Dim RecNdx As Integer
        Dim EndIdx As Integer
        Dim Offset As Integer

        ' Only command "03" is handled; replies to any other command leave _IsProcessing
        ' unchanged.
        Select Case MH.strCmd
            Case "03"     '/// REQUEST

                Select Case MH.strOption
                    Case "09"  'REROUTE

                        Select Case MH.strStatus

                            Case "01" 'STATUS BEGIN
                                '/// Started processing this type of command.
                                _IsProcessing = True

                                _ReRouteActions = Nothing
                                ' Editable only once the server starts answering; the error
                                ' branches below set it back to False.
                                _booEditableReq = True

                                ' One element, so the array isn't Nothing after BEGIN. Starting
                                ' the count at -1 makes the first record overwrite that element.
                                ReDim _ReRouteActions(0)
                                _intRecordCount = -1

                                Exit Select

                            Case "02" 'STATUS PROCESS
                                _IsProcessing = True

                                If NumRecs > 0 Then
                                    ' Records are packed 69 characters apart, with fields of 2, 2,
                                    ' 12, 30 and 3 characters. For example, the second record
                                    ' starts at 70, so its Seq is 70–71, its queue ID is 74–85 and
                                    ' its options are 116–118.
                                    Offset = 1
                                    EndIdx = CInt(NumRecs)
                                    For RecNdx = 1 To EndIdx
                                        _intRecordCount = _intRecordCount + 1

                                        ' The array grows by one element per record, keeping every
                                        ' earlier entry.
                                        ReDim Preserve _ReRouteActions(_intRecordCount)

                                        _ReRouteActions(_intRecordCount).SequenceNumber = Mid(strInfo, Offset, 2)
                                        _ReRouteActions(_intRecordCount).SuffixNumber = Mid(strInfo, Offset + 2, 2)
                                        _ReRouteActions(_intRecordCount).QueueID = Mid(strInfo, Offset + 4, 12)
                                        _ReRouteActions(_intRecordCount).QueueName = Mid(strInfo, Offset + 16, 30)
                                        _ReRouteActions(_intRecordCount).ReRouteOptions = Mid(strInfo, Offset + 46, 3)
                                       
                                        Offset = Offset + 69
                                    Next RecNdx
                                End If
                                Exit Select

                            Case "03" 'STATUS END
                                Me.DisplayStatus("")
                                '/// Clean up Database Callback Event Handlers
                                remDatabaseEventHandles()

                                _IsProcessing = False

                                Exit Select


                            Case "04" 'STATUS ERROR
                                ' An error reply leaves the requisition read-only, so
                                ' GetRequisition stops before loading the grids.
                                _booEditableReq = False

                                '//// In the event of an error, need to sign off server.
                                Me.DisplayStatus("")
                                Dim intReturn As Integer = MsgBox(strInfo)
                                remDatabaseEventHandles()
                                _IsProcessing = False

                            Case Else
                                _booEditableReq = False

                                '/// Clean up
                                Me.DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False

                        End Select

                    Case "10" ' VALID ROUTES

                        Select Case MH.strStatus

                            Case "01" 'STATUS BEGIN
                                '/// Started processing this type of command.
                                _IsProcessing = True

                                _ValidRoutes.Clear()

                                _intRecordCount = -1

                                Exit Select

                            Case "02" 'STATUS PROCESS
                                _IsProcessing = True

                                Dim intLoop As Integer = 1

                                Dim _tmpValidRoutes As ValidRoutes

                                For RecNdx = 1 To NumRecs

                                    _intRecordCount = _intRecordCount + 1

                                    ' Route records are 62 characters apart, with a 12-character
                                    ' code then a 30-character description. For example, the
                                    ' second record's code is 63–74.
                                    _tmpValidRoutes.RouteCode = Mid(strInfo, intLoop, 12)
                                    _tmpValidRoutes.RouteDescription = Mid(strInfo, intLoop + 12, 30)
                                    ' The structure is boxed into the ArrayList, so reusing the
                                    ' local for the next record doesn't change stored entries.
                                    _ValidRoutes.Add(_tmpValidRoutes)

                                    intLoop = intLoop + 62

                                Next RecNdx

                                ' Set whenever a PROCESS block arrives; the END branch shows "No
                                ' records were found." only if none did.
                                _ResultsFound = True

                                Exit Select

                            Case "03" 'STATUS END

                                If _ResultsFound Then
                                    DisplayStatus("")
                                Else
                                    MsgBox("No records were found.")
                                    DisplayStatus("")
                                End If

                                DisplayStatus("")

                                '/// CLean up Database Callback Event Handlers
                                remDatabaseEventHandles()
                                _IsProcessing = False

                                Exit Select


                            Case "04" 'STATUS ERROR

                                '//// In the event of an error, need to sign off server.
                                Me.DisplayStatus("")
                                Dim intReturn As Integer = MsgBox(strInfo)
                                remDatabaseEventHandles()
                                _IsProcessing = False

                            Case Else
                                '/// Clean up
                                Me.DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False

                        End Select

                    Case "11" 'VALID Queues

                        Select Case MH.strStatus

                            Case "01" 'STATUS BEGIN
                                '/// Started processing this type of command.
                                _IsProcessing = True

                                ' Same reset pattern as the actions reply: one element, and the
                                ' count starts at -1.
                                ReDim _ValidQueues(0)
                                _intRecordCount = -1

                                Exit Select

                            Case "02" 'STATUS PROCESS
                                _IsProcessing = True

                                Dim intLoop As Integer = 1

                                For RecNdx = 1 To NumRecs

                                    _intRecordCount = _intRecordCount + 1

                                    ReDim Preserve _ValidQueues(_intRecordCount)

                                    _ValidQueues(_intRecordCount).QueueCode = Mid(strInfo, intLoop, 12)
                                    _ValidQueues(_intRecordCount).QueueDescription = Mid(strInfo, intLoop + 12, 30)

                                    ' Queue records use the same 62-character stride and field
                                    ' widths as routes.
                                    intLoop = intLoop + 62

                                Next RecNdx

                                _ResultsFound = True

                                Exit Select

                            Case "03" 'STATUS END

                                If _ResultsFound Then
                                    DisplayStatus("")
                                Else
                                    MsgBox("No records were found.")
                                    DisplayStatus("")
                                End If

                                DisplayStatus("")

                                '/// CLean up Database Callback Event Handlers
                                remDatabaseEventHandles()
                                _IsProcessing = False

                                Exit Select


                            Case "04" 'STATUS ERROR

                                '//// In the event of an error, need to sign off server.
                                Me.DisplayStatus("")
                                Dim intReturn As Integer = MsgBox(strInfo)
                                remDatabaseEventHandles()
                                _IsProcessing = False

                            Case Else
                                '/// Clean up
                                Me.DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False

                        End Select

                    Case "12" ' REROUTE/UPDATE RECORD

                        Select Case MH.strStatus

                            Case "01" 'STATUS BEGIN
                                '/// Started processing this type of command.
                                _IsProcessing = True

                                _booUpdateSuccess = False

                                Exit Select

                            Case "02" 'STATUS PROCESS
                                _IsProcessing = True

                                ' Either PROCESS or END marks the update a success; an error reply
                                ' leaves it False, so SaveData neither advances nor closes.
                                _booUpdateSuccess = True

                                Exit Select

                            Case "03" 'STATUS END
                                DisplayStatus("Record Updated.")

                                remDatabaseEventHandles()

                                _booUpdateSuccess = True

                                _IsProcessing = False

                                Exit Select


                            Case "04" 'STATUS ERROR

                                '//// In the event of an error, need to sign off server.
                                Me.DisplayStatus("")
                                Dim intReturn As Integer = MsgBox(strInfo)
                                remDatabaseEventHandles()
                                _IsProcessing = False

                            Case Else
                                '/// Clean up
                                Me.DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False

                        End Select

                End Select

            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Removing a handler that isn't attached does nothing, so this is harmless to call after a
    ''' timeout has already detached them.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Detaches both reply handlers, each in its own Try, and clears _IsProcessing, which releases
    ''' the waiting request loop with whatever data had arrived. After a timed-out actions request,
    ''' _booEditableReq stays False.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        _IsProcessing = False
        Call DisplayStatus("Server timed out")
        Try
            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " Data Structures "

    ''' <summary>
    ''' Field widths in the reply are 2, 2, 12, 30 and 3 characters; ReRouteOptions holds the
    ''' letters R, B and A that LoadDropDowns turns into actions.
    ''' </summary>
    Friend Structure ReRouteActions
        Dim SequenceNumber As String
        Dim SuffixNumber As String
        Dim QueueID As String
        Dim QueueName As String
        Dim ReRouteOptions As String
        Dim RFU As String
    End Structure

    ''' <summary>
    ''' A 12-character code and a 30-character description from the option "11" reply.
    ''' </summary>
    Friend Structure ValidQueues
        Dim QueueCode As String
        Dim QueueDescription As String
    End Structure

    ''' <summary>
    ''' A 12-character code and a 30-character description from the option "10" reply.
    ''' </summary>
    Friend Structure ValidRoutes
        Dim RouteCode As String
        Dim RouteDescription As String
    End Structure
#End Region

End Class
