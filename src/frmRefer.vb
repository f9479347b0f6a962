Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

''' <summary>
''' Dialog that refers the owner's current requisition to a queue. The owner must be frmMain, since
''' navigation, the status panel and both request buffers read from it.
''' </summary>
Public Class frmRefer

    ''****************************************************************************
    ''
    ''  Module Name: frmRefer
    ''
    ''  Description: This form refers the selected requisition to a queue
    ''               and stores the referral comments.
    Private Shared _SearchSocket As TELTANORSocketProxy 'Module/Class Level Declarations
    Private _intRecordCount As Integer = 0
    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel
    ''' <summary>
    ''' Lines built by LoadCommentsIntoArray. Each is padded to 50 characters when sent.
    ''' </summary>
    Private _strCommentArray() As String = Nothing
    Private _BlankLines As Integer = 0
    Private _HoldtxtComments As String = Nothing
    Private _booEditableReq As Boolean
    ''' <summary>
    ''' Set True only when a data message answers the update.
    ''' </summary>
    Private _booUpdateSuccess As Boolean = False
    Friend _ReferLegend() As ReferLegend = Nothing
    ''' <summary>
    ''' One queue entry cut from a 64-character record of the server reply. The values keep their
    ''' fixed-width padding until LoadGrids trims them.
    ''' </summary>
    Friend Structure ReferLegend
        Public SequenceNumber As String
        Public QueueID As String
        Public QueueName As String
        Public RFU As String
    End Structure

    Private Sub frmRefer_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ''
        ''    Name: frmRefer_FormClosing
        ''    Date Created:  20040915
        ''    Date Last Modified:  20040915
        ''    Purpose: Close form event, save window size.
        Call SaveSettings()
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ''
        ''    Name: Form1_Load
        ''    Date Created:  20021022
        ''    Date Last Modified:  20021022
        ''    Purpose: Load form event
        TELTANORGlobal.CloseProgress()
        ''  Call the sub to setup the toolbar image and tooltip.
        Call SeupToolbar()
        Call SetupMenuIcons()
        Call setUpStatusStrips()
        ''  Get window size from registry
        Call LoadSettings()
        ''Set file location for reading and writing grid settings.
        grdMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        lblGrid.Text = "Requisition will be referred to the following queue:"
    End Sub
    Private Sub frmRefer_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ''
        ''    Name: frmRefer_Shown
        ''    Date Created:  20040928
        ''    Date Last Modified:  20040928
        ''    Purpose: Processinfg at Shown event of the form.
        ''Call sub to format the grid and headers
        Call FormatMainGrid()
        ' The grid columns must exist before GetRequisition fills them by position.
        Call GetRequisition()
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        ''
        ''    Name: tsbSave_Click
        ''    Date Created:  20021022
        ''    Date Last Modified:  20021022
        ''    Purpose: Save the referral
        Call SaveData()
    End Sub

    ''' <summary>
    ''' Re-splits the text on every change and shows how many of _BlankLines remain. With 10
    ''' allowed, 3 used shows "7 lines remaining." and 9 used shows "1 line remaining.".
    ''' </summary>
    Private Sub txtComments_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComments.TextChanged
        Call LoadCommentsIntoArray()
        If (_BlankLines - (UBound(_strCommentArray) + 1)) = 1 Then
            lblLinesRemaining.Text = CStr(_BlankLines - (UBound(_strCommentArray) + 1)) & " line remaining."
        Else
            lblLinesRemaining.Text = CStr(_BlankLines - (UBound(_strCommentArray) + 1)) & " lines remaining."
        End If
        If (_BlankLines - (UBound(_strCommentArray) + 1)) < 0 Then
            ' Going over the limit restores the text held at the last key press. That assignment
            ' raises TextChanged again, which rebuilds _strCommentArray from the restored text.
            txtComments.Text = _HoldtxtComments
            ''  Tell user that text in the control has been left as is because the maximum available lines has been exceeded
            MessageBox.Show("You have exceeded the maximum available comment lines.", "Edit Comment", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub txtComments_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComments.KeyPress
        ' KeyPress fires before the character is inserted, so this holds the text as it was before
        ' the keystroke.
        _HoldtxtComments = txtComments.Text
    End Sub

    ''' <summary>
    ''' The owner's grid position is the current requisition. The status strip is rebuilt so the
    ''' message panel repaints with the new requisition and vendor, and then the queue list is
    ''' reloaded. The other navigation handlers follow the same order.
    ''' </summary>
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click
        CType(Owner, frmMain).MoveToFirstInGrid()
        Call setUpStatusStrips()
        Call GetRequisition()
    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click
        CType(Owner, frmMain).MoveToPreviousInGrid()
        Call setUpStatusStrips()
        Call GetRequisition()
    End Sub

    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click
        CType(Owner, frmMain).MoveToNextInGrid()
        Call setUpStatusStrips()
        Call GetRequisition()
    End Sub

    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click
        CType(Owner, frmMain).MoveToLastInGrid()
        Call setUpStatusStrips()
        Call GetRequisition()
    End Sub

    Private Sub tsmFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFirst.Click
        CType(Owner, frmMain).MoveToFirstInGrid()
        Call setUpStatusStrips()
        Call GetRequisition()
    End Sub

    Private Sub tsmPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrevious.Click
        CType(Owner, frmMain).MoveToPreviousInGrid()
        Call setUpStatusStrips()
        Call GetRequisition()
    End Sub

    Private Sub tsmNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNext.Click
        CType(Owner, frmMain).MoveToNextInGrid()
        Call setUpStatusStrips()
        Call GetRequisition()
    End Sub

    Private Sub tsmLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLast.Click
        CType(Owner, frmMain).MoveToLastInGrid()
        Call setUpStatusStrips()
        Call GetRequisition()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        ''
        ''    Name: tsbClose_Click
        ''    Date Created:  20021022
        ''    Date Last Modified:  20021022
        ''    Purpose: Close the form
        Me.Close()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ''
        '     Name: mnuExit_Click
        '     Date Created:  20021023
        '     Date Last Modified:  20021023
        '     Purpose: Menu exit selected
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click
        ''
        ''    Name: tsbPrintScreen_Click
        ''    Date Created:  20030210
        ''    Date Last Modified:  20030210
        ''    Purpose: Print the Screen rather than bringing up the print dialog box
        TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        ''
        ''    Name: mnuPrint_Click
        ''    Date Created:  20030210
        ''    Date Last Modified:  20030210
        ''    Purpose: Print the Screen
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub SaveSettings()
        ''
        ''    Name: SaveSettings.frm
        ''    Date Created:  20040915
        ''    Date Last Modified:  20040915
        ''    Purpose: This sub saves the current form settings to the system
        ''             registry and the users INI file.
        SaveCustomSettings.SaveFormSettings(Me, "")
        ' Saved under "frmReferGrid", the same key FormatMainGrid loads from.
        SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmReferGrid")
    End Sub

    Private Sub LoadSettings()
        ''
        ''    Name: LoadSettings
        ''    Date Created:  20040915
        ''    Date Last Modified:  20040915
        ''    Purpose: This sub loads the form settings if available
        ''        from the registry.
        ''    Random pretty good size that should be ok for this form.
        Call SaveCustomSettings.LoadFormSettings(Me, 467, 597, "")
    End Sub

    Private Sub EnableDisableFields()
        ''  Apply current security to the grid.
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
            ' Checked after the editable flag, so read-only security overrides it.
            If __GlobalSecurityFlag = "R" Then      '' Ignore _booEditableReq, All Fields Disabled
                grpMain.Enabled = False
                mnuSave.Enabled = False
                tsbSave.Enabled = False
            End If
            '
            '   Now see if we can go backward to a previous row
            If CType(Owner, frmMain).FirstButtonEnabled() Then
                mnuFirst.Enabled = True
                tsbFirst.Enabled = True
            Else
                mnuFirst.Enabled = False
                tsbFirst.Enabled = False
            End If
            '
            '   Now see if we can go backward to a previous row
            If CType(Owner, frmMain).PreviousButtonEnabled() Then
                mnuPrevious.Enabled = True
                tsbPrevious.Enabled = True
            Else
                mnuPrevious.Enabled = False
                tsbPrevious.Enabled = False
            End If
            '
            '   Now see if we can go forward to a previous row
            If CType(Owner, frmMain).NextButtonEnabled() Then
                mnuNext.Enabled = True
                tsbNext.Enabled = True
            Else
                mnuNext.Enabled = False
                tsbNext.Enabled = False
            End If
            '
            '   Now see if we can go forward to a previous row
            If CType(Owner, frmMain).LastButtonEnabled() Then
                mnuLast.Enabled = True
                tsbLast.Enabled = True
            Else
                mnuLast.Enabled = False
                tsbLast.Enabled = False
            End If

        Catch ex As System.Exception
            ' Any failure, such as an owner that is not frmMain, leaves the remaining controls as
            ' they were.
            Return
        End Try
    End Sub
    Private Sub SaveData()
        Call UpdateReqReferral(EntryPoint._MySocketProxy)
        ' Only a confirmed update clears the requisition's check in the owner grid, closes the
        ' form when no checked rows remain, or moves to the next requisition. A failed update
        ' leaves the form on the same requisition with the comments in place.
        If _booUpdateSuccess Then
            _booRereadQueue = True
            ReDim _strCommentArray(0)
            CType(Owner, frmMain).ClearCheckForRow()
            If Not (CType(Owner, frmMain).GridHasCheckedRow()) Then Me.Close() : Exit Sub
            CType(Owner, frmMain).MoveToNextInGrid()
            Call setUpStatusStrips()
            Call GetRequisition()
        End If
    End Sub
    Private Sub GetRequisition()
        ' The form is disabled for the server round trip because the wait loops call DoEvents,
        ' which would otherwise let clicks and keys through.
        Me.Enabled = False
        ' Each requisition starts with the full allowance of ten comment lines and an empty box.
        _BlankLines = 10
        lblLinesRemaining.Text = "10 lines remaining."
        ReDim _strCommentArray(0)
        _strCommentArray(0) = ""
        txtComments.Text = ""

        grdMain.ClearGrid()
        Call GetReferralList(EntryPoint._MySocketProxy)
        '  Load grid and set focus to first row.
        If Not _booEditableReq Then
            Me.Enabled = True
            EnableDisableFields()
            Exit Sub
        End If
        ' More than one queue means the user must pick a row. With a single queue the requisition
        ' goes to that one without a choice.
        If UBound(_ReferLegend) > 0 Then
            lblGrid.Text = "Select queue to refer requisition to:"
        Else
            lblGrid.Text = "Requisition will be referred to the following queue:"
        End If

        ''Populate Grids
        LoadGrids()

        Me.Enabled = True
        Call EnableDisableFields()

    End Sub
    ''' <summary>
    ''' Rebuilds _strCommentArray from txtComments as the lines the server stores. A carriage return
    ''' ends a line and line feeds are dropped, so a CRLF pair counts once. When the current line
    ''' reaches 51 characters it is broken after its last space in the first 50 (else at 50), and
    ''' the part after the break starts the next line. An empty box still leaves one empty element.
    ''' </summary>
    Private Sub LoadCommentsIntoArray()
        Dim strTemp As String = txtComments.Text
        Dim intIndice As Integer = 0
        Dim intI As Integer
        Dim intCharStart As Integer = 0
        Dim intOrigint As Integer
        Dim strChar As String = ""
        Dim strComment As String = ""
        Dim strLeftover As String = ""
        Dim booAddToArray As Boolean = False

        ReDim _strCommentArray(0)
        _strCommentArray(0) = ""

        ''  Scan through the string removing line feeds.
        For intI = 1 To Len(strTemp)
            ''  Test each character for line feed
            strChar = Mid(strTemp, intI, 1)
            If strChar = vbCr Then
                ' A carriage return with at most one character after it (normally its own line
                ' feed) does not close the line, so a trailing Enter uses no line. Blank lines in
                ' the middle do close a line and are stored as empty lines.
                If Len(strTemp) - intI > 1 Then booAddToArray = True
            ElseIf strChar <> vbLf Then
                ''  Add the character and count it.
                strComment = strComment & strChar
                intCharStart = intCharStart + 1
            End If
            ''  Test for current length of data in array to be >=51 count characters back from current postion
            ''  until a space is found.  Then grab everyting to the left of the space as a line in the array reset
            ''  the character counter to 0 then set i to the last postion after the space set intcharstart to
            ''  the first character after the space until the end or 50 characters is reached. (Or < based on
            ''  input string.
            strLeftover = ""
            ' Example: 51 characters with the last space at position 45 give a line of the first
            ' 45 characters, ending in that space. The 6 characters after it carry over as the
            ' start of the next line.
            If intCharStart > 50 Then
                intOrigint = InStrRev(strComment, " ")
                If intOrigint = 0 OrElse intOrigint > 50 Then
                    ' No white space characters in the first 50 so break at 50
                    strLeftover = Mid(strComment, 51, 1)
                    strComment = Mid(strComment, 1, 50)
                    booAddToArray = True
                Else
                    strLeftover = Mid(strComment, intOrigint + 1, 51 - intOrigint)
                    strComment = Mid(strComment, 1, intOrigint)
                    booAddToArray = True
                End If
            End If
            ''  Add a line of text to the Array
            If booAddToArray Then
                ReDim Preserve _strCommentArray(intIndice)
                _strCommentArray(intIndice) = strComment
                intIndice += 1
                intCharStart = 0
                booAddToArray = False
                strComment = ""
            End If
            ' A carried-over fragment of only spaces is dropped. Otherwise intCharStart is set to
            ' the fragment's length, so the 51-character test counts from it.
            If strLeftover.Trim <> "" Then strComment = strLeftover : intCharStart = Len(strLeftover)
        Next intI

        ' A final fragment of only spaces is not stored.
        If strComment.Trim <> "" Then
            ReDim Preserve _strCommentArray(intIndice)
            _strCommentArray(intIndice) = strComment
            intIndice += 1
        End If
    End Sub
    Private Sub setUpStatusStrips()
        ''
        ''  Date Created: 20050816
        ''  Date Last Modified: 20050816
        ''  Purpose: This sub sets up the status strip with messages.
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Standard, TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE)
        _tslEmployee = _SSManager.MessagePanel
        ''  Handle the paint event for message with requisition number in it
        AddHandler _tslEmployee.Paint, AddressOf Me.PaintMessagePanel
        Call ssStatus.BringToFront()

    End Sub
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ''  Draw strings in 2 colors into the message panel.
        Dim rectContent As Rectangle
        Dim clrBrush As New Color()
        Dim solidBrushBack As SolidBrush
        Dim solidBrushFore As SolidBrush
        Dim strDisplayTextLeft As String
        Dim strDisplayTextRight As String
        Dim sizeLeft As SizeF
        Dim sizeRight As SizeF
        Dim currentX As Single
        Dim strText As String

        ''  Get a panel
        With _tslEmployee

            '' Change the color of the background.
            clrBrush = Color.LightBlue
            solidBrushBack = New SolidBrush(clrBrush)
            ''  Change the text color.
            clrBrush = Color.Black
            solidBrushFore = New SolidBrush(clrBrush)

            ''  Draw the panel background
            rectContent = .ContentRectangle
            e.Graphics.FillRectangle(solidBrushBack, rectContent)

            ''  Draw the left and right text to measure it

            strDisplayTextLeft = "Requisition: " & CType(Owner, frmMain).QueueSelectedReq
            strDisplayTextRight = "Vendor: " & CType(Owner, frmMain).QueueSelectedVenName

            sizeLeft = e.Graphics.MeasureString(strDisplayTextLeft, _tslEmployee.Font)
            sizeRight = e.Graphics.MeasureString(strDisplayTextRight, _tslEmployee.Font)

            currentX = 5
            ' Both strings are centred vertically in the panel. The vendor text starts 5 pixels
            ' after the measured end of the requisition text, so a left text 120 pixels wide puts
            ' it at x = 130.
            e.Graphics.DrawString(strDisplayTextLeft, _tslEmployee.Font, solidBrushFore, currentX, (rectContent.Height - sizeLeft.Height) / 2)
            currentX += sizeLeft.Width + 5
            e.Graphics.DrawString(strDisplayTextRight, _tslEmployee.Font, solidBrushFore, currentX, (rectContent.Height - sizeRight.Height) / 2)

        End With
        solidBrushBack.Dispose()
        solidBrushFore.Dispose()

        strText = "Refer Requisition"
        Me.Text = strText

    End Sub
    Private Sub LoadGrids()
        grdMain.ClearGrid()
        Try
            Dim intI As Integer = 0
            ' Row intI holds _ReferLegend(intI) because the grid was cleared first. Trim drops the
            ' padding of the fixed-width fields.
            For intI = 0 To UBound(_ReferLegend)
                grdMain.AddRow()
                grdMain.SetCellValue(0, intI, _ReferLegend(intI).SequenceNumber.Trim())
                grdMain.SetCellValue(1, intI, _ReferLegend(intI).QueueID.Trim())
                grdMain.SetCellValue(2, intI, _ReferLegend(intI).QueueName.Trim())
            Next intI
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' LoadGrids writes cells by column position 0-2, and UpdateReqReferral reads them by the names
    ''' "Seq" and "Queue ID", so the order and names of these columns must stay as they are. User
    ''' column reordering changes only the display order.
    ''' </summary>
    Private Sub FormatMainGrid()
        ''
        ''    Name: FormatGrid
        ''    Date Created:  20021022
        ''    Purpose: Format Grid

        With grdMain
            ''  Performance updates for the grid.
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True
            ''Adding columns to the mainGrid 
            .Columns.Add("Seq", "Seq")
            .Columns("Seq").HeaderText = "Seq"
            .Columns("Seq").Width = 40
            .Columns("Seq").ReadOnly = True
            .Columns("Seq").Visible = True
            .Columns("Seq").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Seq").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Add("Queue ID", "Queue ID")
            .Columns("Queue ID").HeaderText = "Queue ID"
            .Columns("Queue ID").Width = 85
            .Columns("Queue ID").ReadOnly = True
            .Columns("Queue ID").Visible = True
            .Columns("Queue ID").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Queue ID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Add("Queue Name", "Queue Name")
            .Columns("Queue Name").HeaderText = "Queue Name"
            .Columns("Queue Name").Width = 222
            .Columns("Queue Name").ReadOnly = True
            .Columns("Queue Name").Visible = True
            .Columns("Queue Name").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Queue Name").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ''Setting the ability to read/write settings
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmReferGrid")


    End Sub
    Private Sub DisplayStatus(ByVal msg As String)
        '
        '   Display Message on Status Strip
        '
        tslStatus.Text = msg
    End Sub

    Private Sub SeupToolbar()
        ''
        ''  Date Created: 20050818
        ''  Date Last Modified: 20050818
        ''  Purpose: Setup the toolbar

        ''  Save toolbar button.
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        ''  Close Toolbar button.
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        ''  Print screen button.
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        ''  First, next, previous and last toolbar buttons.
        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap

        tsbNext.ToolTipText = "Next"
        tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap

        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap

        tsbLast.ToolTipText = "Last"
        tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap


    End Sub
    Private Sub SetupMenuIcons()
        ''  Set up the menu icons
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        ''  Setup menu items.

        ''Creating a Save Icon for MenuStrip
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap


        ''  Exit Menu
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        ''  Print screen menu.
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        mnuFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        mnuNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        mnuPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        mnuLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap

    End Sub
    ''' <summary>
    ''' Callback for server replies. Option "07" carries the queue list and option "08" the result
    ''' of the update. Ending, error and unknown statuses remove the handlers and clear
    ''' _IsProcessing, which is what lets the wait loops in GetReferralList and UpdateReqReferral
    ''' return.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                                      ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim intVar As Integer
        Dim intLen As Integer = 0

        intLen = MH.strRec_Size

        intVar = MH.strNum_Recs  ''Make Sure this does conform to 4digit value
        Select Case MH.strCmd
            Case "03"        ''Search Cmd against GL Server
                Select Case MH.strOption
                    Case "07"        ''Cmnt328 Info
                        Select Case MH.strStatus
                            Case "01"     ''Starting..
                                _IsProcessing = True
                                ReDim _ReferLegend(0)
                                ' Starts at -1 so the first data record is stored at index 0. If
                                ' no data arrives, _ReferLegend keeps the single empty element
                                ' from the ReDim and UBound stays 0.
                                _intRecordCount = -1
                                ' Stays True unless this reply ends in the error status.
                                ' GetRequisition reads the flag after GetReferralList returns.
                                _booEditableReq = True
                            Case "02"   ''Data..
                                _IsProcessing = True
                                ''Determine how many 64 character records were returned.
                                If intVar <= 0 Then Exit Sub
                                Dim intPos As Integer = 1
                                Dim intI As Integer
                                Dim intJ As Integer
                                intJ = intVar
                                ' Each record is 64 characters. Relative to the record start, the
                                ' sequence is in 1-2, the queue ID in 3-14 and the queue name in
                                ' 15-44; the last 20 characters are not read. The second record
                                ' starts at 65, so its queue ID is at 67-78. intPos restarts for
                                ' each data message, while _intRecordCount carries on across them.
                                For intI = 1 To intJ
                                    _intRecordCount += 1
                                    ReDim Preserve _ReferLegend(_intRecordCount)
                                    _ReferLegend(_intRecordCount).SequenceNumber = Mid(strInfo, intPos, 2)
                                    _ReferLegend(_intRecordCount).QueueID = Mid(strInfo, intPos + 2, 12)
                                    _ReferLegend(_intRecordCount).QueueName = Mid(strInfo, intPos + 14, 30)
                                    intPos = intPos + 64
                                Next intI
                            Case "03"    ''Ending..
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"   ''Error..
                                _booEditableReq = False
                                DisplayStatus("")
                                MsgBox(strInfo)
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else   ''Unkown Message StatusReadData
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "08"  ''Update Comment lines and Sequence
                        Select Case MH.strStatus
                            Case "01"     ''Starting..
                                _IsProcessing = True
                                ' Cleared on start so that only a data message in this reply marks
                                ' the update as done. SaveData moves on only when this is True.
                                _booUpdateSuccess = False
                            Case "02"   ''Data..
                                _IsProcessing = True
                                _booUpdateSuccess = True
                            Case "03"    ''Ending..
                                DisplayStatus("Record Updated.")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"   ''Error..
                                DisplayStatus("")
                                MsgBox(strInfo)
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else   ''Unkown Message StatusReadData
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case Else
        End Select

    End Sub
    Private Sub remDatabaseEventHandles()

        ''Remove handlection to Client Form and to Server Timeouts
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        Catch ex As System.Exception
        End Try

    End Sub
    ''' <summary>
    ''' Clears _IsProcessing so a waiting GetReferralList or UpdateReqReferral returns.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)


        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        Catch ex As System.Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        Catch ex As Exception
            ''  Do Nothing
        End Try

        _IsProcessing = False
        DisplayStatus("Server timed out")

        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Asks the server, with command "03" and option "07", for the queues the current requisition
    ''' can be referred to. The 47-character request holds QueueSelectedSeqSuf in 1-18 and
    ''' QueueReqReferredFlag in 19. ProcessDatabaseReturn fills _ReferLegend from the reply.
    ''' </summary>
    Protected Friend Function GetReferralList(ByRef SearchSocket As TELTANORSocketProxy) As String()
        '06/22/15 New function to get the referral list for the seleted requisition/sequence
        Dim strBuffer As String = ""
        Dim ci As TELTANORDataStructures.ServerCommandInfo
        'Stuff the buffer with data
        Try
            strBuffer = strBuffer.PadRight(47, " "c)
            Mid$(strBuffer, 1, 18) = CType(Owner, frmMain).QueueSelectedSeqSuf
            Mid$(strBuffer, 19, 1) = CType(Owner, frmMain).QueueReqReferredFlag
        Catch ex As Exception

        End Try
        '
        'Mark Is Processing
        '
        Do While _IsProcessing
            ' Waits for any earlier request on the shared callback to finish before claiming
            ' _IsProcessing for this one.
            System.Windows.Forms.Application.DoEvents()
        Loop
        'Enter the critcal section;
        _IsProcessing = True ''Signal the getData event that we are ready
        '
        'Register Callback Handler
        '
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        ''Make Framework Aware of itsCallback Event

        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn

        ''NotifyServerTimeoutEventHandle Added.
        '
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        '
        'Send Command to the Server
        '
        DisplayStatus("Sending query to server..")
        ' The handlers are registered before the command goes out so an immediate reply is not
        ' missed.
        _SearchSocket = SearchSocket
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ci = New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "03", "07", "00", "N", strBuffer)
        With _SearchSocket
            .CommandInfo = ci
            .SendCommand(.TaskInfo, .CommandInfo)

        End With

        DisplayStatus("Query sent waiting for server..")
        '
        'Wait for server to respond
        '
        Do While _IsProcessing
            ' Pumps messages until ProcessDatabaseReturn or HandleTimeout clears _IsProcessing.
            ' Other events on this form can run meanwhile.
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function
    ''' <summary>
    ''' Sends the referral as one 556-character fixed-width buffer: 1-18 QueueSelectedSeqSuf from
    ''' the owner, 19-20 the Seq and 21-32 the queue ID of the current grid row, 33-40 blank, 41-42
    ''' the two-digit line count, and from 43 the comment lines at 50 characters each. Ten lines
    ''' fill 43-542.
    ''' </summary>
    Protected Friend Function UpdateReqReferral(ByRef SearchSocket As TELTANORSocketProxy) As String()
        '06/21/15 This function does updates of the comments relative to the sequencce numbers in the array and also updates the
        'Req Queue File.
        Dim strBuffer As String = ""
        ' The current grid row decides which queue the requisition is referred to.
        Dim intRow As Integer = grdMain.RowIndex
        Dim ci As TELTANORDataStructures.ServerCommandInfo
        'Stuff the buffer with data
        Try
            strBuffer = strBuffer.PadRight(556, " "c)
            Mid$(strBuffer, 1, 18) = CType(Owner, frmMain).QueueSelectedSeqSuf
            Mid$(strBuffer, 19, 2) = grdMain.Item("Seq", intRow).FormattedValue.ToString.Trim.PadRight(2, " "c)
            Mid$(strBuffer, 21, 12) = grdMain.Item("Queue ID", intRow).FormattedValue.ToString.Trim.PadRight(12, " "c)
            ' A blank first element, which is what an empty box produces, is sent as "00" with no
            ' comment text.
            If _strCommentArray(0).Trim() = "" Then
                'No comment lines to store
                Mid$(strBuffer, 41, 2) = "00"
            Else
                'Load comment into send buffer 
                Mid$(strBuffer, 41, 2) = (UBound(_strCommentArray) + 1).ToString.PadLeft(2, "0"c)
                ' Example: three lines send "03" in 41-42 and 150 characters in 43-192. Ten lines,
                ' the limit checked in txtComments_TextChanged, give "10", so the count needs two
                ' digits.
                Dim sb2 As New System.Text.StringBuilder
                With (sb2)
                    Dim intR As Integer = 0
                    For intR = 0 To UBound(_strCommentArray)
                        .Append(_strCommentArray(intR).PadRight(50, " "c))
                    Next
                End With
                ' A Mid$ assignment never lengthens strBuffer, so the 556-character size bounds
                ' the comment text.
                Mid$(strBuffer, 43, (UBound(_strCommentArray) + 1) * 50) = sb2.ToString()
            End If

        Catch ex As Exception

        End Try
        '
        'Mark Is Processing. The form stays disabled until the reply, so a second Save pumped in
        'by the waits can't send the referral again.
        '
        Me.Enabled = False
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        'Enter the critcal section;
        _IsProcessing = True ''Signal the getData event that we are ready
        _booUpdateSuccess = False
        '
        'Register Callback Handler
        '
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        ''Make Framework Aware of itsCallback Event

        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn

        ''NotifyServerTimeoutEventHandle Added.
        '
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        '
        'Send Command to the Server
        '
        DisplayStatus("Sending update to server..")
        _SearchSocket = SearchSocket
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ci = New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "03", "08", "00", "N", strBuffer)
        With _SearchSocket
            .CommandInfo = ci
            .SendCommand(.TaskInfo, .CommandInfo)

        End With

        DisplayStatus("Update sent waiting for server..")
        '
        'Wait for server to respond
        '
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        Me.Enabled = True

    End Function
End Class
