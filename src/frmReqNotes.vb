' Lets a user add up to ten wrapped comment lines to the requisition selected in the owning
' frmMain queue, then send an approval for it to the server. On every change, the text in
' txtComments is rewrapped into lines of at most 50 characters, and the line budget is kept by
' restoring the text captured on the last key press. Saving builds a fixed-width record, hooks the
' shared _SCB callbacks, sends command 03/06 and pumps messages until ProcessDatabaseReturn or
' HandleTimeout clears _IsProcessing. The reply flags then decide whether the form moves to the
' next checked row, closes, or asks for a PO number and sends again.
Option Explicit On

Imports System.Text

Imports TELTANORSystem.GUI.Controls
Imports System.IO
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter
Imports System.Drawing.Printing

Public Class frmReqNotes
    ''' <summary>
    ''' Shared across all instances; holds the socket proxy most recently passed to GetReqApproval.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy
    Private _intRecordCount As Integer = 0
    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel
    ''' <summary>
    ''' Wrapped comment lines built by LoadCommentsIntoArray; GetRequisition and the wrapper both
    ''' reset it to one empty element, and GetReqApproval reads it when building the record.
    ''' </summary>
    Private _strCommentArray() As String = Nothing
    ''' <summary>
    ''' Maximum number of comment lines allowed, set to 10 by GetRequisition.
    ''' </summary>
    Private _BlankLines As Integer = 0
    ''' <summary>
    ''' Text of txtComments as it was before the latest key press, restored when the line budget is
    ''' exceeded.
    ''' </summary>
    Private _HoldtxtComments As String = Nothing
    ''' <summary>
    ''' Set by ProcessDatabaseReturn from the server's status codes and read by SaveData after
    ''' GetReqApproval returns.
    ''' </summary>
    Private _booUpdateSuccess As Boolean = False
    ''' <summary>
    ''' Set when the server's error reply says a PO number could not be assigned automatically;
    ''' SaveData then prompts for one.
    ''' </summary>
    Private _booEnterPONumber As Boolean = False
    Private _frmPONumber As frmPONumber


#Region "Form Events Methods"
    Private Sub frmReqNotes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Persists the form's size and position so LoadSettings can restore them next time.
        SaveSettings()
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Settings load last, after the toolbar, menu icons and status strip have been built.
        TELTANORGlobal.CloseProgress()
        SeupToolbar()
        SetupMenuIcons()
        setUpStatusStrips()
        LoadSettings()
    End Sub

    Private Sub frmReqNotes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Runs after the form is visible, so the owner's grid selection is already in place when
        ' the comment state is reset.
        GetRequisition()
    End Sub
#End Region

#Region "Toolbar and Menu Events Methods"
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        SaveData()
    End Sub

    Private Sub txtComments_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComments.TextChanged
        ' Rewraps the whole text first, so the array's length is the line count used below; with a
        ' budget of 10 and 3 wrapped lines, the label reads "7 lines remaining."
        LoadCommentsIntoArray()

        If (_BlankLines - (UBound(_strCommentArray) + 1)) = 1 Then
            lblLinesRemaining.Text = (_BlankLines - (UBound(_strCommentArray) + 1)) & " line remaining."
        Else
            lblLinesRemaining.Text = (_BlankLines - (UBound(_strCommentArray) + 1)) & " lines remaining."
        End If

        ' A negative count means the latest edit went past the budget; putting the held text back
        ' raises TextChanged again, which recomputes the array and label from the restored text.
        If (_BlankLines - (UBound(_strCommentArray) + 1)) < 0 Then
            txtComments.Text = _HoldtxtComments
            MessageBox.Show("You have exceeded the maximum available comment lines.", "Edit Comment", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Private Sub txtComments_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComments.KeyPress
        ' KeyPress fires before the key changes the text, so this holds the last text that was
        ' within the budget.
        _HoldtxtComments = txtComments.Text
    End Sub

    ''' <summary>
    ''' Each navigation handler moves the owner's grid first, then rebuilds the status strip so the
    ''' message panel paints the newly selected requisition, then resets the comments.
    ''' </summary>
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click
        CType(Owner, frmMain).MoveToFirstInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click
        CType(Owner, frmMain).MoveToPreviousInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub
    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click
        CType(Owner, frmMain).MoveToNextInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub
    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click
        CType(Owner, frmMain).MoveToLastInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    'First, Next, Previous, Last
    Private Sub tsmFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFirst.Click
        CType(Owner, frmMain).MoveToFirstInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub
    Private Sub tsmPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrevious.Click
        CType(Owner, frmMain).MoveToPreviousInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub
    Private Sub tsmNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNext.Click
        CType(Owner, frmMain).MoveToNextInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsmLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLast.Click
        CType(Owner, frmMain).MoveToLastInGrid()
        setUpStatusStrips()
        GetRequisition()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        ' Closing raises FormClosing, which saves the form settings.
        Me.Close()
    End Sub
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click
        PrintForm(Me, True, True)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        PrintForm(Me, True, True)
    End Sub
#End Region

#Region "Form and Database Methods"
    Private Sub SaveSettings()
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub LoadSettings()
        SaveCustomSettings.LoadFormSettings(Me, 473, 402, "")
    End Sub

    ''' <summary>
    ''' Applies global security and mirrors the owner's navigation button states onto the matching
    ''' toolbar buttons and menu items.
    ''' </summary>
    Private Sub EnableDisableFields()

        Try
            'Disable field(s) based on global security
            If __GlobalSecurityFlag = "R" Then
                Me.grpMain.Enabled = False
                mnuSave.Enabled = False
                tsbSave.Enabled = False

            Else
                Me.grpMain.Enabled = True
                mnuSave.Enabled = True
                tsbSave.Enabled = True
            End If

            'First
            If CType(Owner, frmMain).FirstButtonEnabled = True Then
                mnuFirst.Enabled = True
                tsbFirst.Enabled = True
            Else
                mnuFirst.Enabled = False
                tsbFirst.Enabled = False
            End If
            'Previous
            If CType(Owner, frmMain).PreviousButtonEnabled = True Then
                mnuPrevious.Enabled = True
                tsbPrevious.Enabled = True
            Else
                mnuPrevious.Enabled = False
                tsbPrevious.Enabled = False
            End If
            'Next
            If CType(Owner, frmMain).NextButtonEnabled = True Then
                mnuNext.Enabled = True
                tsbNext.Enabled = True
            Else
                mnuNext.Enabled = False
                tsbNext.Enabled = False
            End If
            'Last
            If CType(Owner, frmMain).LastButtonEnabled = True Then
                mnuLast.Enabled = True
                tsbLast.Enabled = True
            Else
                mnuLast.Enabled = False
                tsbLast.Enabled = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sends the approval, and on success clears the row's check in the owner, then either closes
    ''' (no checked rows left) or moves on to the next row; on a PO-number error it prompts for a
    ''' number and sends once more.
    ''' </summary>
    Private Sub SaveData()

        GetReqApproval(_MySocketProxy)

        If _booUpdateSuccess = True Then
            ' Tells the rest of the program to reread the queue, since this requisition's state
            ' has changed on the server.
            _booRereadQueue = True
            ReDim _strCommentArray(0)
            CType(Owner, frmMain).ClearCheckForRow()
            If CType(Owner, frmMain).GridHasCheckedRow = False Then
                Me.Close()
                Exit Sub
            End If
            CType(Owner, frmMain).MoveToNextInGrid()
            setUpStatusStrips()
            GetRequisition()
        End If

        ' Reached only when the server rejected the update because it could not assign a PO number
        ' automatically.
        If _booUpdateSuccess = False AndAlso _booEnterPONumber Then

            _frmPONumber = New frmPONumber

            Try
                ' Cleared before the dialog so that only a number entered in this dialog is sent
                ' by the retry.
                _booPONumEntered = False
                _frmPONumber.ShowDialog(Me)
                ' When this is True, GetReqApproval writes _SetPONumber into the record and sends
                ' it again; the success path then matches the one above.
                If _booPONumEntered = True Then
                    GetReqApproval(_MySocketProxy)
                    If _booUpdateSuccess = True Then
                        _booRereadQueue = True
                        ReDim _strCommentArray(0)
                        CType(Owner, frmMain).ClearCheckForRow()
                        If CType(Owner, frmMain).GridHasCheckedRow = False Then
                            Me.Close()
                            Exit Sub
                        End If
                        CType(Owner, frmMain).MoveToNextInGrid()
                        setUpStatusStrips()
                        GetRequisition()
                    End If
                End If

            Catch ex As Exception

            Finally
                ' The dialog is disposed whether or not the retry succeeded or threw.
                _frmPONumber.Dispose()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Resets the comment state for the currently selected requisition: a budget of 10 lines, an
    ''' empty text box, and an array of one empty element.
    ''' </summary>
    Private Sub GetRequisition()

        Me.Enabled = False

        _BlankLines = 10
        lblLinesRemaining.Text = "10 lines remaining."

        ReDim _strCommentArray(0)
        _strCommentArray(0) = ""
        ' Clearing the text raises TextChanged, which rewraps the empty text and shows the same
        ' "10 lines remaining."
        txtComments.Text = ""

        Me.Enabled = True
        ' Refreshes security and navigation states, which may have changed after the owner's grid
        ' moved.
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Word-wraps txtComments into _strCommentArray, starting a new line at each carriage return
    ''' and breaking any line longer than 50 characters at its last space.
    ''' </summary>
    Private Sub LoadCommentsIntoArray()
        Dim intIndex As Integer = 0
        Dim indx As Integer
        Dim ctr As Integer = 0
        Dim space As Integer
        Dim c As String = ""
        Dim s As String = ""
        Dim [rem] As String = ""
        Dim newline As Boolean = False
        Dim text As String = txtComments.Text

        ' On empty or all-blank text the array stays as one empty string, which GetReqApproval
        ' sends as a count of "00".
        ReDim _strCommentArray(0)
        _strCommentArray(0) = ""

        For indx = 1 To Len(text)
            c = Mid(text, indx, 1)
            ' A CR starts a new line only if at least two characters follow it (its LF plus one
            ' more), so a trailing CR LF adds no empty line; "ab" CR LF "cd" gives "ab" and "cd".
            If c = Chr(13) Then
                ' Carriage return. Go to a new line if there is text after this one.
                If Len(text) - indx > 1 Then newline = True
            ElseIf c = Chr(10) Then
                ' Ignore this character (line feed).
            Else
                ' ctr counts the characters in the current line, matching Len(s) while building
                ' it.
                s = s & c
                ctr = ctr + 1
            End If
            [rem] = ""
            ' s now holds 51 characters. With no space in the first 50, 50 are kept and the 51st is carried over.
            ' With the last space at position 46, characters 1-46 (ending in the space) are kept
            ' and the 5 characters from 47 to 51 are carried.
            If ctr > 50 Then
                ' See if there's a space on this line.
                space = InStrRev(s, " ")
                ' A space found at position 51 counts as no space, so the line is cut at 50.
                If space = 0 OrElse space > 50 Then
                    ' There is no space in the first 50. Split anywhere.
                    [rem] = Mid$(s, 51, 1)
                    s = Mid$(s, 1, 50)
                    newline = True
                Else
                    ' Move everything after the space to the next line.
                    [rem] = Mid$(s, space + 1, 51 - space)
                    s = Mid$(s, 1, space)
                    newline = True
                End If
            End If

            ' Stores the finished line at the next index, growing the array with ReDim Preserve;
            ' back-to-back CR LF pairs store an empty line here.
            If newline = True Then
                ReDim Preserve _strCommentArray(intIndex)
                _strCommentArray(intIndex) = s
                intIndex = intIndex + 1
                ctr = 0
                newline = False
                s = ""
            End If

            ' The carried characters begin the next line; a remainder of only spaces is dropped,
            ' so a break at a space leaves no blank on the new line.
            If [rem].Trim <> "" Then
                ' Rewrap the remainder.
                s = [rem]
                ctr = Len([rem])
            End If

        Next indx

        ' The last partial line is kept only when it holds something other than spaces.
        If s.Trim <> "" Then
            ReDim Preserve _strCommentArray(intIndex)
            _strCommentArray(intIndex) = s
            intIndex = intIndex + 1
        End If

    End Sub

#Region "Status Bar and Toolbar"
    ''' <summary>
    ''' Builds a new status strip manager each time and hooks the message panel's Paint event so
    ''' that PaintMessagePanel draws the requisition and vendor.
    ''' </summary>
    Private Sub setUpStatusStrips()

        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)

        _SSManager.SetUpStatusStrips(True, True, True, False, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.teltanorSSModeNormal, TELTANOREnumerations.DATA_FORM_MODE.SEARCH_FORM)

        _tslEmployee = _SSManager.MessagePanel()
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel

        ' Keeps the status strip on top of the other docked controls.
        ssStatus.BringToFront()

    End Sub

    ''' <summary>
    ''' Owner-draws the message panel: a light blue fill, then the selected requisition and vendor
    ''' from the owner, vertically centered on one line.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As PaintEventArgs)

        Dim lightBlueFillColor As Color = Color.LightBlue
        Dim blueBrush As New SolidBrush(lightBlueFillColor)
        Dim BlackFillColor As Color = Color.Black
        Dim blackBrush As New SolidBrush(BlackFillColor)
        Dim r As Rectangle

        'Now color the panel
        With Me._tslEmployee
            e.Graphics.FillRectangle(blueBrush, .ContentRectangle)

            Dim reqString As String = "Requisition: " & CType(Owner, frmMain).QueueSelectedReq
            Dim vendorString As String = "Vendor: " & CType(Owner, frmMain).QueueSelectedVenName
            Dim reqSize As SizeF
            Dim vendorSize As SizeF
            Dim curX As Single

            reqSize = e.Graphics.MeasureString(reqString, _tslEmployee.Font)
            vendorSize = e.Graphics.MeasureString(vendorString, _tslEmployee.Font)

            r = .ContentRectangle
            ' reqSize.Height = height of the string
            ' r.Height = total heigt of panel

            curX = 5

            ' Centers the text vertically: with a 22-pixel panel and a 14-pixel string, y is (22 -
            ' 14) / 2 = 4.
            e.Graphics.DrawString(reqString, _tslEmployee.Font, blackBrush, curX, (r.Height - reqSize.Height) / 2)
            ' The vendor text starts 5 pixels after the end of the requisition text.
            curX += reqSize.Width + 5
            e.Graphics.DrawString(vendorString, _tslEmployee.Font, blackBrush, curX, (r.Height - vendorSize.Height) / 2)
        End With
        blueBrush.Dispose()
        blackBrush.Dispose()

        Dim message As String = "Approve Requisition"

        ' The form caption is reset on every repaint of the panel.
        Me.Text = message

        Return

    End Sub
    'set the text banner
    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    Private Sub SeupToolbar()

        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap


        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap

        tsbNext.ToolTipText = "Next"
        tsbNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbLast.ToolTipText = "Last"
        tsbLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap

    End Sub

#End Region

#Region "SetupMenuIcons"
    Private Sub SetupMenuIcons()

        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")

        mnuSave.ToolTipText = "Save"
        mnuSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap

        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        mnuFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap

        mnuNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        mnuPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        mnuLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap

    End Sub
#End Region

#End Region

#Region "Database Return Process Methods"
    'called by the callback handler in the main entry point
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim lngRecSize As Integer = CInt(MH.strRec_Size)
        Dim intNumRecs As Integer = CInt(MH.strNum_Recs)

        Select Case MH.strCmd
            Case "03"
                Select Case MH.strOption
                    Case "06"
                        Select Case MH.strStatus
                            ' Status 01 marks the update as failed and clears the PO prompt, while
                            ' keeping _IsProcessing True so the sender keeps waiting for a final
                            ' status.
                            Case "01"
                                _IsProcessing = True
                                _booUpdateSuccess = False
                                _booEnterPONumber = False
                            ' Status 02 marks success; the result only counts once a final status
                            ' clears _IsProcessing.
                            Case "02"
                                _IsProcessing = True
                                _booUpdateSuccess = True
                            Case "03"
                                DisplayStatus("Record Updated.")

                                ' Final statuses unhook both callbacks before clearing
                                ' _IsProcessing, which ends the wait loop in GetReqApproval.
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                'there was an error so display it
                                If Mid(strInfo, 1, 47) = "Error: Could not automatically assign PO number" Then
                                    _booEnterPONumber = True
                                Else
                                    MsgBox(strInfo)
                                End If
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")

                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select

                End Select
        End Select

    End Sub

    'Unregister the callback delegate
    Private Sub remDatabaseEventHandles()
        Try
            ' Each handler is removed inside Try so that a handler already removed raises no
            ' error.
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

    End Sub

    'if server timed out allow creation of a new socket process
    ' we first have to ensure we clean up the previous server delegate
    ' if it does not exist (if the table read hit end of file, then it was already removed
    ' and we will get a runtime error.  In this case just trap and continue
    ' if the server hung for a SET command, then hooks should still be hooked, so we 'll try and remove
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch ex As Exception
        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            'remove the delegate to release memory usage
        Catch ex As Exception
        End Try
        ' On a timeout, _booUpdateSuccess keeps the False value GetReqApproval gave it before
        ' sending, so SaveData treats the save as not done.
        _IsProcessing = False
        DisplayStatus("Server timed out")

        Try
            CloseProgress()
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' Builds a 556-character fixed-width approval record, sends it as command 03/06, and blocks
    ''' while pumping messages until the callback or a timeout ends the request. The returned array
    ''' is Nothing on both paths; the outcome comes back through _booUpdateSuccess and
    ''' _booEnterPONumber.
    ''' </summary>
    Protected Friend Function GetReqApproval(ByRef SearchSocket As TELTANORSocketProxy) As String()
        Dim ReqInformation() As String = Nothing
        Dim Req_information As String = ""
        Dim intArrayIndex As Integer

        Try
            ' Pre-filling with spaces lets each Mid$ assignment overwrite a fixed field without
            ' changing the record's length.
            Req_information = Req_information.PadRight(556, " ")

            ' Positions 1-18 hold the selected sequence and suffix, and position 19 holds the PO
            ' assign flag; Mid$ writes at most the field length, so longer values are cut off.
            Mid$(Req_information, 1, 18) = CType(Owner, frmMain).QueueSelectedSeqSuf().PadRight(18, " ")
            Mid$(Req_information, 19, 1) = CType(Owner, frmMain).QueuePOAssignFlag().PadRight(1, " ")

            If _booPONumEntered = True Then
                ' Position 28 flags a user-entered PO number and positions 29-34 hold it; the flag
                ' is cleared so later sends don't reuse the number.
                Mid$(Req_information, 28, 1) = "Y"
                Mid$(Req_information, 29, 6) = _SetPONumber
                _booPONumEntered = False
            End If

            ' Positions 35-36 hold the line count as two digits, and lines start at 37, 50
            ' characters each; three lines give "03" and fill 37 to 186, while ten lines end at
            ' 536, inside the 556.
            If _strCommentArray(0).Trim = "" Then
                Mid$(Req_information, 35, 2) = "00"
            Else
                Mid$(Req_information, 35, 2) = (UBound(_strCommentArray) + 1).ToString.PadLeft(2, "0")
                Dim sb As New System.Text.StringBuilder()
                With sb
                    For intArrayIndex = 0 To UBound(_strCommentArray)
                        .Append((_strCommentArray(intArrayIndex)).PadRight(50, " "))
                    Next intArrayIndex
                End With

                Mid$(Req_information, 37, (UBound(_strCommentArray) + 1) * 50) = sb.ToString
            End If

        Catch ex As Exception
            ' A record that could not be built is not sent, and the approval is not taken as done.
            _booUpdateSuccess = False
            _booEnterPONumber = False
            MsgBox(ex.Message)
            Return ReqInformation
        End Try

        ' Waits for any earlier request on the shared callback to finish before claiming it. The
        ' form stays disabled until the reply, so a second Save pumped in by the waits can't send
        ' the approval again.
        Me.Enabled = False
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        ' Claims the callback and clears both result flags before sending, so only this reply can
        ' set them.
        _IsProcessing = True
        _booUpdateSuccess = False
        _booEnterPONumber = False

        ' Caching is turned off and earlier records are cleared, so the reply is handled fresh.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False


        DisplayStatus("Registering Callback Delegate..")
        ' Both callbacks are hooked before sending so that a fast reply or timeout can't be
        ' missed.
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending update to server..")

        Dim cmdInfo As TELTANORDataStructures.ServerCommandInfo

        _SearchSocket = SearchSocket
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Command "03" and option "06" are the values ProcessDatabaseReturn matches on.
        cmdInfo = New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "03", "06", "00", "N", Req_information)
        With _SearchSocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Update sent waiting for server..")

        ' Loops until a final status from ProcessDatabaseReturn, or HandleTimeout, sets
        ' _IsProcessing to False.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        Me.Enabled = True

        Return ReqInformation
    End Function

#End Region

End Class
