' Shows the change history and per-field change log of one purchase order change order, either in
' an on-form list or in a printable quick-view text control. The constructor takes the
' ChangeOrder, and the load handler checks the view permission before filling anything.
' GetDataRecords then fetches the change log and hands it to the expanded or condensed renderer,
' chosen by the shared CondensedMode flag. Both renderers build fixed-column text rows by
' overwriting a space-padded string with Mid assignments. The condensed renderer passes history
' entries of type "$AITEM", "$DITEM" and "$MERGE" to two helpers that fold their log rows into one
' item summary row. The chosen mode is read from a general setting once per process and written
' back when the form closes.
Imports TELTANORSystem.GUI.Forms
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Public Class frmChangeDetail
#Region "Declarations"
    ''' <summary>
    ''' Change order whose ChangeHistory and LogData arrays drive every rendering routine; the
    ''' constructor replaces this default instance with the caller's object.
    ''' </summary>
    Private CurrentCO As New ChangeOrder
    ''' <summary>
    ''' Security record for the current user; the load handler reads its ViewChangeDetail flag to
    ''' decide whether the form may open at all.
    ''' </summary>
    Friend _USERSEC_POCO As UserSecurityManager.USERSEC_POCO
    ''' <summary>
    ''' Shared, so one value serves every instance in the process: a layout switch made in one
    ''' window is what the next window opens with, and it is persisted when any instance closes.
    ''' </summary>
    Private Shared CondensedMode As Boolean
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Runs once before the first instance is built, seeding the layout mode from the
    ''' "frmChangeDetailShortcut" setting with "False" as its fallback.
    ''' </summary>
    Shared Sub New()
        Try
            CondensedMode = CBool(QSSXDSProxy.SettingValue("GENERAL", "frmChangeDetailShortcut", "False"))
        Catch ex As Exception
            ' A read failure or a text that CBool cannot convert falls back to the expanded layout
            ' rather than stopping the form from opening.
            CondensedMode = False
        End Try
    End Sub

    ''' <summary>
    ''' Takes the change order to display; records are not fetched here, because GetDataRecords runs
    ''' from the load handler only after the permission check passes.
    ''' </summary>
    Public Sub New(ByVal PassChangeOrder As ChangeOrder)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _USERSEC_POCO.Initialize()
        CurrentCO = PassChangeOrder
    End Sub
#End Region

#Region "Form Overrides"
    ''' <summary>
    ''' Persists the layout mode and the form's own saved settings every time the form closes,
    ''' whatever the reason for closing.
    ''' </summary>
    Private Sub frmChangeDetail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    ''' <summary>
    ''' The order matters: the progress display is dismissed first, so the permission message is not
    ''' hidden behind it. Settings and the status strip come next, then the menu checks are synced
    ''' to the shared mode, and only then are records fetched and rendered.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TELTANORGlobal.CloseProgress()
        ' A user without the view right gets a message and the form closes before any toolbar,
        ' settings or data work runs.
        If _USERSEC_POCO.ViewChangeDetail = False Then
            MsgBox("View Change Detail is not enabled in POCO security.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Me.Close()
        Else
            SeupToolbar()
            SetupMenuIcons()
            ' Saved form settings are restored before the data is drawn, so the list is filled
            ' into the form as restored.
            LoadSettings()
            TELTANORStatusStripManager.SetUpStatusStrips(Me, True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Standard, TELTANOREnumerations.DATA_FORM_MODE.NONE)
            ' Menu check marks are not bound to CondensedMode, so they are set by hand here to
            ' match the value loaded by the shared constructor or left by another instance.
            If CondensedMode = True Then
                mnuExpanded.Checked = False
                mnuCondensed.Checked = True
            Else
                mnuExpanded.Checked = True
                mnuCondensed.Checked = False
            End If
            ' Fetching and first rendering happen together; the caption follows because it depends
            ' only on global user and record values, not on the change order.
            GetDataRecords()
            BuildFormCaption()
        End If
    End Sub

    ''' <summary>
    ''' Both the toolbar button and the menu item render the current layout into the quick-view
    ''' control instead of the list, leaving lstData and the labels as they are.
    ''' </summary>
    Private Sub tsbQuickView_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tsbQuickView.Click, mnuQuickView.Click
        If CondensedMode = True Then
            DisplayCondensedData(True)
        Else
            DisplayData(True)
        End If
    End Sub

    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click, mnuExit.Click
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, mnuPrint.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    ''' <summary>
    ''' Redraws the list in the expanded layout, then records the choice in the menu checks and the
    ''' shared flag. Neither renderer reads CondensedMode, so calling it before the flag is set
    ''' gives the same result.
    ''' </summary>
    Private Sub mnuExpanded_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExpanded.Click
        DisplayData(False)
        mnuExpanded.Checked = True
        mnuCondensed.Checked = False
        CondensedMode = False
    End Sub

    ''' <summary>
    ''' Mirror of the expanded handler: redraws the list in the condensed layout and sets the shared
    ''' flag so SaveSettings stores "True" on close.
    ''' </summary>
    Private Sub mnuCondensed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCondensed.Click
        DisplayCondensedData(False)
        mnuExpanded.Checked = False
        mnuCondensed.Checked = True
        CondensedMode = True
    End Sub

    ''' <summary>
    ''' Queues the mode as the text "True" or "False", the same values the shared constructor parses
    ''' with CBool, then commits the queue.
    ''' </summary>
    Private Sub SaveSettings()
        If CondensedMode = True Then
            QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmChangeDetailShortcut", "True", "frmChangeDetailShortcut", False)
        Else
            QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmChangeDetailShortcut", "False", "frmChangeDetailShortcut", False)
        End If

        ' AddSettingsUpdate only queues the change; this call sends the queued updates, so the
        ' mode is not stored without it.
        QSSXDSProxy.UpdateSettings()
        ' Form settings are saved with an empty key, matching the empty key LoadSettings passes,
        ' so both calls address the same stored entry.
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    ''' <summary>
    ''' Restores the saved form settings, passing 840 and 531 with the same empty key used by
    ''' SaveSettings.
    ''' </summary>
    Private Sub LoadSettings()
        SaveCustomSettings.LoadFormSettings(Me, 840, 531, "")
    End Sub

#End Region

#Region "Routines"
    ''' <summary>
    ''' The caption is built from global values only: the user's UserDiNo and the current record's
    ''' name joined with " - ".
    ''' </summary>
    Private Sub BuildFormCaption()
        CoreRoutines.SetupFormCaption(Me, "History / Log Detail", TELTANORClass.UserDiNo & " - " & modGlobal.CurrentDistRecord.Name, "TELTANOR/OASIS")
    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Asks the change order to load its change log into ChangeHistory and LogData. The renderers
    ''' read only those arrays, so this must run before either one is called.
    ''' </summary>
    Private Sub GetDataRecords()
        'populate con list
        CurrentCO.GetPOCOChangeLog()

        ' First rendering always goes to the list (QuickView False); the quick view is produced
        ' only on demand from the toolbar or menu.
        If CondensedMode = True Then
            DisplayCondensedData(False)
        Else
            DisplayData(False)
        End If
    End Sub

    ''' <summary>
    ''' Toolbar tooltips and images only; the key names in the tooltips are display text, and no key
    ''' handling is set up in this routine.
    ''' </summary>
    Private Sub SeupToolbar()
        '********************
        'QSSDEVELOPERMODIFY
        '********************
        ' Setup Tool Bar tips and images
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbQuickView.Image = TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap
        tsbQuickView.ToolTipText = "Quick View - [Ctrl + F11] "
    End Sub

    ''' <summary>
    ''' Sets the window icon and the images and tooltips of the menu items that share handlers with
    ''' the toolbar buttons.
    ''' </summary>
    Private Sub SetupMenuIcons()
        '********************
        'QSSDEVELOPERMODIFY
        '********************
        ' Setup Menu icons and Tool Bar Icons
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
    End Sub

    ''' <summary>
    ''' Expanded layout: for each history entry it writes a summary row, up to three extra
    ''' description rows, and a From/To row pair for every log row with the same SeqNum and FY, then
    ''' a blank separator. QuickView True sends each row to inpMain and ends by showing it; False
    ''' fills the labels and lstData.
    ''' </summary>
    Private Sub DisplayData(ByVal QuickView As Boolean)
        Dim i As Integer
        Dim strOut As String

        If QuickView = True Then
            ' The quick-view control needs somewhere to save its output; when none is set, a temp
            ' folder under the user data path is used.
            If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
                inpMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
            End If
            ' Clearing first means that clicking quick view again replaces the earlier text
            ' instead of appending to it.
            inpMain.ClearText()
            inpMain.AddLine("                                 History/Log Detail Quick View", 0)
            inpMain.AddLine("", 0)
            inpMain.AddLine("No    Changed    Printed    CO  User     Change               Description", 0)
        Else
            ' Labels and the heading are filled only for the on-form list; the quick view carries
            ' its own title and heading lines instead.
            lblReqNo.Text = CurrentCO.POCOReqNumber
            lblPONo.Text = CurrentCO.POCOPONumber

            ' Heading columns line up with the Mid start positions below: No at 1, Changed at 7,
            ' Printed at 18, CO at 29, User at 33, Change at 42, Description at 63.
            lblHeadings.Text = "No    Changed    Printed    CO  User     Change               Description"
            'fill in heading area

            'clear previous data off
            lstData.Items.Clear()
        End If

        ' With no history loaded, only the headings appear, and in quick view the empty text is
        ' still shown.
        If Not IsNothing(CurrentCO.ChangeHistory) Then
            Dim j As Integer

            ' UBound gives the last index, so the loop covers every entry from 0 through the end
            ' of the array.
            For i = 0 To UBound(CurrentCO.ChangeHistory)
                'put Sequence number of change
                'put change date
                'put Print date
                'put PO CO Number 
                'put User 
                'put Type Code Descriptiom
                'put note 

                strOut = ""
                ' Mid assignment never lengthens a string, so the 500-space blank gives every
                ' column written below room to exist. Each write is cut to its width, and a
                ' shorter value leaves the trailing padding as spaces.
                strOut = strOut.PadRight(500, " "c)

                ' An entry from the change order's own year shows just its sequence number; one
                ' from another year is prefixed with the third and fourth characters of its Year.
                ' For example, a Year whose 3rd and 4th characters are "xy" with SeqNum "7" gives
                ' "xy-7" in columns 1 to 5.
                If Mid(CurrentCO.ChangeHistory(i).Year, 3, 2) = CurrentCO.Year Then
                    Mid(strOut, 1, 2) = CurrentCO.ChangeHistory(i).SeqNum
                Else
                    Mid(strOut, 1, 5) = Mid(CurrentCO.ChangeHistory(i).Year, 3, 2) & "-" & CurrentCO.ChangeHistory(i).SeqNum
                End If
                ' Each field goes into a fixed slot (change date 7 to 16, print date 18 to 27, CO
                ' 29 to 31, user 33 to 40, type text 42 to 61), and longer values are cut off at
                ' the slot width.
                Mid(strOut, 7, 10) = CurrentCO.ChangeHistory(i).ChangeDate
                Mid(strOut, 18, 10) = CurrentCO.ChangeHistory(i).DatePrinted
                Mid(strOut, 29, 3) = CurrentCO.ChangeHistory(i).VECONo
                Mid(strOut, 33, 8) = CurrentCO.ChangeHistory(i).UserName
                Mid(strOut, 42, 20) = CurrentCO.ChangeHistory(i).TypeCodeDesc
                ' The first description line shares the summary row; it is truncated to 30
                ' characters starting at column 63.
                Mid(strOut, 63, 30) = CurrentCO.ChangeHistory(i).Description(0)

                If QuickView = True Then
                    inpMain.AddLine(strOut, 0)
                Else
                    lstData.Items.Add(strOut)
                End If

                If CurrentCO.ChangeHistory(i).Description(1).Trim <> "" Then
                    strOut = ""
                    strOut = strOut.PadRight(500, " "c)
                    Mid(strOut, 63, 30) = CurrentCO.ChangeHistory(i).Description(1)
                    If QuickView = True Then
                        inpMain.AddLine(strOut, 0)
                    Else
                        lstData.Items.Add(strOut)
                    End If
                End If

                If CurrentCO.ChangeHistory(i).Description(2).Trim <> "" Then
                    strOut = ""
                    strOut = strOut.PadRight(500, " "c)
                    Mid(strOut, 63, 30) = CurrentCO.ChangeHistory(i).Description(2)
                    If QuickView = True Then
                        inpMain.AddLine(strOut, 0)
                    Else
                        lstData.Items.Add(strOut)
                    End If
                End If

                If CurrentCO.ChangeHistory(i).Description(3).Trim <> "" Then
                    strOut = ""
                    strOut = strOut.PadRight(500, " "c)
                    Mid(strOut, 63, 30) = CurrentCO.ChangeHistory(i).Description(3)
                    If QuickView = True Then
                        inpMain.AddLine(strOut, 0)
                    Else
                        lstData.Items.Add(strOut)
                    End If
                End If

                ' Log rows are not pre-grouped: the whole LogData array is scanned again for every
                ' history entry, and each match produces one From row and one To row.
                If Not IsNothing(CurrentCO.LogData) Then
                    For j = 0 To UBound(CurrentCO.LogData)
                        ' A log row belongs to the entry when its SeqNum matches and its FY equals
                        ' the entry's full Year, the full value rather than the two-character
                        ' slice used for display.
                        If CurrentCO.LogData(j).SeqNum = CurrentCO.ChangeHistory(i).SeqNum AndAlso _
                            CurrentCO.LogData(j).FY = CurrentCO.ChangeHistory(i).Year Then

                            strOut = ""
                            strOut = strOut.PadRight(500, " "c)
                            ' "Chg:" at 7, the field description at 12 to 31, and "From:" at 39 to
                            ' 43, so the old value starts at 45, the same column as the "To:"
                            ' value on the next row.
                            Mid(strOut, 7, 4) = "Chg:"
                            Mid(strOut, 12, 20) = CurrentCO.LogData(j).Description
                            Mid(strOut, 39, 5) = "From:"
                            ' Old and new values each get 60 columns, 45 through 104; anything
                            ' longer is cut off.
                            Mid(strOut, 45, 60) = CurrentCO.LogData(j).FromValue
                            If QuickView = True Then
                                inpMain.AddLine(strOut, 0)
                            Else
                                lstData.Items.Add(strOut)
                            End If

                            strOut = ""
                            strOut = strOut.PadRight(500, " "c)
                            ' Item reference is shown only for a nonzero item; characters 3 and 4
                            ' of the number are used, so "0012" shows as "#12".
                            If CurrentCO.LogData(j).ItemNumber <> "0000" Then
                                Mid(strOut, 12, 1) = "#"
                                Mid(strOut, 13, 2) = Mid(CurrentCO.LogData(j).ItemNumber, 3, 2)
                                ' For log rows of type "$RATRK", a second two-character reference
                                ' from LineNumber follows the arrow, again taken from characters 3
                                ' and 4.
                                If CurrentCO.LogData(j).Type = "$RATRK" Then
                                    Mid(strOut, 16, 5) = "--> #"
                                    Mid(strOut, 21, 2) = Mid(CurrentCO.LogData(j).LineNumber, 3, 2)
                                End If
                            End If
                            Mid(strOut, 41, 3) = "To:"
                            Mid(strOut, 45, 60) = CurrentCO.LogData(j).ToValue
                            If QuickView = True Then
                                inpMain.AddLine(strOut, 0)
                            Else
                                lstData.Items.Add(strOut)
                            End If
                        End If
                    Next
                End If

                'Terminate with a blank line
                strOut = ""
                ' A blank row separates history entries in both outputs.
                If QuickView = True Then
                    inpMain.AddLine(strOut, 0)
                Else
                    lstData.Items.Add(strOut)
                End If

            Next
        End If

        ' The quick-view control is shown only after all lines are added; the list path has
        ' nothing further to do.
        If QuickView = True Then
            inpMain.ShowInstaPrint(False)
        End If
    End Sub


    ''' <summary>
    ''' Condensed layout: identical to DisplayData for the header, descriptions and separators. Log
    ''' rows for "$AITEM" and "$DITEM" entries become one item summary row, and "$MERGE" entries are
    ''' folded into a summary plus a change list. Every other entry type keeps the expanded
    ''' Chg/From/To pairs.
    ''' </summary>
    Private Sub DisplayCondensedData(ByVal QuickView As Boolean)
        Dim i As Integer
        Dim strOut As String

        If QuickView = True Then
            If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
                inpMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
            End If
            inpMain.ClearText()
            inpMain.AddLine("                                 History/Log Detail Quick View", 0)
            inpMain.AddLine("", 0)
            inpMain.AddLine("No    Changed    Printed    CO  User     Change               Description", 0)
        Else
            lblReqNo.Text = CurrentCO.POCOReqNumber
            lblPONo.Text = CurrentCO.POCOPONumber

            lblHeadings.Text = "No    Changed    Printed    CO  User     Change               Description"
            'fill in heading area

            'clear previous data off
            lstData.Items.Clear()
        End If

        If Not IsNothing(CurrentCO.ChangeHistory) Then
            Dim j As Integer

            For i = 0 To UBound(CurrentCO.ChangeHistory)
                'put Sequence number of change
                'put change date
                'put Print date
                'put PO CO Number 
                'put User 
                'put Type Code Descriptiom
                'put note 

                strOut = ""
                strOut = strOut.PadRight(500, " "c)
                If Mid(CurrentCO.ChangeHistory(i).Year, 3, 2) = CurrentCO.Year Then
                    Mid(strOut, 1, 2) = CurrentCO.ChangeHistory(i).SeqNum
                Else
                    Mid(strOut, 1, 5) = Mid(CurrentCO.ChangeHistory(i).Year, 3, 2) & "-" & CurrentCO.ChangeHistory(i).SeqNum
                End If

                Mid(strOut, 7, 10) = CurrentCO.ChangeHistory(i).ChangeDate
                Mid(strOut, 18, 10) = CurrentCO.ChangeHistory(i).DatePrinted
                Mid(strOut, 29, 3) = CurrentCO.ChangeHistory(i).VECONo
                Mid(strOut, 33, 8) = CurrentCO.ChangeHistory(i).UserName
                Mid(strOut, 42, 20) = CurrentCO.ChangeHistory(i).TypeCodeDesc
                Mid(strOut, 63, 30) = CurrentCO.ChangeHistory(i).Description(0)

                If QuickView = True Then
                    inpMain.AddLine(strOut, 0)
                Else
                    lstData.Items.Add(strOut)
                End If

                If CurrentCO.ChangeHistory(i).Description(1).Trim <> "" Then
                    strOut = ""
                    strOut = strOut.PadRight(500, " "c)
                    Mid(strOut, 63, 30) = CurrentCO.ChangeHistory(i).Description(1)

                    If QuickView = True Then
                        inpMain.AddLine(strOut, 0)
                    Else
                        lstData.Items.Add(strOut)
                    End If
                End If

                If CurrentCO.ChangeHistory(i).Description(2).Trim <> "" Then
                    strOut = ""
                    strOut = strOut.PadRight(500, " "c)
                    Mid(strOut, 63, 30) = CurrentCO.ChangeHistory(i).Description(2)
                    If QuickView = True Then
                        inpMain.AddLine(strOut, 0)
                    Else
                        lstData.Items.Add(strOut)
                    End If
                End If

                If CurrentCO.ChangeHistory(i).Description(3).Trim <> "" Then
                    strOut = ""
                    strOut = strOut.PadRight(500, " "c)
                    Mid(strOut, 63, 30) = CurrentCO.ChangeHistory(i).Description(3)

                    If QuickView = True Then
                        inpMain.AddLine(strOut, 0)
                    Else
                        lstData.Items.Add(strOut)
                    End If
                End If

                ' The helpers are reached only when LogData exists. Each helper checks it again
                ' itself, but the test here also skips the per-entry log rendering entirely for an
                ' order with no log.
                If Not IsNothing(CurrentCO.LogData) Then
                    If CurrentCO.ChangeHistory(i).TypeCode.Trim = "$AITEM" Or CurrentCO.ChangeHistory(i).TypeCode.Trim = "$DITEM" Then
                        ' Add and delete entries share one helper, which reads new values for an
                        ' add and old values for a delete.
                        CreateAddDeleteCondensedLine(i, QuickView)
                    ElseIf CurrentCO.ChangeHistory(i).TypeCode.Trim = "$MERGE" Then
                        ' A merge entry always shows the new values, plus any old "$PRINT" value
                        ' as a leading note.
                        CreateMergeCondensedLine(i, QuickView)
                    Else
                        ' Same matching and two-row format as the expanded layout, used for every
                        ' type code not handled by a helper.
                        For j = 0 To UBound(CurrentCO.LogData)
                            If CurrentCO.LogData(j).SeqNum = CurrentCO.ChangeHistory(i).SeqNum AndAlso _
                                CurrentCO.LogData(j).FY = CurrentCO.ChangeHistory(i).Year Then

                                strOut = ""
                                strOut = strOut.PadRight(500, " "c)
                                Mid(strOut, 7, 4) = "Chg:"
                                Mid(strOut, 12, 20) = CurrentCO.LogData(j).Description
                                Mid(strOut, 39, 5) = "From:"
                                Mid(strOut, 45, 60) = CurrentCO.LogData(j).FromValue
                                If QuickView = True Then
                                    inpMain.AddLine(strOut, 0)
                                Else
                                    lstData.Items.Add(strOut)
                                End If

                                strOut = ""
                                strOut = strOut.PadRight(500, " "c)
                                If CurrentCO.LogData(j).ItemNumber <> "0000" Then
                                    Mid(strOut, 12, 1) = "#"
                                    Mid(strOut, 13, 2) = Mid(CurrentCO.LogData(j).ItemNumber, 3, 2)
                                    If CurrentCO.LogData(j).Type = "$RATRK" Then
                                        Mid(strOut, 16, 5) = "--> #"
                                        Mid(strOut, 21, 2) = Mid(CurrentCO.LogData(j).LineNumber, 3, 2)
                                    End If
                                End If
                                Mid(strOut, 41, 3) = "To:"
                                Mid(strOut, 45, 60) = CurrentCO.LogData(j).ToValue
                                If QuickView = True Then
                                    inpMain.AddLine(strOut, 0)
                                Else
                                    lstData.Items.Add(strOut)
                                End If
                            End If
                        Next
                    End If
                End If

                'Termina with a blank line
                strOut = ""
                If QuickView = True Then
                    inpMain.AddLine(strOut, 0)
                Else
                    lstData.Items.Add(strOut)
                End If
            Next
        End If

        If QuickView = True Then
            inpMain.ShowInstaPrint(False)
        End If
    End Sub
    ''' <summary>
    ''' Collapses all log rows of one add or delete entry (Pointer indexes ChangeHistory) into a
    ''' heading, one fixed-column item row and any description rows. Log rows whose Type matches
    ''' none of the Case labels are dropped from this view.
    ''' </summary>
    Private Sub CreateAddDeleteCondensedLine(ByVal Pointer As Integer, ByVal QuickView As Boolean)
        Dim strOut As String

        '                1         2         3         4         5         6         7
        '      1234567890123456789012345678901234567890123456789012345678901234567890
        '      Item  Print  Split      Qty   Unit        Unit Cost    Tax   Stk No   FA
        '      999999 X     9     999999  9999  99999999.9999999999  X   999999   X
        '
        strOut = "    Item  Print  Split      Qty   Unit        Unit Cost    Tax   Stk No   FA"
        ' The item heading is written before the log is scanned, so it appears even when no log
        ' row matches.
        If QuickView = True Then
            inpMain.AddLine(strOut, 0)
        Else
            lstData.Items.Add(strOut)
        End If

        ' Each field starts at an empty or zero default and is overwritten by whichever matching
        ' log row carries it. If a type appears twice, the last one wins.
        Dim Item As Integer = 0
        Dim Print As String = ""
        Dim Split As String = "" 'the actual column for split is not enlarged from the original layout
        Dim Qty As Integer = 0
        ' Qty and Unit are Integers filled by implicit conversion from text; a value that will not
        ' convert throws into the Catch below and leaves the field at 0.
        Dim Unit As Integer = 0
        Dim Cost As String = ""
        Dim Tax As String = ""
        Dim StkNo As String = ""
        Dim FA As String = ""
        Dim Desc() As String = Nothing
        Dim DescPtr As Integer = -1
        Dim j As Integer

        ' The scan uses the same SeqNum and FY match as the renderers, restricted to the entry at
        ' Pointer.
        If Not IsNothing(CurrentCO.LogData) Then
            For j = 0 To UBound(CurrentCO.LogData)
                If CurrentCO.LogData(j).SeqNum = CurrentCO.ChangeHistory(Pointer).SeqNum AndAlso _
                    CurrentCO.LogData(j).FY = CurrentCO.ChangeHistory(Pointer).Year Then

                    Try
                        ' CInt on the item number, for example "0012" becomes 12. Only nonzero
                        ' results are kept, so an item row of "0000" does not erase an item set by
                        ' an earlier row.
                        Dim tmpInt As Integer = CInt(CurrentCO.LogData(j).ItemNumber)
                        If tmpInt <> 0 Then
                            Item = tmpInt
                        End If

                    Catch ex As Exception
                        'something weird in the data.  Don't actually care, this should leave it as the default value of "0"
                    End Try
                    ' Case labels compare exactly, trailing spaces included, so "$QTY  ", "$UISS "
                    ' and "$SKNO " match only the six-character padded forms of those types.
                    Select Case CurrentCO.LogData(j).Type
                        Case "$PRINT"
                            Try
                                ' A deleted item no longer has a new value, so for "$DITEM" the
                                ' FromValue is shown. Every other entry type handled here, such as
                                ' "$AITEM", uses ToValue.
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    Print = Mid(CurrentCO.LogData(j).FromValue, 1, 1)
                                Else
                                    Print = Mid(CurrentCO.LogData(j).ToValue, 1, 1)
                                End If
                            Catch ex As Exception

                            End Try
                        Case "$ACSPL"
                            Try
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    Split = Mid(CurrentCO.LogData(j).FromValue, 1, 2)
                                Else
                                    Split = Mid(CurrentCO.LogData(j).ToValue, 1, 2)
                                End If
                            Catch ex As Exception

                            End Try
                        ' Quantity is stored as a whole number; the row later right-aligns it in
                        ' six columns, so 25 prints as "    25".
                        Case "$QTY  "
                            Try
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    ' Assigning text to the Integer converts it implicitly;
                                    ' non-numeric text raises an exception, which the empty Catch
                                    ' turns into leaving Qty at 0.
                                    Qty = CurrentCO.LogData(j).FromValue
                                Else
                                    Qty = CurrentCO.LogData(j).ToValue
                                End If
                            Catch ex As Exception

                            End Try

                        ' Unit follows the same conversion as Qty but is printed only when
                        ' nonzero, so a failed or zero value leaves its column blank.
                        Case "$UISS "
                            Try
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    Unit = CurrentCO.LogData(j).FromValue
                                Else
                                    Unit = CurrentCO.LogData(j).ToValue
                                End If
                            Catch ex As Exception

                            End Try

                        Case "$PRICE"
                            Try
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    ' Only the first 14 characters of the price text are kept,
                                    ' matching the 14-column slot at 42 to 55 on the item row.
                                    Cost = Mid(CurrentCO.LogData(j).FromValue, 1, 14)
                                Else
                                    Cost = Mid(CurrentCO.LogData(j).ToValue, 1, 14)
                                End If
                            Catch ex As Exception

                            End Try

                        Case "$SUBJT"
                            Try
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    Tax = Mid(CurrentCO.LogData(j).FromValue, 1, 1)
                                Else
                                    Tax = Mid(CurrentCO.LogData(j).ToValue, 1, 1)
                                End If
                            Catch ex As Exception

                            End Try
                        Case "$SKNO "
                            Try
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    StkNo = Mid(CurrentCO.LogData(j).FromValue, 1, 6)
                                Else
                                    StkNo = Mid(CurrentCO.LogData(j).ToValue, 1, 6)
                                End If
                            Catch ex As Exception

                            End Try
                        Case "$FAFLG"
                            Try
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    FA = Mid(CurrentCO.LogData(j).FromValue, 1, 1)
                                Else
                                    FA = Mid(CurrentCO.LogData(j).ToValue, 1, 1)
                                End If
                            Catch ex As Exception

                            End Try

                        ' Every description row is collected in log order; the array grows by one
                        ' slot per match with ReDim Preserve and starts as Nothing, which means no
                        ' descriptions.
                        Case "$IDESC"
                            Try
                                If CurrentCO.ChangeHistory(Pointer).TypeCode.Trim = "$DITEM" Then
                                    DescPtr = DescPtr + 1
                                    ' ReDim Preserve keeps earlier lines while adding room for the
                                    ' new one at index DescPtr.
                                    ReDim Preserve Desc(DescPtr)
                                    Desc(DescPtr) = CurrentCO.LogData(j).FromValue
                                Else
                                    DescPtr = DescPtr + 1
                                    ReDim Preserve Desc(DescPtr)
                                    Desc(DescPtr) = CurrentCO.LogData(j).ToValue
                                End If
                            Catch ex As Exception

                            End Try
                    End Select


                End If
            Next
        End If

        strOut = ""
        ' The item row is only 77 characters, enough for the last slot at column 76, unlike the
        ' 500-character change rows.
        strOut = strOut.PadRight(77, " "c)
        ' Item number right-aligned in columns 1 to 7, for example 12 becomes "     12"; 0 prints
        ' as "      0".
        Mid(strOut, 1, 7) = Item.ToString.PadLeft(7, " "c)
        Mid(strOut, 13, 1) = Print.PadLeft(1, " "c)
        Mid(strOut, 20, 2) = Split.PadLeft(2, " "c)
        Mid(strOut, 26, 6) = Qty.ToString.PadLeft(6, " "c)

        ' A zero Unit, whether never set or failed to convert, leaves columns 35 to 38 as spaces
        ' instead of printing 0.
        If Unit <> 0 Then
            Mid(strOut, 35, 4) = Unit.ToString.PadLeft(4, " "c)
        End If

        ' The remaining slots are cost 42 to 55, tax flag 61, stock number 66 to 71 and FA flag
        ' 76. Each value is right-aligned in its slot, and empty values stay blank.
        Mid(strOut, 42, 14) = Cost.ToString.PadLeft(14, " "c)
        Mid(strOut, 61, 1) = Tax.ToString.PadLeft(1, " "c)
        Mid(strOut, 66, 6) = StkNo.ToString.PadLeft(6, " "c)
        Mid(strOut, 76, 1) = FA.ToString.PadLeft(1, " "c)
        If QuickView = True Then
            inpMain.AddLine(strOut, 0)
        Else
            lstData.Items.Add(strOut)
        End If

        ' When no "$IDESC" row matched, Desc is still Nothing and no description rows are written.
        If Not IsNothing(Desc) Then
            For j = 0 To UBound(Desc)
                strOut = ""
                ' Description rows are indented by 40 spaces and appended in full, with no width
                ' limit, unlike the Mid-written columns.
                strOut = strOut.PadRight(40, " "c)
                strOut = strOut & Desc(j)
                If QuickView = True Then
                    inpMain.AddLine(strOut, 0)
                Else
                    lstData.Items.Add(strOut)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the condensed view of a merge entry from the new values (ToValue) of its log rows.
    ''' The old "$PRINT" value is shown first as a note, followed by the heading, the item row and
    ''' the descriptions. Log rows of unlisted types are buffered as Chg/From/To pairs and printed
    ''' last, so they follow the item block.
    ''' </summary>
    Private Sub CreateMergeCondensedLine(ByVal Pointer As Integer, ByVal QuickView As Boolean)
        Dim strOut As String

        '                1         2         3         4         5         6         7
        '      1234567890123456789012345678901234567890123456789012345678901234567890
        '      Item  Print  Split      Qty   Unit        Unit Cost    Tax   Stk No   FA
        '      999999 X     9     999999  9999  99999999.9999999999  X   999999   X
        '
        strOut = ""
        ' Same field defaults as the add/delete helper, plus Notes for the old print value and
        ' LDesc for buffered change pairs.
        Dim Item As Integer = 0
        Dim Print As String = ""
        Dim Split As String = "" 'the actual column for split is not enlarged from the original layout
        Dim Qty As Integer = 0
        Dim Unit As Integer = 0
        Dim Cost As String = ""
        Dim Tax As String = ""
        Dim StkNo As String = ""
        Dim FA As String = ""
        Dim Desc() As String = Nothing
        Dim DescPtr As Integer = -1
        Dim LDesc() As String = Nothing
        Dim LDescPtr As Integer = -1
        Dim j As Integer
        Dim Notes As String = ""

        If Not IsNothing(CurrentCO.LogData) Then
            For j = 0 To UBound(CurrentCO.LogData)
                If CurrentCO.LogData(j).SeqNum = CurrentCO.ChangeHistory(Pointer).SeqNum AndAlso _
                    CurrentCO.LogData(j).FY = CurrentCO.ChangeHistory(Pointer).Year Then

                    Try
                        Dim tmpInt As Integer = CInt(CurrentCO.LogData(j).ItemNumber)
                        If tmpInt <> 0 Then
                            Item = tmpInt
                        End If

                    Catch ex As Exception
                        'something weird in the data.  Don't actually care, this should leave it as the default value of "0"
                    End Try
                    ' Trailing spaces in the Case labels must match exactly, as in the add/delete
                    ' helper; anything that matches no label falls to Case Else instead of being
                    ' dropped.
                    Select Case CurrentCO.LogData(j).Type
                        Case "$PRINT"
                            Try
                                ' Merge rows always take the new value, with no add/delete switch.
                                Print = Mid(CurrentCO.LogData(j).ToValue, 1, 1)
                                ' The old "$PRINT" value is kept as a note. If several "$PRINT"
                                ' rows match, only the last one's FromValue survives.
                                Notes = CurrentCO.LogData(j).FromValue
                            Catch ex As Exception

                            End Try
                        Case "$ACSPL"
                            Try
                                Split = Mid(CurrentCO.LogData(j).ToValue, 1, 2)
                            Catch ex As Exception

                            End Try
                        Case "$QTY  "
                            Try
                                Qty = CurrentCO.LogData(j).ToValue
                            Catch ex As Exception

                            End Try

                        Case "$UISS "
                            Try
                                Unit = CurrentCO.LogData(j).ToValue
                            Catch ex As Exception

                            End Try

                        Case "$PRICE"
                            Try
                                Cost = Mid(CurrentCO.LogData(j).ToValue, 1, 14)
                            Catch ex As Exception

                            End Try

                        Case "$SUBJT"
                            Try
                                Tax = Mid(CurrentCO.LogData(j).ToValue, 1, 1)
                            Catch ex As Exception

                            End Try
                        Case "$SKNO "
                            Try
                                StkNo = Mid(CurrentCO.LogData(j).ToValue, 1, 6)
                            Catch ex As Exception

                            End Try
                        Case "$FAFLG"
                            Try
                                FA = Mid(CurrentCO.LogData(j).ToValue, 1, 1)
                            Catch ex As Exception

                            End Try

                        Case "$IDESC"
                            Try
                                DescPtr = DescPtr + 1
                                ReDim Preserve Desc(DescPtr)
                                Desc(DescPtr) = CurrentCO.LogData(j).ToValue
                            Catch ex As Exception

                            End Try
                        ' Other log types are formatted like the renderers' Chg/From and To rows
                        ' but held in LDesc, so they can be printed after the item block rather
                        ' than interleaved with it.
                        Case Else
                            strOut = ""
                            strOut = strOut.PadRight(500, " "c)
                            Mid(strOut, 7, 4) = "Chg:"
                            Mid(strOut, 12, 20) = CurrentCO.LogData(j).Description
                            Mid(strOut, 39, 5) = "From:"
                            Mid(strOut, 45, 60) = CurrentCO.LogData(j).FromValue
                            LDescPtr = LDescPtr + 1
                            ReDim Preserve LDesc(LDescPtr)
                            ' The From row and the To row are appended in turn, so LDesc always
                            ' holds complete pairs in log order.
                            LDesc(LDescPtr) = strOut

                            strOut = ""
                            strOut = strOut.PadRight(500, " "c)

                            If CurrentCO.LogData(j).ItemNumber <> "0000" Then
                                Mid(strOut, 12, 1) = "#"
                                Mid(strOut, 13, 2) = Mid(CurrentCO.LogData(j).ItemNumber, 3, 2)
                                If CurrentCO.LogData(j).Type = "$RATRK" Then
                                    Mid(strOut, 16, 5) = "--> #"
                                    Mid(strOut, 21, 2) = Mid(CurrentCO.LogData(j).LineNumber, 3, 2)
                                End If
                            End If
                            Mid(strOut, 41, 3) = "To:"
                            Mid(strOut, 45, 60) = CurrentCO.LogData(j).ToValue
                            LDescPtr = LDescPtr + 1
                            ReDim Preserve LDesc(LDescPtr)
                            LDesc(LDescPtr) = strOut

                    End Select
                End If
            Next
        End If
        ' The note line is written only when the old print value is not blank after trimming, and
        ' it comes before the heading.
        If CStr(Notes).Trim <> "" Then
            strOut = ""
            ' PadLeft on an empty string gives 25 spaces, which indent the trimmed note.
            strOut = strOut.PadLeft(25, " "c)
            strOut += CStr(Notes).Trim
            If QuickView = True Then
                inpMain.AddLine(strOut, 0)
            Else
                lstData.Items.Add(strOut)
            End If
        End If


        ' The heading and item row follow the note, using the same column layout as the add/delete
        ' helper.
        strOut = "    Item  Print  Split      Qty   Unit        Unit Cost    Tax   Stk No   FA"
        If QuickView = True Then
            inpMain.AddLine(strOut, 0)
        Else
            lstData.Items.Add(strOut)
        End If

        ' Same 77-character row and slot positions as in CreateAddDeleteCondensedLine, with Unit
        ' again blank when 0.
        strOut = ""
        strOut = strOut.PadRight(77, " "c)
        Mid(strOut, 1, 7) = Item.ToString.PadLeft(7, " "c)
        Mid(strOut, 13, 1) = Print.PadLeft(1, " "c)
        Mid(strOut, 20, 2) = Split.PadLeft(2, " "c)
        Mid(strOut, 26, 6) = Qty.ToString.PadLeft(6, " "c)

        If Unit <> 0 Then
            Mid(strOut, 35, 4) = Unit.ToString.PadLeft(4, " "c)
        End If

        Mid(strOut, 42, 14) = Cost.ToString.PadLeft(14, " "c)
        Mid(strOut, 61, 1) = Tax.ToString.PadLeft(1, " "c)
        Mid(strOut, 66, 6) = StkNo.ToString.PadLeft(6, " "c)
        Mid(strOut, 76, 1) = FA.ToString.PadLeft(1, " "c)
        If QuickView = True Then
            inpMain.AddLine(strOut, 0)
        Else
            lstData.Items.Add(strOut)
        End If

        ' Description rows are indented 40 spaces and printed in full, in the order the "$IDESC"
        ' rows were found.
        If Not IsNothing(Desc) Then
            For j = 0 To UBound(Desc)
                strOut = ""
                strOut = strOut.PadRight(40, " "c)
                strOut = strOut & Desc(j)
                If QuickView = True Then
                    inpMain.AddLine(strOut, 0)
                Else
                    lstData.Items.Add(strOut)
                End If
            Next
        End If

        ' Buffered change pairs are printed last; each is already a fully formatted 500-character
        ' row.
        If Not IsNothing(LDesc) Then
            For j = 0 To UBound(LDesc)
                strOut = LDesc(j)
                If QuickView = True Then
                    inpMain.AddLine(strOut, 0)
                Else
                    lstData.Items.Add(strOut)
                End If
            Next
        End If

    End Sub
#End Region

End Class
