' Shows the notes stored for one district, year, reference and type, and adds a new note to them.
' Load builds the status strip, menus, toolbar and grid columns, then LoadData runs RetrieveNotes.
' RetrieveNotes sends a request through the shared socket proxy and pumps DoEvents until
' ProcessDatabaseReturn or HandleTimeout clears modGlobal._IsProcessing; meanwhile
' ProcessDatabaseReturn decodes the reply into _NoteResults. LoadGrid turns those line records
' into one grid row per note and fills a second grid used for grid output. Typing in txtNote wraps
' the text into 60-character lines in _strHoldArray, up to _BlankLines lines. SaveData packs those
' lines into one request and waits the same way, and _AddSuccessful decides whether the form
' closes or reloads.
Option Explicit On

Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase

Public Class frmNotes

#Region "Form Level Member Variables"

    ''' <summary>
    ''' Set only through the Mode property, whose setter also calls SetFormMode. EnableDisableFields
    ''' reads it to decide whether editing is allowed.
    ''' </summary>
    Private _Mode As DATA_FORM_MODE
    ''' <summary>
    ''' Set by txtNote_TextChanged when an edit stays within the line limit. LoadData and a
    ''' successful SaveData clear it. FormClosing prompts only while it is True.
    ''' </summary>
    Private _IsDirty As Boolean = False
    Private _HatchColor As Drawing.Color
    Private _DontRevertDates As Boolean
    ''' <summary>
    ''' Created in setUpStatusStrips; its MessagePanel becomes _tslEmployee.
    ''' </summary>
    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    ''' <summary>
    ''' Shared by every instance of this form, and reassigned from EntryPoint._MySocketProxy before
    ''' each send.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    ''' <summary>
    ''' The status-strip message panel, drawn by PaintMessagePanel with the type, district, year and
    ''' reference.
    ''' </summary>
    Private _tslEmployee As ToolStripStatusLabel
    Private _SelectedCommentLines As Integer = 0
    ''' <summary>
    ''' Maximum number of wrapped lines a note may hold. The remaining count is this value minus the
    ''' number of entries in _strHoldArray, so two wrapped lines leave 85 - 2 = 83.
    ''' </summary>
    Private _BlankLines As Integer = 85
    ''' <summary>
    ''' Text snapshot taken on each KeyPress. txtNote_TextChanged puts it back when an edit goes
    ''' past the line limit.
    ''' </summary>
    Private _HoldtxtNote As String = Nothing
    ''' <summary>
    ''' True only while the form loads, so text changes made during loading neither mark the form
    ''' dirty nor trigger the limit check.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    ''' <summary>
    ''' Wrapped lines built by LoadCommentsIntoArray. It always has at least one element, because
    ''' that method first resets it to a single "", so UBound never fails on an empty text box.
    ''' </summary>
    Private _strHoldArray() As String = Nothing
    Private _callingProgram As String
    ''' <summary>
    ''' Raw values passed to the constructor. The NoteYear and NoteDistrict getters replace a blank
    ''' year or district with the user's defaults.
    ''' </summary>
    Private _Type As String = Nothing
    Private _Reference As String = Nothing
    Private _NoteYear As String = Nothing
    Private _NoteDist As String = Nothing
    ''' <summary>
    ''' Holds one row per returned note line, with type and reference added, for the grid-output
    ''' commands. The notes grid itself shows one row per whole note.
    ''' </summary>
    Private grdPrintGrid As New TELTANORGridNET
    ''' <summary>
    ''' Records decoded from the server's reply to the retrieve request. Status "01" resets it to
    ''' one slot, and each "02" message appends to it.
    ''' </summary>
    Private _NoteResults() As D_NOTEPAD
    ''' <summary>
    ''' Index of the last filled slot in _NoteResults. -1 means none, so the first decoded record
    ''' overwrites slot 0 rather than adding a slot after it.
    ''' </summary>
    Private _intRecordCount As Integer = -1
    ''' <summary>
    ''' SaveData sets this to False before sending. Only the "02" status of an add reply sets it
    ''' True, and the save, save-and-return and closing paths check it.
    ''' </summary>
    Private _AddSuccessful As Boolean = False

#End Region

#Region "Contructors"

    ''' <summary>
    ''' All key values and the mode are stored here, before Load runs. setUpStatusStrips and
    ''' EnableDisableFields read Mode during Load.
    ''' </summary>
    Public Sub New(ByVal pMode As DATA_FORM_MODE, ByVal pType As String, ByVal pReference As String, ByVal pYear As String, ByVal pDistrict As String)
        InitializeComponent()
        Mode = pMode
        Type = pType
        Reference = pReference
        HatchColor = Drawing.Color.SkyBlue
        NoteDistrict = pDistrict
        NoteYear = pYear
    End Sub

#End Region

#Region "Form Level Properties"

    Private Property HatchColor() As Drawing.Color
        Get
            Return _HatchColor
        End Get
        Set(ByVal Value As Drawing.Color)
            _HatchColor = Value
        End Set
    End Property

    Private Property Mode() As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As DATA_FORM_MODE)
            _Mode = Value
            SetFormMode(Value)
        End Set
    End Property

    Private Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
        End Set
    End Property

    Private Property Reference() As String
        Get
            Return _Reference
        End Get
        Set(ByVal Value As String)
            _Reference = Value
        End Set
    End Property

    ''' <summary>
    ''' A blank value falls back to the user's district. Otherwise the value is zero-padded to two
    ''' characters, so "7" becomes "07", while "123" stays "123" because PadLeft never shortens a
    ''' string.
    ''' </summary>
    Private Property NoteDistrict() As String
        Get
            If _NoteDist.Trim = "" Then
                Return TELTANORClass.UserDiNo
            Else
                Return _NoteDist.PadLeft(2, "0")
            End If
        End Get
        Set(ByVal Value As String)
            _NoteDist = Value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as NoteDistrict, using the user's year: "5" becomes "05". The request builders
    ''' write this value at positions 3-4, right after the district.
    ''' </summary>
    Private Property NoteYear() As String
        Get
            If _NoteYear.Trim = "" Then
                Return TELTANORClass.UserYear
            Else
                Return _NoteYear.PadLeft(2, "0")
            End If
        End Get
        Set(ByVal Value As String)
            _NoteYear = Value
        End Set
    End Property

#End Region

#Region "Form Event Handlers"

    ''' <summary>
    ''' If the form is dirty, Cancel keeps it open and No closes it without saving. Yes runs
    ''' SaveData and keeps the form open unless the server confirmed the add; with a blank text box
    ''' SaveData sends nothing, so the close is cancelled. Settings are saved on every close that
    ''' goes ahead.
    ''' </summary>
    Private Sub frmNotes_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If _IsDirty Then
            Dim res As DialogResult = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before closing?", "Edit Notes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If res = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf res = Windows.Forms.DialogResult.Yes Then
                SaveData()
                If Not _AddSuccessful Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        Call SaveSettings()

    End Sub

    Private Sub frmNotes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' _booNoteAdded is cleared here and set by ProcessDatabaseReturn when an add completes.
        _InitialLoad = True
        modGlobal._booNoteAdded = False

        ' setUpStatusStrips must run before LoadData so that the message panel exists.
        ' FormatNoteGrids must also run before LoadData, because LoadGrid writes cells by column
        ' index.
        Call setUpStatusStrips()
        Call SetupMenuIcons()
        Call SetupToolbar()

        ssStatus.BringToFront()
        Call LoadSettings()
        Call FormatNoteGrids()
        Call LoadData()
        Call EnableDisableFields()

        ' Both grids write their output files to the same folder under the user's data path.
        grdNotes.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser + "\temp\"
        grdPrintGrid.FileSaveLocation = grdNotes.FileSaveLocation

        _InitialLoad = False
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' The wait cursor doubles as a busy flag: a click that arrives while another command is still
    ''' running, including one delivered through the DoEvents loops in RetrieveNotes and SaveData,
    ''' is ignored. Output errors are swallowed. The other command handlers below use the same
    ''' guard.
    ''' </summary>
    Private Sub tsbPrintGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintGrid.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                grdPrintGrid.OutputGrid()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Menu counterpart of tsbPrintGrid_Click.
    ''' </summary>
    Private Sub mnuPrintGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintGrid.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                grdPrintGrid.OutputGrid()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only column 0, the date column, is compared as dates. Its cells hold "d"-formatted text, and
    ''' plain text order would put a month starting with "1" ahead of one starting with "9".
    ''' e.Column.Index is the column's position in the collection, not its display position, so
    ''' letting the user reorder columns does not change which column this applies to. For other
    ''' columns, or when either cell is not a date, Handled stays False and the default comparison
    ''' runs.
    ''' </summary>
    Private Sub grdNotes_SortCompare(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles grdNotes.SortCompare

        If e.Column.Index = 0 Then ' The date columns
            If IsDate(e.CellValue1) AndAlso IsDate(e.CellValue2) Then
                Dim Date1 As Date = e.CellValue1
                Dim Date2 As Date = e.CellValue2
                If Date1 = Date2 Then
                    e.SortResult = 0
                ElseIf Date2 > Date1 Then
                    e.SortResult = -1
                Else
                    e.SortResult = 1
                End If
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change, including programmatic ones. LoadCommentsIntoArray rewraps the whole
    ''' text, and the label shows 85 minus the wrapped line count, using the singular wording only
    ''' when exactly 1 line is left.
    ''' </summary>
    Private Sub txtNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNote.TextChanged

        Call LoadCommentsIntoArray()

        If _BlankLines - (UBound(_strHoldArray) + 1) = 1 Then
            lblLinesRemaining.Text = (_BlankLines - (UBound(_strHoldArray) + 1)) & " line remaining."
        Else
            lblLinesRemaining.Text = (_BlankLines - (UBound(_strHoldArray) + 1)) & " lines remaining."
        End If

        If Not _InitialLoad Then
            ' At 86 wrapped lines the remainder is -1, so the text is replaced by the snapshot
            ' from the last KeyPress. That assignment raises TextChanged again and rewraps the
            ' older text.
            If (_BlankLines - (UBound(_strHoldArray) + 1)) < 0 Then
                txtNote.Text = _HoldtxtNote
                System.Windows.Forms.MessageBox.Show("You have exceeded the maximum available comment lines.", "Edit Notes", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                _IsDirty = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' KeyPress fires before the typed character reaches the text box, so the snapshot is the text
    ''' as it stood before this keystroke.
    ''' </summary>
    Private Sub txtNote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNote.KeyPress
        _HoldtxtNote = txtNote.Text
    End Sub

    ''' <summary>
    ''' The form closes only when the server confirmed the add. By then SaveData has cleared
    ''' _IsDirty, so FormClosing does not prompt again.
    ''' </summary>
    Private Sub tsbSaveAndReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveAndReturn.Click, mnuSaveAndReturn.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                SaveData()
                If _AddSuccessful Then
                    Me.Close()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Edit Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' After a confirmed save, reloading clears the text box and dirty flag and fetches the notes
    ''' again, so the new note appears in the grid.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                SaveData()
                If _AddSuccessful Then
                    LoadData()
                End If
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub



    Private Sub tsbPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                PrintForm()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                PrintForm()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, so unsaved changes are still prompted for.
    ''' </summary>
    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                Me.Close()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                Me.Close()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region

#Region "File Event Handlers"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Both grids are emptied before LoadGrid rebuilds them, so reloading after each save does not
    ''' pile up duplicate rows.
    ''' </summary>
    Private Sub ClearGrids()
        Try
            grdNotes.Rows.Clear()
            grdPrintGrid.Rows.Clear()
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' The notes grid columns 0-3 (Date, Time, Who, Note) match the indexes used by LoadGrid and by
    ''' grdNotes_SortCompare. Courier New keeps every character the same width, which suits the
    ''' 60-character wrap and the fixed 14-pixel line height used in LoadGrid.
    ''' </summary>
    Private Sub FormatNoteGrids()

        With grdNotes
            .Editable = True
            .ReadOnly = False
            .GridFont = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            .Columns.Add("Date", "Date")
            .Columns("Date").HeaderText = "Date"
            .Columns("Date").Width = 75
            .Columns("Date").ReadOnly = True
            .Columns("Date").Visible = True
            .Columns("Date").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Date").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Add("Time", "Time")
            .Columns("Time").HeaderText = "Time"
            .Columns("Time").Width = 49
            .Columns("Time").ReadOnly = True
            .Columns("Time").Visible = True
            .Columns("Time").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Time").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Add("Who", "Who")
            .Columns("Who").HeaderText = "Who"
            .Columns("Who").Width = 49
            .Columns("Who").ReadOnly = True
            .Columns("Who").Visible = True
            .Columns("Who").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Who").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Add("Note", "Note")
            .Columns("Note").HeaderText = "Note"
            .Columns("Note").Width = 428
            .Columns("Note").ReadOnly = True
            .Columns("Note").Visible = True
            .Columns("Note").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Note").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
        ' Saved grid settings are loaded after the columns exist so that they can apply to them.
        ' SaveSettings uses the same "frmNotesGrid" key.
        Call SaveCustomSettings.LoadGridSettings(grdNotes, True, True, False, "frmNotesGrid")
        ' Print grid columns 0-6 (Type, Ref, Date, Time, Who, Line, Note) match the second loop in
        ' LoadGrid.
        With grdPrintGrid
            .Columns.Add("Type", "Type")
            .Columns("Type").HeaderText = "Type"
            .Columns("Type").Width = 100
            .Columns("Type").ReadOnly = True
            .Columns("Type").Visible = True
            .Columns.Add("Ref", "Ref")
            .Columns("Ref").HeaderText = "Ref"
            .Columns("Ref").Width = 100
            .Columns("Ref").ReadOnly = True
            .Columns("Ref").Visible = True
            .Columns.Add("Date", "Date")
            .Columns("Date").HeaderText = "Date"
            .Columns("Date").Width = 100
            .Columns("Date").ReadOnly = True
            .Columns("Date").Visible = True
            .Columns.Add("Time", "Time")
            .Columns("Time").HeaderText = "Time"
            .Columns("Time").Width = 100
            .Columns("Time").ReadOnly = True
            .Columns("Time").Visible = True
            .Columns.Add("Who", "Who")
            .Columns("Who").HeaderText = "Who"
            .Columns("Who").Width = 100
            .Columns("Who").ReadOnly = True
            .Columns("Who").Visible = True
            .Columns.Add("Line", "Line")
            .Columns("Line").HeaderText = "Line"
            .Columns("Line").Width = 50
            .Columns("Line").ReadOnly = True
            .Columns("Line").Visible = True
            .Columns.Add("Note", "Note")
            .Columns("Note").HeaderText = "Note"
            .Columns("Note").Width = 449
            .Columns("Note").ReadOnly = True
            .Columns("Note").Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Callback raised through EntryPoint._SCB for server replies. Command "06" with option "02"
    ''' answers RetrieveNotes, and option "03" answers SaveData. Only the exit, no-data and unknown
    ''' statuses detach the handlers and clear _IsProcessing, which is what ends the wait loops in
    ''' those methods.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

        ' The header gives the width of one record and the number of records in this message.
        Dim strRecSize As Integer = MH.strRec_Size
        Dim strNumRecs As Integer = MH.strNum_Recs
        Select Case MH.strCmd
            Case "06"
                Select Case MH.strOption
                    Case "02"
                        Select Case MH.strStatus
                            Case "01"       'In Process
                                modGlobal._IsProcessing = True
                                ' Leaves a single slot and resets the counter, so the first
                                ' decoded record lands in slot 0.
                                ReDim _NoteResults(0)
                                _intRecordCount = -1
                            Case "02"       'Complete
                                ' Records sit back to back in strInfo, each strRecSize wide. With
                                ' a size of 100 and 3 records, they are read from positions 1, 101
                                ' and 201. The counter is not reset here, so records from several
                                ' "02" messages keep accumulating until the next "01".
                                If strNumRecs > 0 Then
                                    Dim x As Integer = 1
                                    For y As Integer = 1 To strNumRecs
                                        _intRecordCount += 1
                                        ReDim Preserve _NoteResults(_intRecordCount)
                                        _NoteResults(_intRecordCount) = _NoteResults(_intRecordCount).FromString(Mid$(strInfo, x, strRecSize), EntryPoint._MySocketProxy.ServerDataType)
                                        x += strRecSize
                                    Next y
                                End If
                            Case "03" 'exit
                                ' Detaching before clearing the flag means no later message on the
                                ' shared callback object reaches this form after its wait loop
                                ' ends.
                                Call remDatabaseEventHandles()
                                Call DisplayStatus("")
                                modGlobal._IsProcessing = False
                            Case "04"       'NDF
                                Call DisplayStatus("No note records were found.")
                                Call remDatabaseEventHandles()
                                modGlobal._IsProcessing = False
                            Case Else       'Unknown
                                Call DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                modGlobal._IsProcessing = False
                        End Select
                    Case "03"
                        Select Case MH.strStatus
                            Case "01"       'In Process
                                modGlobal._IsProcessing = True
                            Case "02"       'Complete
                                ' The add is confirmed, but _IsProcessing stays True until the
                                ' exit status arrives, so SaveData keeps waiting until then.
                                _AddSuccessful = True
                                modGlobal._booNoteAdded = True
                            Case "03" 'exit
                                Call remDatabaseEventHandles()
                                Call DisplayStatus("")
                                modGlobal._IsProcessing = False
                            Case "04"       'NDF
                                ' On no-data, the server's own text is shown to the user.
                                MessageBox.Show(strInfo, "Edit Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Call DisplayStatus("No note records were found.")
                                Call remDatabaseEventHandles()
                                modGlobal._IsProcessing = False
                            Case Else       'Unknown
                                Call DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                modGlobal._IsProcessing = False
                        End Select
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Detaches both handlers from the shared callback object. RemoveHandler does nothing for a
    ''' handler that is not attached, so calling this more than once is harmless.
    ''' </summary>
    Private Sub remDatabaseEventHandles()

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        Catch ex As Exception
            'Do Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Detaches both handlers and clears the processing flag so the waiting loop exits. After a
    ''' timed-out save, _AddSuccessful stays False, so the form neither closes nor reloads.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        Catch ex As Exception
            'Do Nothing
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        Catch ex As Exception
            'Do Nothing
        End Try
        modGlobal._IsProcessing = False
        Call DisplayStatus("Server timed out")

    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' Wraps txtNote.Text into lines of at most 60 characters, breaking after the last space when
    ''' one exists. A CR ends a line only when at least two characters follow it, so a trailing CRLF
    ''' adds no extra line. LF characters are skipped. For example, "ab" CRLF "cd" gives the lines
    ''' "ab" and "cd".
    ''' </summary>
    Private Sub LoadCommentsIntoArray()

        Dim strHoldComment As String = txtNote.Text
        Dim iICount As Integer = 0
        Dim iLCount As Integer = 0
        Dim x As Integer

        Dim intCmtNo As Integer
        Dim strLine As String = ""
        Dim strHoldLine As String = ""
        Dim strHoldLastLine As String = ""
        Dim blComment As Boolean = False

        ' Reset on every call, since the whole text is rewrapped on each change.
        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""

        For x = 1 To Len(strHoldComment)
            strLine = Mid(strHoldComment, x, 1)
            ' A CR with nothing collected yet still stores a "" line. Blank lines therefore count
            ' against the limit, but SaveData skips them.
            If strLine = vbCr Then
                If Len(strHoldComment) - x > 1 Then
                    blComment = True
                End If
            ElseIf strLine = vbLf Then
                'Do Nothing
            Else
                strHoldLine &= strLine
                iLCount += 1
            End If
            strHoldLastLine = ""
            ' A 61st character has just been added. Without a space, the first 60 characters are
            ' kept and the 61st carries over. With the last space at position 55, the line keeps
            ' characters 1-55, including the space, and characters 56-61 (61 - 55 = 6 of them)
            ' carry over.
            If iLCount > 60 Then
                intCmtNo = InStrRev(strHoldLine, " ")
                If intCmtNo = 0 Then
                    strHoldLastLine = Mid$(strHoldLine, 61, 1)
                    strHoldLine = Mid$(strHoldLine, 1, 60)
                    blComment = True
                Else
                    strHoldLastLine = Mid$(strHoldLine, intCmtNo + 1, 61 - intCmtNo)
                    strHoldLine = Mid$(strHoldLine, 1, intCmtNo)
                    blComment = True
                End If
            End If
            ' Stores the finished line and starts a new one.
            If blComment = True Then
                ReDim Preserve _strHoldArray(iICount)
                _strHoldArray(iICount) = strHoldLine
                iICount += 1
                iLCount = 0
                blComment = False
                strHoldLine = ""
            End If
            ' The carried text starts the next line, and its length seeds the counter. A carry
            ' made only of spaces is dropped. strHoldLastLine is cleared on every pass, so each
            ' carry is applied only once.
            If Trim(strHoldLastLine) <> "" Then
                strHoldLine = strHoldLastLine
                iLCount = Len(strHoldLastLine)
            End If
        Next x

        ' Stores the final partial line unless it is blank.
        If Trim(strHoldLine) <> "" Then
            ReDim Preserve _strHoldArray(iICount)
            _strHoldArray(iICount) = strHoldLine
            iICount += 1
        End If

    End Sub

    ''' <summary>
    ''' RetrieveNotes blocks until the server answers, and only then does LoadGrid read
    ''' _NoteResults.
    ''' </summary>
    Private Sub LoadData()

        Try

            ' Clearing the box raises TextChanged outside the initial load, which sets _IsDirty.
            ' The reset at the end of this method undoes that.
            txtNote.Text = ""            ''Clear the textbox
            RetrieveNotes()
            LoadGrid()
            ' The box is empty at this point, so the label shows the full line allowance.
            If _BlankLines = 1 Then
                lblLinesRemaining.Text = _BlankLines & " line remaining."
            Else
                lblLinesRemaining.Text = _BlankLines & " lines remaining."
            End If
            _IsDirty = False

        Catch ex As Exception
            MessageBox.Show("The notes could not be loaded. " & ex.Message, "Edit Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The server returns each note as several line records. A record with blank text closes a note
    ''' and supplies that note's date, time and author, and the lines gathered before it become one
    ''' grid row joined by CRLF.
    ''' </summary>
    Private Sub LoadGrid()
        ClearGrids()

        ' VB string comparison treats Nothing and "" alike, so if the first record's text is
        ' empty, both grids stay empty.
        If _NoteResults(0).NtglText <> Nothing Then
            Dim iICount As Integer = 0
            Dim iLCount As Integer = 0
            Dim intCount As Integer = 1
            Dim strComments As String = ""
            Dim x As Integer

            x = UBound(_NoteResults) : iICount = 0
            Dim strHoldSavetime As String
            For iICount = 0 To x
                If _NoteResults(iICount).NtglText.Trim <> "" Then
                    If strComments.Trim = "" Then
                        strComments = _NoteResults(iICount).NtglText.ToString
                    Else
                        strComments &= vbCrLf & _NoteResults(iICount).NtglText.ToString
                        ' intCount is incremented only for the second and later lines, so it
                        ' equals the number of lines in the note.
                        intCount += 1
                    End If
                End If
                If _NoteResults(iICount).NtglText.Trim = "" Then
                    ' For example, 3 lines give a height of (3 - 1) * 14 + 22 = 50 pixels for the
                    ' row about to be added.
                    grdNotes.RowHeight = (intCount - 1) * 14 + 22 'adjust row height. 14 height per row is standard for Courier Font at the 8.25 font size
                    grdNotes.AddRow() 'add new row to grid
                    grdNotes.SetCellValue(0, iLCount, Format(_NoteResults(iICount).NtglAuditDate, "d"))
                    ' The time is zero-padded to 8 digits and its first four digits are shown as
                    ' hh:mm. For example, 9301500 becomes "09301500" and displays "09:30".
                    strHoldSavetime = _NoteResults(iICount).NtglAuditTime.ToString.PadLeft(8, "0")
                    grdNotes.SetCellValue(1, iLCount, Mid$(strHoldSavetime, 1, 2) & ":" & Mid$(strHoldSavetime, 3, 2))
                    grdNotes.SetCellValue(2, iLCount, _NoteResults(iICount).NtglAuditId)
                    grdNotes.SetCellValue(3, iLCount, strComments)
                    iLCount += 1 'increment grid row by one for noteresults count
                    strComments = ""
                    intCount = 1
                End If
                ' If text is still pending after the last record, meaning no blank record closed
                ' it, that note is written using the last record's audit fields.
                If strComments.Trim <> "" Then
                    If iICount = UBound(_NoteResults) Then
                        grdNotes.RowHeight = (intCount - 1) * 14 + 22 'adjust row height. 14 height per row is standard for Courier Font at the 8.25 font size
                        grdNotes.AddRow() 'add new row to grid
                        grdNotes.SetCellValue(0, iLCount, Format(_NoteResults(iICount).NtglAuditDate, "d"))
                        Dim strSaveTime As String = _NoteResults(iICount).NtglAuditTime.ToString.PadLeft(8, "0")
                        grdNotes.SetCellValue(1, iLCount, Mid$(strSaveTime, 1, 2) & ":" & Mid$(strSaveTime, 3, 2))
                        grdNotes.SetCellValue(2, iLCount, _NoteResults(iICount).NtglAuditId)
                        grdNotes.SetCellValue(3, iLCount, strComments)
                        iLCount += 1 'increment grid row by one for noteresults count
                        strComments = ""
                        intCount = 1
                    End If
                End If
            Next iICount

            ' Build grid to print
            If _NoteResults.Length > 0 Then
                ' One row for each record, as the loop below writes rows 0 to UBound.
                grdPrintGrid.AddRow(_NoteResults.Length)
            End If
            ' Every record goes to the print grid, blank closing records included, with its
            ' sequence number in the Line column.
            For iICount = 0 To UBound(_NoteResults)
                grdPrintGrid.SetCellValue(0, iICount, Type)
                grdPrintGrid.SetCellValue(1, iICount, Reference)
                grdPrintGrid.SetCellValue(2, iICount, Format(_NoteResults(iICount).NtglAuditDate, "d"))
                Dim strSaveTime As String = _NoteResults(iICount).NtglAuditTime.ToString.PadLeft(8, "0")
                grdPrintGrid.SetCellValue(3, iICount, Mid$(strSaveTime, 1, 2) & ":" & Mid$(strSaveTime, 3, 2))
                grdPrintGrid.SetCellValue(4, iICount, _NoteResults(iICount).NtglAuditId)
                grdPrintGrid.SetCellValue(5, iICount, _NoteResults(iICount).NtglSeqNo)
                grdPrintGrid.SetCellValue(6, iICount, _NoteResults(iICount).NtglText)
            Next iICount

        End If

    End Sub

    Private Sub EnableDisableFields()

        ' View-only mode and security flag "R" both disable every save command and the text box.
        ' Only viewing and printing remain.
        If Mode = DATA_FORM_MODE.FORM_VIEW_ONLY Or modGlobal.__GlobalSecurityFlag = "R" Then

            mnuSave.Enabled = False
            tsbSave.Enabled = False
            mnuSaveAndReturn.Enabled = False
            tsbSaveAndReturn.Enabled = False
            txtNote.Enabled = False

        Else

            mnuSave.Enabled = True
            tsbSave.Enabled = True
            mnuSaveAndReturn.Enabled = True
            tsbSaveAndReturn.Enabled = True
            txtNote.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Draws four labels left to right in the message panel, each vertically centred. Each label
    ''' starts 4 pixels after the measured width of the one before it: starting at x = 5, a first
    ''' label 60 wide puts the second at 69.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim clrBackColor As Drawing.Color = Drawing.Color.LightBlue
        Dim brushBackColor As New System.Drawing.SolidBrush(clrBackColor)
        Dim clrForeColor As Drawing.Color = Drawing.Color.Black
        Dim brushForeColor As New System.Drawing.SolidBrush(clrForeColor)

        Dim recBounds As System.Drawing.Rectangle
        Dim NextString As String = ""
        Dim strToDrawFinal As String = ""
        Dim tempString As String = ""
        Dim strMulti As String = ""
        NextString = "Type: " & Type
        tempString = "Dist: " & NoteDistrict
        strMulti = "Year: " & NoteYear
        strToDrawFinal = "Ref: " & Reference

        With _tslEmployee
            'First draw the background.
            e.Graphics.FillRectangle(brushBackColor, .ContentRectangle)

            recBounds = .ContentRectangle

            Dim sizString As SizeF = e.Graphics.MeasureString(NextString, _tslEmployee.Font)
            Dim sizString1 As SizeF = e.Graphics.MeasureString(tempString, _tslEmployee.Font)
            Dim sizString2 As SizeF = e.Graphics.MeasureString(strMulti, _tslEmployee.Font)
            Dim sizString3 As SizeF = e.Graphics.MeasureString(strToDrawFinal, _tslEmployee.Font)
            Dim intx As Single = 5
            e.Graphics.DrawString(NextString, _tslEmployee.Font, brushForeColor, intx, (recBounds.Height - sizString.Height) / 2)
            intx = intx + sizString.Width + 4
            e.Graphics.DrawString(tempString, _tslEmployee.Font, brushForeColor, intx, (recBounds.Height - sizString1.Height) / 2)
            intx = intx + sizString1.Width + 4
            e.Graphics.DrawString(strMulti, _tslEmployee.Font, brushForeColor, intx, (recBounds.Height - sizString2.Height) / 2)
            intx = intx + sizString2.Width + 4
            e.Graphics.DrawString(strToDrawFinal, _tslEmployee.Font, brushForeColor, intx, (recBounds.Height - sizString3.Height) / 2)

        End With

        brushBackColor.Dispose()
        brushForeColor.Dispose()

        ' The caption is reset on every repaint of the panel, using the current Type.
        Dim strCaption As String = "View Notes for " & Type & " Transactions"
        Me.Text = strCaption

    End Sub

    ''' <summary>
    ''' Mode is passed to the manager, so it must already be set, as the constructor does.
    ''' </summary>
    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)

        'Sets up the status strip for each form to have the correct attributes and match the rest of the system
        Call _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORStatusStripMode.Default_TELTANOR, Mode)
        _tslEmployee = _SSManager.MessagePanel
        AddHandler _tslEmployee.Paint, AddressOf Me.PaintMessagePanel
    End Sub

    ''' <summary>
    ''' Called from the Mode setter. It has no body, so what the mode does to the controls comes
    ''' from EnableDisableFields.
    ''' </summary>
    Private Sub SetFormMode(ByVal formMode As DATA_FORM_MODE)
    End Sub

    Private Sub SetupMenuIcons()
        'set form icon
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap
        mnuSaveAndReturn.ToolTipText = "Save and Return"
        mnuSaveAndReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

    End Sub

    Private Sub SetupToolbar()
        'added icons and tooltips to toolbar
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap
        tsbSaveAndReturn.ToolTipText = "Save and Return [F2]"
        tsbSaveAndReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

    End Sub

    Private Sub PrintForm()
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    ''' <summary>
    ''' The grid key must match the one used by LoadGridSettings in FormatNoteGrids.
    ''' </summary>
    Private Sub SaveSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(Me.grdNotes, True, True, True, "frmNotesGrid")

    End Sub

    Private Sub LoadSettings()
        Call TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 667, 678, "")
    End Sub

    ''' <summary>
    ''' Builds a 48-character key: district at 1-2, year at 3-4, reference at 5-24, type at 25-28,
    ''' spaces after that. It waits for any other request to finish, claims the shared processing
    ''' flag, attaches the callbacks, sends command "06" option "02", and pumps DoEvents until a
    ''' callback clears the flag.
    ''' </summary>
    Private Function RetrieveNotes() As String

        Dim strRtn As String = Nothing
        Dim Instring As String = ""
        Try
            ' The Mid statement never lengthens a string, so the buffer is padded first. Its
            ' length argument cuts a reference longer than 20 characters down to 20.
            Instring = Instring.PadRight(48, " ")
            Mid(Instring, 1, 2) = NoteDistrict
            Mid(Instring, 3, 4) = NoteYear
            Mid(Instring, 5, 20) = Reference.PadRight(20, " ")
            Mid(Instring, 25, 4) = Type.PadRight(4, " ")
        Catch ex As Exception
        End Try

        ' The flag is global, so a request already in flight must finish first. DoEvents keeps the
        ' window responsive while it waits.
        While modGlobal._IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While
        modGlobal._IsProcessing = True

        'setup database callback

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        ' The handlers are attached before the send so that an early reply is not missed.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout

        'Send query to server
        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        Dim cmdInfo As ServerCommandInfo
        With _SearchSocket
            .TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            cmdInfo = New ServerCommandInfo(.TaskInfo, "06", "02", "00", "N", Instring)
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")
        ' ProcessDatabaseReturn and HandleTimeout clear the flag, and either one ends this loop.
        While modGlobal._IsProcessing
            System.Windows.Forms.Application.DoEvents()

        End While
        Return strRtn
    End Function

    ''' <summary>
    ''' A blank text box shows a message and sends nothing, leaving _AddSuccessful False. Otherwise
    ''' it builds an 8000-character request: the same header as RetrieveNotes, the record count at
    ''' 29-32, and one packed record per non-blank line starting at 53. It then waits for the reply
    ''' just as RetrieveNotes does.
    ''' </summary>
    Protected Friend Sub SaveData()
        _AddSuccessful = False
        If Trim(txtNote.Text) = "" Then
            System.Windows.Forms.MessageBox.Show("Comments can only be updated if they have an entry.", "Edit Notes", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

            Dim Instring As String = ""
            ' Mid never lengthens the string, so this 8000-character buffer is the upper bound on
            ' the request.
            Instring = Instring.PadRight(8000, " ")

            Mid(Instring, 1, 2) = NoteDistrict
            Mid(Instring, 3, 4) = NoteYear
            Mid(Instring, 5, 20) = Reference.PadRight(20, " ")
            Mid(Instring, 25, 4) = Type.PadRight(4, " ")
            Dim x, cnt As Integer
            Dim posn As Integer = 53
            cnt = 0 'Initialize line count. cnt is total number of lines to record
            Dim size As Integer = D_NOTEPAD.GetSize(EntryPoint._MySocketProxy.ServerDataType)
            Dim cmdInfo As ServerCommandInfo

            For x = 0 To UBound(_strHoldArray)
                ' Blank lines are skipped, so cnt counts only stored records and the records sit
                ' back to back with no gaps.
                If _strHoldArray(x).Trim <> "" Then
                    cnt += 1
                    Dim record As New D_NOTEPAD("Initialize")
                    record.NtglDist = NoteDistrict
                    record.NtglYear = NoteYear
                    record.NtglType = Type
                    record.NtglRefNo = Reference
                    record.NtglText = _strHoldArray(x)
                    record.NtglAuditId = "00000000"
                    record.NtglSeqNo = "00000000"
                    ' Each record takes D_NOTEPAD.GetSize characters for the current server data
                    ' type, so posn advances by that width each time.
                    Mid(Instring, posn, size) = record.AsString(EntryPoint._MySocketProxy.ServerDataType)
                    posn += size
                End If
            Next

            ' The count is known only after the loop. For example, 12 lines are written as "0012".
            Mid(Instring, 29, 4) = cnt.ToString.PadLeft(4, "0")
            While modGlobal._IsProcessing
                System.Windows.Forms.Application.DoEvents()
            End While
            modGlobal._IsProcessing = True
            'setup database callback
            EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            EntryPoint._SCB.ResetRecords()
            EntryPoint._SCB.SuppressStatus = False
            DisplayStatus("Registering Callback Delegate..")
            AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
            AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout


            'Send query to server
            DisplayStatus("Sending query to server..")
            _SearchSocket = EntryPoint._MySocketProxy

            Try
                _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            Catch ex As Exception
            End Try
            cmdInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "06", "03", "00", "N", Instring)
            With _SearchSocket
                .CommandInfo = cmdInfo
                .SendCommand(.TaskInfo, .CommandInfo)
            End With


            DisplayStatus("Query sent waiting for server..")
            ' The callback sets _AddSuccessful during this wait, so it is final once the loop
            ' exits.
            While modGlobal._IsProcessing
                System.Windows.Forms.Application.DoEvents()
            End While

            ' The dirty flag is cleared only on a confirmed add, so a failed save still triggers
            ' the prompt when the form closes.
            If _AddSuccessful Then
                _IsDirty = False
            End If
        End If

    End Sub

#End Region

End Class
