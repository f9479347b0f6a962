' Lets the user type up to ten comment lines of 50 characters for the requisition currently
' selected in the owning frmMain grid, then asks the server to assign a PO number to it.
' GetRequisition resets the comment state, and each text change re-wraps the box into
' _strCommentArray. GetPONumber packs that array into a fixed-width request, sends it and pumps
' messages until ProcessDatabaseReturn or HandleTimeout clears _IsProcessing. The reply fields it
' sets then steer SaveData: it either records the PO and advances to the next checked row, or
' offers manual PO entry and resends.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

''' <summary>
''' Every reply handler and navigation step reaches the grid through CType(Me.Owner, frmMain), so
''' the form must be shown with a frmMain owner.
''' </summary>
Public Class frmAssignPONote

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared, so all instances of this form hold the socket most recently handed to GetPONumber.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy
    Private _intRecordCount As Integer = 0
    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel
    ''' <summary>
    ''' Wrapped comment lines rebuilt by LoadCommentsIntoArray, one 50-character-max line per
    ''' element; an empty box leaves a single "" element rather than an empty array.
    ''' </summary>
    Private _strCommentArray() As String = Nothing
    ''' <summary>
    ''' Maximum comment lines allowed; GetRequisition sets it to 10, matching the ten 50-character
    ''' slots packed into the request.
    ''' </summary>
    Private _BlankLines As Integer = 0
    ''' <summary>
    ''' Box text captured before the latest keystroke, restored by txtComments_TextChanged when the
    ''' line limit is exceeded.
    ''' </summary>
    Private _HoldtxtComments As String = Nothing
    ''' <summary>
    ''' Set True by a status "02" reply; GetPONumber resets it to False before each send, so a
    ''' timeout or error leaves it False.
    ''' </summary>
    Private _booUpdateSuccess As Boolean = False
    ''' <summary>
    ''' Set True only when the server's error text says the PO number could not be assigned
    ''' automatically; SaveData then opens frmPONumber.
    ''' </summary>
    Private _booEnterPONumber As Boolean = False
    Private _frmPONumber As frmPONumber
    Private Shared _UsersecRQRQMG As UserSecurityManager.USERSEC_RQRQMG
    ''' <summary>
    ''' Characters 51 to 56 of a successful reply; blank when no number came back.
    ''' </summary>
    Private _AssignedPO As String = ""

    Private Sub frmAssignPONote_FormClosing(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Initialized first because SaveData reads CommentsControlFlag from this shared structure.
        _UsersecRQRQMG.Initialize()
        TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        'Setup the Toolbar
        SeupToolbar()
        'Set up the menu icons
        SetupMenuIcons()
        ' Load the forms settings
        LoadSettings()

        setUpStatusStrips()
    End Sub

    ''' <summary>
    ''' Runs on Shown rather than Load; it clears the comment box and refreshes the button states
    ''' from the owner grid.
    ''' </summary>
    Private Sub frmAssignPONote_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        GetRequisition()
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        SaveData()
    End Sub

    Private Sub txtComments_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComments.TextChanged
        LoadCommentsIntoArray()
        ' Remaining = limit minus line count; with 10 allowed and 3 wrapped lines this gives 7.
        Dim intLinesLeft As Integer = _BlankLines - (UBound(_strCommentArray) + 1)
        ' A single empty element means the box is empty, which counts as zero lines used rather
        ' than one.
        If UBound(_strCommentArray) = 0 AndAlso _strCommentArray(0) = "" Then intLinesLeft = _BlankLines
        If intLinesLeft = 1 Then
            lblLinesRemaining.Text = intLinesLeft & " line remaining."
        Else
            lblLinesRemaining.Text = intLinesLeft & " lines remaining."
        End If
        ' Assigning Text raises TextChanged again, so the array and the label are recomputed from
        ' the restored text before the message appears.
        If _BlankLines - (UBound(_strCommentArray) + 1) < 0 Then
            txtComments.Text = _HoldtxtComments
            MessageBox.Show("You have exceeded the maximum available" + _
                        " comment lines.", "Edit Comment", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' KeyPress fires before the text changes, so this holds the last text that fit within the
    ''' limit.
    ''' </summary>
    Private Sub txtComments_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComments.KeyPress
        _HoldtxtComments = txtComments.Text
    End Sub

    ''' <summary>
    ''' All eight navigation handlers follow the same order: move the owner's grid, rebuild the
    ''' status strip for the new requisition and vendor, then clear the comment box for the new row,
    ''' discarding unsaved text.
    ''' </summary>
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tsbFirst.Click
        CType(Me.Owner, frmMain).MoveToFirstInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tsbPrevious.Click
        CType(Me.Owner, frmMain).MoveToPreviousInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tsbNext.Click
        CType(Me.Owner, frmMain).MoveToNextInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tsbLast.Click
        CType(Me.Owner, frmMain).MoveToLastInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsmFirst_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuFirst.Click
        CType(Me.Owner, frmMain).MoveToFirstInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsmPrevious_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuPrevious.Click
        CType(Me.Owner, frmMain).MoveToPreviousInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsmNext_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuNext.Click
        CType(Me.Owner, frmMain).MoveToNextInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsmLast_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuLast.Click
        CType(Me.Owner, frmMain).MoveToLastInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles mnuPrint.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub SaveSettings()
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub LoadSettings()
        SaveCustomSettings.LoadFormSettings(Me, 473, 402, "")
    End Sub

    ''' <summary>
    ''' Starts from everything enabled and then removes rights; any exception leaves the controls as
    ''' set up to that point.
    ''' </summary>
    Private Sub EnableDisableFields()
        Try
            grpMain.Enabled = True
            mnuSave.Enabled = True
            tsbSave.Enabled = True

            ' Saving is allowed only when the owner's queue flag is "Y".
            If Not CType(Me.Owner, frmMain).QueuePOAssignFlag = "Y" Then
                mnuSave.Enabled = False
                tsbSave.Enabled = False
            End If


            ' A global security flag of "R" also disables saving, independently of the queue flag.
            If __GlobalSecurityFlag = "R" Then
                mnuSave.Enabled = False
                tsbSave.Enabled = False
            End If


            ' The First, Previous, Next and Last items mirror the owner's own navigation buttons
            ' so both forms agree on the grid's bounds.
            If (CType(Me.Owner, frmMain).FirstButtonEnabled = True) Then
                mnuFirst.Enabled = True
                tsbFirst.Enabled = True
            Else
                mnuFirst.Enabled = False
                tsbFirst.Enabled = False
            End If


            If (CType(Me.Owner, frmMain).PreviousButtonEnabled = True) Then
                mnuPrevious.Enabled = True
                tsbPrevious.Enabled = True
            Else
                mnuPrevious.Enabled = False
                tsbPrevious.Enabled = False
            End If
            If (CType(Me.Owner, frmMain).NextButtonEnabled = True) Then
                mnuNext.Enabled = True
                tsbNext.Enabled = True
            Else
                mnuNext.Enabled = False
                tsbNext.Enabled = False
            End If
            If (CType(Me.Owner, frmMain).LastButtonEnabled = True) Then
                mnuLast.Enabled = True
                tsbLast.Enabled = True
            Else
                mnuLast.Enabled = False
                tsbLast.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub SaveData()
        ' A comments control flag of "B" makes a non-blank comment mandatory; other values allow
        ' an empty comment.
        If _UsersecRQRQMG.CommentsControlFlag = "B" AndAlso txtComments.Text.Trim = "" Then
            MsgBox("A comment is required to assign the PO Number.")
            Exit Sub
        End If

        ' This blocks until the reply arrives, then the outcome is read from _booUpdateSuccess,
        ' _booEnterPONumber and _AssignedPO.
        GetPONumber(EntryPoint._MySocketProxy)
        If _booUpdateSuccess = True Then
            If _AssignedPO.Trim <> "" Then
                Dim intNumApproved As Integer = 0
                ' _ApprovedPOs grows by one per assigned PO; with two entries (UBound 1) the new
                ' one goes at index 2, and ReDim Preserve keeps the earlier entries.
                If IsNothing(_ApprovedPOs) Then
                    intNumApproved = 0
                    ReDim _ApprovedPOs(intNumApproved)
                Else
                    intNumApproved = UBound(_ApprovedPOs) + 1
                    ReDim Preserve _ApprovedPOs(intNumApproved)
                End If
                _ApprovedPOs(intNumApproved).PONum = _AssignedPO
                _ApprovedPOs(intNumApproved).ReqNum = CType(Me.Owner, frmMain).QueueSelectedReq
                _ApprovedPOs(intNumApproved).AppDate = Now
            End If

            ' Flags the owner's queue for reloading.
            _booRereadQueue = True

            ReDim _strCommentArray(0)

            ' Unchecks the processed row; when no checked rows remain the form closes, otherwise
            ' it moves on to the next row.
            CType(Me.Owner, frmMain).ClearCheckForRow()
            If CType(Me.Owner, frmMain).GridHasCheckedRow() = False Then
                Me.Close()
                Exit Sub
            End If
            CType(Me.Owner, frmMain).MoveToNextInGrid()
            setUpStatusStrips()
            GetRequisition()
        End If

        ' Reached only when the automatic request failed with the "could not automatically assign"
        ' error; it is skipped after a success because _booUpdateSuccess is True.
        If _booUpdateSuccess = False AndAlso _booEnterPONumber = True Then
            'Bring Up Enter PO Number Form

            _frmPONumber = New frmPONumber()
            Try
                ' Cleared before the dialog so only a value the dialog sets counts as an entered
                ' number.
                _booPONumEntered = False
                _frmPONumber.ShowDialog(Me)
                ' The resend goes through GetPONumber, which sees _booPONumEntered and puts "Y"
                ' and _SetPONumber into the request; the success handling repeats the automatic
                ' path.
                If _booPONumEntered Then
                    GetPONumber(EntryPoint._MySocketProxy)
                    If _booUpdateSuccess = True Then
                        If _AssignedPO.Trim <> "" Then
                            Dim intNumApproved As Integer = 0
                            If IsNothing(_ApprovedPOs) Then
                                intNumApproved = 0
                                ReDim _ApprovedPOs(intNumApproved)
                            Else
                                intNumApproved = UBound(_ApprovedPOs) + 1
                                ReDim Preserve _ApprovedPOs(intNumApproved)
                            End If
                            _ApprovedPOs(intNumApproved).PONum = _AssignedPO
                            _ApprovedPOs(intNumApproved).ReqNum = CType(Me.Owner, frmMain).QueueSelectedReq
                            _ApprovedPOs(intNumApproved).AppDate = Now
                        End If


                        _booRereadQueue = True

                        ReDim _strCommentArray(0)

                        CType(Me.Owner, frmMain).ClearCheckForRow()
                        If CType(Me.Owner, frmMain).GridHasCheckedRow() = False Then
                            Me.Close()
                            Exit Sub
                        End If
                        CType(Me.Owner, frmMain).MoveToNextInGrid()
                        setUpStatusStrips()
                        GetRequisition()
                    End If
                End If
            Catch ex As Exception

            Finally
                ' Runs even if the dialog or the resend throws, since exceptions in this block are
                ' swallowed.
                _frmPONumber.Dispose()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Resets per-requisition state: the 10-line limit, the label and a one-element "" comment
    ''' array.
    ''' </summary>
    Private Sub GetRequisition()
        Me.Enabled = False

        _BlankLines = 10
        lblLinesRemaining.Text = "10 lines remaining."
        ReDim _strCommentArray(0)
        _strCommentArray(0) = ""

        ' Clearing the box raises TextChanged, which rebuilds the array and label from the empty
        ' text.
        txtComments.Text = ""

        Me.Enabled = True
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Rebuilds _strCommentArray from scratch on each call; carriage returns start new lines, line
    ''' feeds are dropped, and text wraps at 50 characters.
    ''' </summary>
    Private Sub LoadCommentsIntoArray()

        Dim strComments As String = txtComments.Text
        Dim intNumSublines As Integer = 0
        Dim intCharCount As Integer = 0
        Dim intBlankRecord As Integer
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim s3 As String = ""
        Dim booBreak As Boolean = False

        ReDim _strCommentArray(0)
        _strCommentArray(0) = ""

        ' Mid is 1-based, so Count runs over character positions 1 to Len.
        For Count As Integer = 1 To Len(strComments)
            s1 = Mid(strComments, Count, 1)
            If s1 = Chr(13) Then
                ' A break needs at least two characters after the carriage return; for "ab" + CR +
                ' LF + "cd" the CR at 3 of 6 breaks and gives ["ab","cd"], while a trailing CR +
                ' LF after "ab" gives just ["ab"].
                If Len(strComments) - Count > 1 Then
                    booBreak = True
                End If
            ElseIf s1 = Chr(10) Then
            Else
                s2 = s2 & s1
                intCharCount += 1
            End If
            s3 = ""
            ' Lines wrap at 50 characters. When the 51st arrives, the line is cut after its last
            ' space and the rest carries over. With no space in the first 50, it is cut at 50 and the 51st
            ' character carries over. Example: 51 characters with the last space at 40 keep 40 and
            ' carry 11.
            If intCharCount > 50 Then
                intBlankRecord = InStrRev(s2, " ")
                ' If the 51st character is itself a space, InStrRev returns 51, so 50 characters
                ' are kept and the space carried into s3 is blank and dropped.
                If intBlankRecord = 0 OrElse intBlankRecord > 50 Then
                    s3 = Mid(s2, 51, 1)
                    s2 = Mid(s2, 1, 50)
                    booBreak = True
                Else
                    ' s2 holds 51 characters here, so 51 - intBlankRecord is exactly the text
                    ' after the last space.
                    s3 = Mid(s2, intBlankRecord + 1, 51 - intBlankRecord)
                    s2 = Mid(s2, 1, intBlankRecord)
                    booBreak = True
                End If

            End If
            ' A break stores the finished line even when it is empty, so consecutive Enter presses
            ' count as blank lines against the limit.
            If booBreak Then
                ReDim Preserve _strCommentArray(intNumSublines)
                _strCommentArray(intNumSublines) = s2
                intNumSublines += 1
                intCharCount = 0
                booBreak = False
                s2 = ""
            End If
            ' The carried text restarts the next line and its length seeds the 50-character count.
            If Not s3.Trim = "" Then
                s2 = s3
                intCharCount = Len(s3)
            End If
        Next
        ' A final line made only of spaces is not stored.
        If Not s2.Trim = "" Then
            ReDim Preserve _strCommentArray(intNumSublines)
            _strCommentArray(intNumSublines) = s2
            intNumSublines += 1
        End If

    End Sub

    ''' <summary>
    ''' Builds a new status strip manager each call and hooks its message panel's Paint so the
    ''' requisition and vendor are drawn from the owner's current selection.
    ''' </summary>
    Private Sub setUpStatusStrips()

        _SSManager = _
        New TELTANORStatusStripManager(Me)

        _SSManager.SetUpStatusStrips( _
            True, True, True, _
            False, False, True, _
            True, True, True, _
            TELTANOREnumerations.TELTANORStatusStripMode.AUTO_HIDE_PROGRESS_BAR, _
             TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY)

        _tslEmployee = _SSManager.MessagePanel

        ' Handlers are added on each call; the panel is read from the manager just created.
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel

        ssStatus.BringToFront()

    End Sub
    ''' <summary>
    ''' Fills the panel light blue, then draws both messages in black on one row.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim recColor As Color = Color.LightBlue

        Dim solidBrush As SolidBrush = New SolidBrush(recColor)

        Dim borderColor As Color = Color.Black

        Dim solidBrush2 As SolidBrush = New SolidBrush(borderColor)

        Dim rect As System.Drawing.Rectangle

        Dim msg1 As String = _
            "Requisition: " & CType(Me.Owner, frmMain).QueueSelectedReq

        Dim msg2 As String = _
            "Vendor: " & CType(Me.Owner, frmMain).QueueSelectedVenName


        With _tslEmployee

            rect = .ContentRectangle

            e.Graphics.FillRectangle(solidBrush, rect)
        End With

        Dim sizeMsg1 As SizeF = _
            e.Graphics.MeasureString(msg1, _tslEmployee.Font)

        Dim sizeMsg2 As SizeF = _
            e.Graphics.MeasureString(msg2, _tslEmployee.Font)

        Dim srcX As Single = 5.0

        ' Vertically centered: for a 22-pixel panel and 14-pixel text, y = (22 - 14) / 2 = 4.
        e.Graphics.DrawString(msg1, _tslEmployee.Font, solidBrush2, srcX, (rect.Height - sizeMsg1.Height) / 2)

        ' The vendor text starts 5 pixels after the measured width of the requisition text.
        srcX += sizeMsg1.Width + 5

        e.Graphics.DrawString(msg2, _tslEmployee.Font, solidBrush2, srcX, (rect.Height - sizeMsg2.Height) / 2)
        solidBrush.Dispose()
        solidBrush2.Dispose()

        Dim strFormTitle As String = "Assign PO Number"

        ' The title and the order of the menu and toolbar among the form's children are reapplied
        ' on every paint of the panel.
        Me.Text = strFormTitle
        Me.Controls.SetChildIndex(Me.mnuMain, 5)
        Me.Controls.SetChildIndex(Me.tsMain, 4)
    End Sub
    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = (msg)
    End Sub
    Private Sub SeupToolbar()

        Me.tsbSave.ToolTipText = "Save [F9]"
        Me.tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        Me.tsbClose.ToolTipText = "Close [F12]"
        Me.tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        Me.tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        Me.tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        Me.tsbFirst.ToolTipText = "First"
        Me.tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsbNext.ToolTipText = "Next"
        Me.tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsbPrevious.ToolTipText = "Previous"
        Me.tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsbLast.ToolTipText = "Last"
        Me.tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap

    End Sub
    Private Sub SetupMenuIcons()

        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        Me.mnuSave.ToolTipText = "Save"
        Me.mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        Me.mnuExit.ToolTipText = "Close [F12]"
        Me.mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        Me.mnuPrint.ToolTipText = "Print this Form [F11]"
        Me.mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        Me.mnuFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.mnuNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.mnuPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.mnuLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap

    End Sub

    ''' <summary>
    ''' Reply callback; only command "03" option "13" is handled, and only statuses "03", "04" and
    ''' unknown ones end the wait by clearing _IsProcessing and unregistering.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As System.Object, _
        ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
        ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)


        Dim intRecSize As Integer = MH.strRec_Size
        Dim intNumRecs As Integer = MH.strNum_Recs
        Select Case MH.strCmd
            Case "03"
                Select Case MH.strOption
                    Case "13"
                        Select Case MH.strStatus
                            ' Status "01" resets the outcome fields and keeps processing, so
                            ' GetPONumber keeps waiting.
                            Case "01"
                                _IsProcessing = True
                                _booUpdateSuccess = False
                                _booEnterPONumber = False
                                _AssignedPO = ""
                            ' Status "02" marks success but still waits for a closing status.
                            Case "02"

                                _IsProcessing = True

                                _booUpdateSuccess = True
                                ' The assigned number is the six characters at position 51 of the
                                ' reply.
                                _AssignedPO = Mid(strInfo, 51, 6)
                            ' Status "03" is the normal end of the exchange.
                            Case "03"
                                DisplayStatus("Record Updated.")
                                'Unregister call back
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                ' Compares the first 47 characters with that whole phrase; only
                                ' this error leads to manual entry, and any other is shown to the
                                ' user.
                                If Mid(strInfo, 1, 47) = "Error: Could not automatically assign PO number" Then
                                    _booEnterPONumber = True
                                Else
                                    MsgBox(strInfo)
                                End If
                                'Unregister call back
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                'Unregister call back
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Exceptions from RemoveHandler are ignored.
    ''' </summary>
    Private Sub remDatabaseEventHandles()

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each RemoveHandler has its own Try so a failure in one still removes the other.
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


        ' Ends GetPONumber's wait loop; the outcome fields stay at their reset values, so SaveData
        ' neither records a PO nor opens the entry dialog.
        _IsProcessing = False
        DisplayStatus("Server timed out")

        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Sends the assign request and blocks with a message pump until the reply ends; the returned
    ''' array is never assigned and stays Nothing, so callers read the fields set by
    ''' ProcessDatabaseReturn.
    ''' </summary>
    Protected Friend Function GetPONumber(ByRef SearchSocket As TELTANORSocketProxy) As String()
        Dim strRes() As String = Nothing
        Dim strInfo As String = ""
        Dim ci As TELTANORDataStructures.ServerCommandInfo
        Try

            ' Fixed 556-character record: 1-18 sequence suffix, 19 referred flag, 28 manual flag,
            ' 29-34 manual PO, 35-36 line count, then 50 characters per comment line from 37.
            strInfo = strInfo.PadRight(556, CChar(" "))
            Mid(strInfo, 1, 18) = CType(Me.Owner, frmMain).QueueSelectedSeqSuf.PadRight(18, CChar(" "))
            Mid(strInfo, 19, 1) = CType(Me.Owner, frmMain).QueueReqReferredFlag.PadRight(1, CChar(" "))
            ' Cleared after use so a later automatic request does not resend the typed number.
            If _booPONumEntered Then
                Mid(strInfo, 28, 1) = "Y"
                Mid(strInfo, 29, 6) = _SetPONumber
                _booPONumEntered = False
            End If
            ' Only the first element is checked to decide whether any lines are sent.
            If _strCommentArray(0).Trim = "" Then
                Mid(strInfo, 35, 2) = "00"
            Else

                ' Two-digit zero-padded count; three lines become "03".
                Mid(strInfo, 35, 2) = (UBound(_strCommentArray) + 1).ToString.PadLeft(2, CChar("0"))
                Dim strNotesDescp As System.Text.StringBuilder = _
                    New System.Text.StringBuilder

                With strNotesDescp
                    For Count As Integer = 0 To UBound(_strCommentArray)
                        .Append(_strCommentArray(Count).PadRight(50, CChar(" ")))
                    Next
                End With
                ' Three lines fill 150 characters at positions 37 to 186; ten lines end at 536,
                ' inside the 556-character record.
                Mid(strInfo, 37, (UBound(_strCommentArray) + 1) * 50) = strNotesDescp.ToString
            End If


        Catch ex As Exception

        End Try

        ' Wait until the prior command is complete. The form stays disabled until the reply, so a
        ' second Save pumped in by the waits can't send the request again.
        Me.Enabled = False
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        ' The outcome fields are reset before sending so a timeout is read as failure.
        _IsProcessing = True
        _booUpdateSuccess = False
        _booEnterPONumber = False
        _AssignedPO = ""
        'Plug new value into the socket
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()

        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")

        ' Handlers are registered per request and removed by the end-of-reply or timeout paths.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending update to server..")

        _SearchSocket = SearchSocket

        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        ' Command "03" option "13" matches the only reply that ProcessDatabaseReturn handles.
        ci = New _
         TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "03", "13", "00", "N", strInfo)

        With _SearchSocket
            .CommandInfo = ci
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Update sent waiting for server..")

        ' Pumps messages so the reply callbacks can run on this thread and clear _IsProcessing.
        Do While _IsProcessing
            Application.DoEvents()
        Loop
        Me.Enabled = True

        ' Always Nothing; see the reply fields instead.
        Return strRes
    End Function


End Class
