' Lets the signed-in user view and change their own absence flag, notify flag and optional absence
' end date, using command "03" / option "14" requests to a server. When the form is shown it sends
' a read request, and the server's status callbacks fill the two combos and the date picker. Save
' checks the inputs, sends an update request, and closes the form only if the server answered the
' update with a "02" status. The flag _IsProcessing keeps requests one at a time. AbsenceDateCall
' waits for it to clear, sets it, then pumps messages until ProcessDatabaseReturn or HandleTimeout
' clears it and detaches the handlers.
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.DataBaseProxy
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Public Class frmSetAbsence

    ''' <summary>
    ''' Shared by every instance of this form; it holds whichever socket was last passed to
    ''' AbsenceDateCall.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy
    Private _intRecordCount As Integer = 0
    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel
    ''' <summary>
    ''' Set True only when a "02" status arrives during an update call, and reset on "01". SaveData
    ''' reads it after the blocking call to decide whether to close.
    ''' </summary>
    Private _booUpdateSuccess As Boolean = False
    ''' <summary>
    ''' Tells ProcessDatabaseReturn whether a reply answers an update or a read, so an update's "02"
    ''' reply never overwrites the fields on screen.
    ''' </summary>
    Private _booCallForUpdate As Boolean = False

    ''' <summary>
    ''' Settings are saved on every close, including the close that follows a successful save.
    ''' </summary>
    Private Sub frmSetAbsence_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call SaveSettings()

    End Sub

    ''' <summary>
    ''' LoadDropDowns must fill the combos here, before the Shown event sends the read request,
    ''' because the reply selects items by tag.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CloseProgress()
        Call SeupToolbar()
        Call SetupMenuIcons()
        Call setUpStatusStrips()
        Call LoadSettings()
        Call LoadDropDowns()
        Call EnableDisableFields()
    End Sub

    ''' <summary>
    ''' The read runs on Shown rather than Load, so the form is already visible while the server is
    ''' awaited.
    ''' </summary>
    Private Sub frmSetAbsence_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Call AbsenceDateCall(_MySocketProxy, False)
    End Sub

    ''' <summary>
    ''' A change of Absent clears the end date, so a stale date cannot trip the "End Date with No"
    ''' check in SaveData.
    ''' </summary>
    Private Sub cboAbsent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAbsent.SelectedIndexChanged
        datAbsEndDate.ClearDate()
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        Call SaveData()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub SaveSettings()
        Call SaveFormSettings(Me, "")
    End Sub

    Private Sub LoadSettings()
        Call LoadFormSettings(Me, 477, 296, "")
    End Sub

    ''' <summary>
    ''' Both combos get Y/N items whose tags ("Y"/"N") are what SaveData and the request builder
    ''' read. Index 0 makes Yes the default until the server reply replaces it.
    ''' </summary>
    Private Sub LoadDropDowns()

        With cboAbsent
            .Clear()
            .AddItem("Y - Yes", "Y")
            .AddItem("N - No", "N")
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

        With cboAbsNotify
            .Clear()
            .AddItem("Y - Yes", "Y")
            .AddItem("N - No", "N")
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

    End Sub

    Private Sub EnableDisableFields()
        Try
            ' Only the "R" flag makes the form read-only by disabling the field group and both
            ' save commands; any other value enables them.
            If __GlobalSecurityFlag = "R" Then
                grpMain.Enabled = False
                mnuSave.Enabled = False
                tsbSave.Enabled = False
            Else
                grpMain.Enabled = True
                mnuSave.Enabled = True
                tsbSave.Enabled = True
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub SaveData()

        ' Throughout this form, a DateOnScreen equal to 12/31/1899 is treated as "no end date
        ' entered".
        If cboAbsent.ListItemTag(cboAbsent.SelectedIndex).ToString = "N" Then
            If datAbsEndDate.DateOnScreen <> CDate("12/31/1899") Then
                MsgBox("An End Date cannot be entered if the Absent value is No.")
                Exit Sub
            End If
        End If
        ' The two fixed-width CCYYMMDD digit strings compare in date order. If today's string is
        ' greater, the end date is in the past. An end date equal to today passes.
        If datAbsEndDate.DateOnScreen <> CDate("12/31/1899") Then
            Dim strToday As String = getCCYYMMDDStringFromDate(Now())
            Dim strAbsDate As String = getCCYYMMDDStringFromDate(datAbsEndDate.DateOnScreen)

            If strToday > strAbsDate Then
                MsgBox("The date entered must be greater than or equal to today.")
                Exit Sub
            End If
        End If
        ' AbsenceDateCall blocks until the server ends the exchange or times out, so
        ' _booUpdateSuccess is settled by the time it is checked.
        Call AbsenceDateCall(_MySocketProxy, True)
        If _booUpdateSuccess = True Then
            Call Me.Close()
        End If
    End Sub

    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, False, True, True, True, True, TELTANORStatusStripMode.Normal, DATA_FORM_MODE.EDIT_MODE)
        _tslEmployee = _SSManager.MessagePanel
        ' The message panel is drawn by hand in PaintMessagePanel on every repaint.
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        ssStatus.BringToFront() 'Need to set this to the FORM!
    End Sub

    ''' <summary>
    ''' Runs on each repaint of the panel. It draws the first 8 characters of ServerUserName on a
    ''' light blue background. It also resets the form caption and the child order of the menu and
    ''' toolbar every time.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim PanelBackColor As Color = Color.LightBlue
        Dim BackBrush As New SolidBrush(PanelBackColor)
        Dim blackBrush As New SolidBrush(Color.Black)
        With _tslEmployee
            e.Graphics.FillRectangle(BackBrush, .ContentRectangle)
            Dim Rect As Rectangle = .ContentRectangle
            Dim msg1 As String = "Setting Absence for User: " & Mid(ServerUserName, 1, 8)
            Dim msg2 As String = ""
            Dim sfSize1 As System.Drawing.SizeF = e.Graphics.MeasureString(msg1, _tslEmployee.Font)
            Dim sfSize2 As System.Drawing.SizeF = e.Graphics.MeasureString(msg2, _tslEmployee.Font)
            Dim MsgX As Single = 5
            ' Centres the text vertically; for example, a panel 22 high with text 14 high draws at
            ' y = 4.
            e.Graphics.DrawString(msg1, _tslEmployee.Font, blackBrush, MsgX, (Rect.Height - sfSize1.Height) / 2)
            ' msg2 is empty, so the second DrawString starts 5 past the end of msg1 but draws
            ' nothing.
            MsgX += sfSize1.Width + 5
            e.Graphics.DrawString(msg2, _tslEmployee.Font, blackBrush, MsgX, (Rect.Height - sfSize2.Height) / 2)
        End With
        BackBrush.Dispose()
        blackBrush.Dispose()
        'Form Configuration
        Dim FormText As String = "Set Absence"
        Me.Text = FormText
        Me.Controls.SetChildIndex(mnuMain, 4)
        Me.Controls.SetChildIndex(tsMain, 3)
    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    Private Sub SeupToolbar()
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap()
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap()
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
    End Sub

    Private Sub SetupMenuIcons()

        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")

        mnuSave.ToolTipText = "Save"
        mnuSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap()

        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap()

        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

    End Sub
    ''' <summary>
    ''' Callback for server replies; only command "03" with option "14" is handled. Status "01"
    ''' starts an exchange, "02" carries data, "03" ends normally, and "04" carries an error
    ''' message. Statuses "03", "04" and any other value detach the handlers and clear
    ''' _IsProcessing, which releases the wait loop in AbsenceDateCall.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim intCounter As Integer
        Dim intRecordCount As Integer = 0

        intCounter = CInt(MH.strRec_Size)
        intRecordCount = CInt(MH.strNum_Recs)
        Select Case MH.strCmd
            Case "03"
                Select Case MH.strOption
                    Case "14" 'Get Absence Data for Menu Item. 
                        Select Case MH.strStatus
                            ' "01" and "02" keep _IsProcessing True, so the caller keeps waiting
                            ' for the closing status.
                            Case "01"
                                _IsProcessing = True
                                _booUpdateSuccess = False

                            Case "02"
                                _IsProcessing = True
                                ' For an update, a "02" reply counts as success, and the screen
                                ' fields are left as the user set them.
                                If _booCallForUpdate = True Then
                                    _booUpdateSuccess = True
                                    Exit Sub
                                End If

                                Try
                                    Dim strTemp As String
                                    ' Reply layout: character 1 is the absent flag, character 2 is
                                    ' the notify flag, and characters 3 to 12 are the end date
                                    ' text. Any flag other than "Y", including a blank, becomes
                                    ' "N".
                                    strTemp = Mid(strInfo, 1, 1)
                                    If strTemp <> "Y" Then
                                        strTemp = "N"
                                    End If
                                    SelectItemByTag(cboAbsent, strTemp)
                                    strTemp = Mid(strInfo, 2, 1)
                                    If strTemp <> "Y" Then
                                        strTemp = "N"
                                    End If
                                    SelectItemByTag(cboAbsNotify, strTemp)
                                    datAbsEndDate.ClearDate()
                                    ' A blank date field leaves the picker cleared. If CDate
                                    ' fails, the Catch keeps the two flags already selected.
                                    If Mid(strInfo, 3, 10).Trim <> "" Then
                                        datAbsEndDate.Value = CDate(Mid(strInfo, 3, 10))
                                    End If

                                Catch ex As Exception
                                End Try

                            ' The message tells an update apart from a read; the read path just
                            ' clears the status text.
                            Case "03"
                                If _booCallForUpdate = True Then
                                    DisplayStatus("Record Updated.")
                                Else
                                    DisplayStatus("")
                                End If
                                Call remDatabaseEventHandles()
                                _IsProcessing = False

                            Case "04"
                                DisplayStatus("")
                                MsgBox(strInfo)
                                Call remDatabaseEventHandles()
                                _IsProcessing = False

                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select ' end processing cursor
                End Select 'file options
        End Select 'server command
    End Sub

    ''' <summary>
    ''' RemoveHandler with a new delegate to the same method removes the one added earlier, because
    ''' .NET delegate equality compares the target object and the method.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler _SCB.NotifyProcessCommand, New MySocketCallBack.NotifyProcessCommandEventHandler(AddressOf ProcessDatabaseReturn)
            RemoveHandler _SCB.NotifyServerTimeout, New MySocketCallBack.NotifyServerTimeoutEventHandler(AddressOf HandleTimeout)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each handler is removed in its own Try, so a failure on one still lets the other be removed.
    ''' Clearing _IsProcessing ends the wait in AbsenceDateCall without setting _booUpdateSuccess.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyProcessCommand, New MySocketCallBack.NotifyProcessCommandEventHandler(AddressOf ProcessDatabaseReturn)
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, New MySocketCallBack.NotifyServerTimeoutEventHandler(AddressOf HandleTimeout)
        Catch ex As Exception
        End Try
        _IsProcessing = False
        DisplayStatus("Server timed out")
        Try
            CloseProgress()
        Catch ex As Exception
        End Try

    End Sub

    Protected Friend Function AbsenceDateCall(ByRef SearchSocket As TELTANORSocketProxy, ByVal booUpdateMode As Boolean) As String()
        Dim strReturnArray() As String = Nothing
        Dim strRequest As String = ""
        Dim SCI As ServerCommandInfo
        Try
            ' Builds a fixed 43-character record padded with spaces; the Mid statement overwrites
            ' characters in place and never changes the length. Update layout: position 1 is "Y",
            ' positions 2 to 3 are UserDiNo, 12 is the absent tag, 13 is the notify tag, and 14 to
            ' 23 are the end date as MM/DD/YYYY. A read fills only positions 2 to 3, so position 1
            ' stays a space.
            strRequest = strRequest.PadRight(43, " "c)
            If booUpdateMode = True Then
                Mid(strRequest, 1, 1) = "Y"
                Mid(strRequest, 2, 2) = UserDiNo
                Mid(strRequest, 12, 1) = cboAbsent.ListItemTag(cboAbsent.SelectedIndex).ToString
                Mid(strRequest, 13, 1) = cboAbsNotify.ListItemTag(cboAbsNotify.SelectedIndex).ToString
                ' With no date entered, positions 14 to 23 stay blank.
                If datAbsEndDate.DateOnScreen <> CDate("12/31/1899") Then
                    Mid(strRequest, 14, 10) = getMMDDYYYYDateFromDate(datAbsEndDate.DateOnScreen)
                End If
            Else
                Mid(strRequest, 2, 2) = UserDiNo
            End If

        Catch ex As Exception
        End Try

        ' Waits for any earlier exchange to finish. DoEvents keeps the UI responsive, so clicks
        ' and other events are still handled during the wait.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        ' The flag is claimed before the handlers are attached and the command is sent, so the
        ' second loop below cannot fall through before a closing status arrives.
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, New MySocketCallBack.NotifyProcessCommandEventHandler(AddressOf ProcessDatabaseReturn)
        AddHandler _SCB.NotifyServerTimeout, New MySocketCallBack.NotifyServerTimeoutEventHandler(AddressOf HandleTimeout)
        If booUpdateMode = True Then
            ' Set before SendCommand so the first reply is already routed to the update branch.
            _booCallForUpdate = True
            DisplayStatus("Sending update to server..")
        Else
            DisplayStatus("Caling server for records..")
            _booCallForUpdate = False
        End If
        _SearchSocket = SearchSocket
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        ' Command "03" and option "14" are the values ProcessDatabaseReturn matches on when
        ' replies come back.
        SCI = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, _
                                                                                       "03", _
                                                                                       "14", _
                                                                                       "00", _
                                                                                       "N", _
                                                                                       strRequest)
        With _SearchSocket
            .CommandInfo = SCI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        If booUpdateMode = True Then
            DisplayStatus("Update sent waiting for server..")
        Else
            DisplayStatus("Request sent waiting for server..")
        End If
        ' Blocks until ProcessDatabaseReturn or HandleTimeout sets _IsProcessing False.
        While (_IsProcessing = True)
            Application.DoEvents()
        End While

        Return strReturnArray

    End Function

End Class
