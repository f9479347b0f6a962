Imports System.ComponentModel
Imports System.IO
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

''' <summary>
''' Forms to Vendor: lists the PDF forms kept for a purchase order (P records) or for its change
''' orders (C records) through GetPDFRecord (08/01), and opens the chosen one through RetrievePDF
''' (08/02). The calling mode picks the record type.
''' </summary>
Public Class frmPDFSearch

    ''' <summary>
    ''' Fixed by the constructor for the form's life. It picks the record type sent to the server,
    ''' through RecType, and the caption set in Load.
    ''' </summary>
    Public Enum PDFCallingMode
        PO
        POCO
    End Enum

    ''' <summary>
    ''' Grid columns by index; FormatMainGrid adds them in this order.
    ''' </summary>
    Private Const CDocID As Integer = 0
    Private Const CDocDate As Integer = 1
    Private Const CDocDesc As Integer = 2
    Private Const CFileType As Integer = 3
    Private Const CUploadDate As Integer = 4
    Private Const CTimesViewed As Integer = 5
    Private Const CUserID As Integer = 6
    Private Const CLastView As Integer = 7
    Private Const CPageCount As Integer = 8
    ''' <summary>
    ''' Hidden column holding each row's index into _PDFData.Records. OpenSelectedPDF reads it, so a
    ''' row still finds its own record after the user sorts the grid.
    ''' </summary>
    Private Const CRecordIndex As Integer = 9

    Private _CallingMode As PDFCallingMode
    Private _Mode As DATA_FORM_MODE
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Backing table for cboFY, filled once by LoadDropDowns with 100 two-digit year keys.
    ''' </summary>
    Private _dtFY As New DataTable
    ''' <summary>
    ''' Result of the last successful search, or Nothing after a clear or a failed search.
    ''' OpenSelectedPDF and EnableDisableFields both test it before touching Records.
    ''' </summary>
    Private _PDFData As GlobalServerCalls.PDFData
    ''' <summary>
    ''' Four-digit year of the last search. The retrieve sends this value, so a form is fetched for
    ''' the year its list was built from even if cboFY has changed since.
    ''' </summary>
    Private _PDFYear As String = ""
    ''' <summary>
    ''' Set while a retrieve runs, so a double-click and the View button cannot start a second
    ''' download at the same time. OpenSelectedPDF's Finally clears it.
    ''' </summary>
    Private _gettingPDF As Boolean = False

    Public Property Mode As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(value As DATA_FORM_MODE)
            ' Every change of mode re-applies the enabled states at once.
            _Mode = value
            EnableDisableFields()
        End Set
    End Property

    Public Sub New(ByVal CallingMode As PDFCallingMode)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CallingMode = CallingMode
        ' This assignment goes through the property, so EnableDisableFields runs here too. With
        ' _PDFData still Nothing, View and Grid Output start disabled.
        Mode = DATA_FORM_MODE.READ_ONLY_MODE
    End Sub

    ''' <summary>
    ''' "P" asks for the purchase order's forms, "C" for its change orders' forms. The same letter
    ''' is the document type when a form is retrieved.
    ''' </summary>
    Private ReadOnly Property RecType() As String
        Get
            If _CallingMode = PDFCallingMode.POCO Then
                Return "C"
            End If
            Return "P"
        End Get
    End Property

    Private Sub Form1_Load(ByVal sender As Object, e As EventArgs) Handles MyBase.Load
        ' Closes any progress window left open before this form shows.
        Call CloseProgress()

        If _CallingMode = PDFCallingMode.POCO Then
            SetupFormCaption(Me, "Forms to Vendor - PO Change Orders", UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        Else
            SetupFormCaption(Me, "Forms to Vendor - Purchase Orders", UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        End If

        'Set z index for custom menus and toolstrips
        Controls.SetChildIndex(mnuMain, 4)
        Controls.SetChildIndex(tsMain, 3)

        SetupMenuIcons()
        setUpStatusStrips()
        ' Fills cboFY and selects the user's year before any search can read SelectedValue.
        LoadDropDowns()

        'Read saved size and position values
        LoadFormSettings(Me, 800, 500, "")

        ' Grid output goes to the same temp folder that caches the PDFs.
        grdMain.FileSaveLocation = TELTANORPathDataIXSARIXUser & "\temp\"
        ' The columns must exist before LoadGridSettings applies saved widths and order to them.
        ' The settings use the same "frmPDFSearchGrid" key that the closing handler saves under.
        FormatMainGrid()
        LoadGridSettings(grdMain, True, True, False, "frmPDFSearchGrid")

        EnableDisableFields()
    End Sub

    Private Sub frmPDFSearch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        SaveFormSettings(Me, "")
        ' Saves under the key LoadGridSettings reads in Load, so the column layout the user chose
        ' comes back next time.
        SaveGridSettings(grdMain, True, True, True, "frmPDFSearchGrid")
    End Sub

    Private Sub frmPDFSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Any keystroke clears the last status message.
        DisplayStatus("")
    End Sub

    Private Sub mnuSearch_Click(sender As Object, e As EventArgs) Handles mnuSearch.Click, tsbSearch.Click
        ' The wait cursor also keeps a second search from starting while one runs.
        If Cursor = Cursors.WaitCursor Then Exit Sub
        ' A failure of the search is swallowed here. Finally still restores the cursor, which is
        ' what lets the guard above admit the next search.
        Try
            Cursor = Cursors.WaitCursor
            SearchPDFs()
        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuView_Click(sender As Object, e As EventArgs) Handles mnuView.Click, tsbView.Click
        OpenSelectedPDF()
    End Sub

    Private Sub grdMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellDoubleClick
        ' Row -1 is the header row.
        If e.RowIndex <> -1 Then
            OpenSelectedPDF()
        End If
    End Sub

    Private Sub mnuGridOutput_Click(sender As Object, e As EventArgs) Handles mnuGridOutput.Click, tsbGridOutput.Click
        ' Output goes to FileSaveLocation, the cache folder set in Load.
        grdMain.OutputGrid()
    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click, tsbClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pads to six digits, so "42" becomes "000042". A blank box stays blank.
    ''' </summary>
    Private Sub txtPONumber_Validating(sender As Object, e As CancelEventArgs) Handles txtPONumber.Validating
        If txtPONumber.Text.Trim <> "" Then
            txtPONumber.Text = txtPONumber.Text.Trim.PadLeft(6, "0"c)
        End If
    End Sub

    Private Sub txtPONumber_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPONumber.KeyDown
        ' Enter in the PO box runs the search.
        If e.KeyCode = Keys.Enter Then
            ' Stops the Enter key from being processed further once it has started the search.
            e.SuppressKeyPress = True
            ' The box may not have been validated yet, which is why SearchPDFs pads the number
            ' itself.
            mnuSearch_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Lists the forms of the entered PO in the user's district and the chosen fiscal year.
    ''' GetPDFRecord returns True when the server reported an error; then, as with no records,
    ''' the grid stays empty.
    ''' </summary>
    Private Sub SearchPDFs()
        ' The grid and the previous result are cleared first, so a failed or empty search leaves
        ' nothing of an earlier PO to view.
        grdMain.ClearGrid()
        _PDFData = Nothing
        EnableDisableFields()

        If txtPONumber.Text.Trim = "" Then
            MsgBox("A PO number must be entered.", MsgBoxStyle.OkOnly, "Forms to Vendor")
            Try
                txtPONumber.Focus()
            Catch ex As Exception
            End Try
            Exit Sub
        End If
        ' Same padding as the Validating handler: " 42 " is sent as "000042".
        txtPONumber.Text = txtPONumber.Text.Trim.PadLeft(6, "0"c)

        DisplayStatus("Searching...")
        ' The key of the chosen year is widened to four digits and kept for the retrieve.
        _PDFYear = GetFourDigitYear(cboFY.SelectedValue.ToString)
        Dim holdData As New GlobalServerCalls.PDFData
        holdData.District = UserDiNo
        holdData.POYear = _PDFYear
        holdData.PONumber = txtPONumber.Text
        holdData.RecType = RecType
        ' Fills holdData.Records when forms are found. The return value is True on a server error.
        Dim hadError As Boolean = GlobalServerCalls.GetPDFRecord(holdData)

        If hadError OrElse IsNothing(holdData.Records) Then
            DisplayStatus("")
            MsgBox("No forms were found for the entered PO number.", MsgBoxStyle.OkOnly, "Forms to Vendor")
            EnableDisableFields()
            Exit Sub
        End If

        ' A result is kept only after success, so _PDFData never holds a failed request.
        _PDFData = holdData
        ' Rows are added in record order, so right after the search, row idx shows record idx.
        For idx As Integer = 0 To UBound(_PDFData.Records)
            With _PDFData.Records(idx)
                grdMain.AddRow()
                grdMain.SetCellValue(CDocID, idx, .DocID.Trim)
                grdMain.SetCellValue(CDocDate, idx, .DocDate.Trim)
                grdMain.SetCellValue(CDocDesc, idx, .DocDesc.Trim)
                grdMain.SetCellValue(CFileType, idx, .FileType.Trim)
                grdMain.SetCellValue(CUploadDate, idx, .UploadDate.Trim)
                grdMain.SetCellValue(CTimesViewed, idx, .TimesViewed.Trim)
                grdMain.SetCellValue(CUserID, idx, .UserID.Trim)
                ' Date and time are joined with a space. Trim drops the space when both parts are
                ' blank.
                grdMain.SetCellValue(CLastView, idx, (.LastViewDate & " " & .LastViewTime).Trim)
                grdMain.SetCellValue(CPageCount, idx, .PageCount.Trim)
                ' Rows may be sorted, so each row keeps the index of its record.
                grdMain.SetCellValue(CRecordIndex, idx, idx)
            End With
        Next
        ' UBound is the last index, so three records (UBound 2) show "3 form(s) found."
        DisplayStatus(CStr(UBound(_PDFData.Records) + 1) & " form(s) found.")
        ' Selects the first row so View works without a click.
        grdMain.GoToRow(0)
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Opens the selected row's form. A copy already in the cache folder is opened as it is
    ''' unless the user chooses to download it again.
    ''' </summary>
    Private Sub OpenSelectedPDF()
        If _gettingPDF Then Exit Sub
        ' There is nothing to open before a successful search.
        If IsNothing(_PDFData) OrElse IsNothing(_PDFData.Records) Then Exit Sub
        Try
            _gettingPDF = True
            ' The hidden index, not the row number, picks the record, so a sorted grid still opens
            ' the right form.
            Dim iKey As Integer = CInt(grdMain.GetCellValue(CRecordIndex, grdMain.GetCurrentRow))
            Dim strFile As String = _PDFData.Records(iKey).DocID
            Dim strExt As String = _PDFData.Records(iKey).FileType
            Dim strCacheFolder As String = TELTANORPathDataIXSARIXUser & "\temp\"
            ' The cached copy is named DocID.FileType. For example, record "1234" of type "PDF"
            ' becomes "<temp>\1234.PDF".
            Dim strCacheFile As String = strCacheFolder & strFile & "." & strExt

            If File.Exists(strCacheFile) Then
                ' No opens the copy already on disk without a server call. Exit Sub still runs
                ' Finally, which clears _gettingPDF.
                If MsgBox("Overwrite aleady existing file? (" & strCacheFile & ")", vbYesNo, "Download File") = vbNo Then
                    ShowPDF(strFile & "." & strExt, strCacheFolder)
                    Exit Sub
                End If
                ' The writer below opens in append mode, so the old copy is removed first to keep
                ' two downloads from being joined in one file.
                File.Delete(strCacheFile)
            End If

            Dim GetPDFData As New GlobalServerCalls.RetrievePDFData
            GetPDFData.District = UserDiNo
            GetPDFData.DocID = _PDFData.Records(iKey).DocID
            ' This is the year of the search, not cboFY's current value.
            GetPDFData.Year = _PDFYear
            GetPDFData.DocKey = _PDFData.Records(iKey).Key
            GetPDFData.DocType = RecType
            ' Unlike GetPDFRecord, RetrievePDF returns True on success.
            If Not GlobalServerCalls.RetrievePDF(GetPDFData, Me) Then
                MsgBox("The form could not be retrieved.", MsgBoxStyle.OkOnly, "Forms to Vendor")
                Exit Sub
            End If

            'Write to Cache folder, in the system ANSI code page as the file arrived.
            Dim MyFile As New StreamWriter(strCacheFolder & GetPDFData.FileName, True, System.Text.Encoding.Default)
            MyFile.Write(GetPDFData.FileAsString)
            MyFile.Close()

            ' The file is opened under the name the server returned, which is the file just
            ' written.
            ShowPDF(GetPDFData.FileName, strCacheFolder)
        Catch ex As Exception
        Finally
            _gettingPDF = False
        End Try
    End Sub

    ''' <summary>
    ''' Opens a cached file in a maximized QSSPDFReader window. The global UseQSSPDFReader setting
    ''' is passed through to ShowPDFFile.
    ''' </summary>
    Private Sub ShowPDF(ByVal fileName As String, ByVal folder As String)
        Dim qpr As New TELTANORSystem.QSSPDFReader
        With qpr
            .FormTop = 1
            .FormLeft = 1
            .FormWidth = 500
            .FormHeight = 600
            .MaximizeWindow = True
        End With
        qpr.ShowPDFFile(fileName, folder, UseQSSPDFReader)
    End Sub

    Private Sub EnableDisableFields()
        Dim booHaveRecords As Boolean = False
        Try
            ' Any failure leaves booHaveRecords False, so the actions stay off.
            booHaveRecords = (Not IsNothing(_PDFData)) AndAlso (Not IsNothing(_PDFData.Records)) AndAlso grdMain.RowCount > 0
        Catch ex As Exception
        End Try
        ' View and Grid Output are on only when a search left rows. The menu item and the toolbar
        ' button of each always move together.
        mnuView.Enabled = booHaveRecords
        tsbView.Enabled = booHaveRecords
        mnuGridOutput.Enabled = booHaveRecords
        tsbGridOutput.Enabled = booHaveRecords
    End Sub

    ''' <summary>
    ''' Other methods read cells by column index (see the constants). Keep this adding order.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            ' Cells cannot be changed, only sorted or reordered.
            .Editable = False
            .ReadOnly = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            ' Users may drag columns. Cells are still read by column index, and a drag changes
            ' only the display order.
            .AllowUserToOrderColumns = True

            AddGridColumn("DocID", "Doc ID", 80, DataGridViewContentAlignment.MiddleRight, True)
            AddGridColumn("DocDate", "Doc Date", 90, DataGridViewContentAlignment.MiddleLeft, True)
            AddGridColumn("Description", "Description", 300, DataGridViewContentAlignment.MiddleLeft, True)
            AddGridColumn("FileType", "Type", 45, DataGridViewContentAlignment.MiddleLeft, True)
            AddGridColumn("UploadDate", "Uploaded", 90, DataGridViewContentAlignment.MiddleLeft, True)
            AddGridColumn("TimesViewed", "Viewed", 60, DataGridViewContentAlignment.MiddleRight, True)
            AddGridColumn("UserID", "User", 150, DataGridViewContentAlignment.MiddleLeft, True)
            AddGridColumn("LastView", "Last Viewed", 130, DataGridViewContentAlignment.MiddleLeft, True)
            AddGridColumn("Pages", "Pages", 50, DataGridViewContentAlignment.MiddleRight, True)
            ' Hidden, so the user never sees the record index it stores.
            AddGridColumn("RecordIndex", "RecordIndex", 50, DataGridViewContentAlignment.MiddleRight, False)
        End With
    End Sub

    Private Sub AddGridColumn(ByVal name As String, ByVal header As String, ByVal width As Integer, ByVal alignment As DataGridViewContentAlignment, ByVal visible As Boolean)
        With grdMain
            ' Each column is added with a name and a header and then looked up by name, so the
            ' names must stay distinct.
            .Columns.Add(name, header)
            .Columns(name).Width = width
            .Columns(name).ReadOnly = True
            .Columns(name).Visible = visible
            .Columns(name).DefaultCellStyle.Alignment = alignment
            ' Headers are always left-aligned, whatever the cell alignment.
            .Columns(name).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
    End Sub

    Private Sub LoadDropDowns()
        With _dtFY
            ' LoadDropDowns runs once from Load. A second run would find the columns already in
            ' the table.
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim dr As DataRow
            ' Starts one below 95 because the loop increments before adding a row.
            Dim index As Integer = 94
            Dim itemCount As Integer = 0
            ' 100 two-digit years from 95, wrapping at 100: 95..99 then 00..94.
            Do
                index += 1
                If index = 100 Then index = 0
                dr = .NewRow()
                ' Key and description are the same two-digit text, so 5 becomes "05".
                dr("Key") = index.ToString.PadLeft(2, "0"c)
                dr("Description") = index.ToString.PadLeft(2, "0"c)
                .Rows.Add(dr)
                itemCount += 1
            Loop While itemCount <= 99
        End With

        With cboFY
            .Clear()
            .DataSource = _dtFY
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' A UserYear of "5" selects "05". A failure to select is ignored.
                .SelectedValue = UserYear.PadLeft(2, "0"c)
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub setUpStatusStrips()
        ' The status strip is built for this form's current Mode.
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORStatusStripMode.ssSubformStatus, Mode)
        ssStatus.BringToFront()
    End Sub

    Private Sub DisplayStatus(msg As String)
        tslStatus.Text = msg
    End Sub

    Private Sub SetupMenuIcons()
        Icon = GetTELTANORIcon("icoGLAPPLICATION24")
        mnuSearch.Image = GetTELTANORIcon("icoSEARCH224").ToBitmap
        mnuView.Image = GetTELTANORIcon("icoPDF24").ToBitmap
        mnuGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
        mnuPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
        ' The tooltips name the keyboard keys. Each menu item and its toolbar button share an
        ' icon.
        tsbSearch.ToolTipText = "Search [F2]"
        tsbSearch.Image = GetTELTANORIcon("icoSEARCH224").ToBitmap
        tsbView.ToolTipText = "View Form [F3]"
        tsbView.Image = GetTELTANORIcon("icoPDF24").ToBitmap
        tsbGridOutput.ToolTipText = "Grid Output - Shift + F11 "
        tsbGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
    End Sub
End Class
