Imports System.IO
Imports System.Runtime.InteropServices
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
Imports TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter
Imports System.Text
Public Class frmViewFiles

    ''' <summary>
    ''' Created in the Load handler; until then it is Nothing, which is why the Mode setter wraps
    ''' its use in a Try.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Read only by the Mode setter: while it is False, every change of Mode also refreshes which
    ''' file actions are visible and enabled.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    Private _Mode As DATA_FORM_MODE
    ''' <summary>
    ''' Gets or sets the data form mode.
    ''' </summary>
    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As DATA_FORM_MODE)
            _Mode = Value
            'There are files in a Grid form. Treat it like a VIEW.
            Try
                ' Rebuilds the status strips for the new mode with the same flags the Load handler
                ' uses, so the strip always reflects the current Mode.
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, _
                                  TELTANOREnumerations.TELTANORStatusStripMode.AllUpdateModes, Mode)
            Catch ex As Exception
            End Try
            'This will handle the update for Query Forms
            If Not _InitialLoad Then
                ' Re-applies the superuser visibility and the row-count enabling of the file
                ' actions after the mode changes.
                EnableDisableFields()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Viewer shared by both PDF paths of DisplaySelectedFile; its window position and size are set
    ''' again before each ShowPDFFile call.
    ''' </summary>
    Friend WithEvents pdfReader As New TELTANORSystem.QSSPDFReader

    Public Sub New()
        InitializeComponent()
        ' The form icon comes from the global icon store by key, after InitializeComponent has
        ' built the form.
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub

#Region "Form Event Code"

    ''' <summary>
    ''' Saves the form layout and the grid layout under "frmViewFilesGrid", the same key
    ''' FormatMainGrid passes to LoadGridSettings, so column widths and order survive between
    ''' sessions.
    ''' </summary>
    Private Sub frmViewFiles_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    ''' <summary>
    ''' The order matters: district records are fetched before LoadDropdowns fills cboDistrict, grid
    ''' columns exist before their saved layout is restored, and EnableDisableFields runs last so
    ''' that, with the grid still empty, display, delete and undelete start disabled.
    ''' </summary>
    Private Sub frmViewFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fills the district records that LoadDropdowns later asks for the district drop-down
        ' list.
        EntryPoint._DistrictRecord.RetrieveRecordsFromServer()

        SetupIcons()

        ' Columns must be defined before any binding, because AutoGenerateColumns is turned off
        ' and only these columns are shown.
        FormatMainGrid()

        '  Set form caption
        setupFormCaption()

        ' The manager needs the form itself; from here on the Mode setter can update the strips
        ' without failing.
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.AllUpdateModes, Mode)

        LoadSettings()
        LoadDropdowns()
        ' Cleared pickers give an open upload-date range; AttachmentLookupData.ToString writes a
        ' date only when it is not the zero date.
        dtpStart.ClearDate()
        dtpEnd.ClearDate()
        EnableDisableFields()

        ' Grid output goes to the same temp folder DisplaySelectedFile downloads attachments into.
        grdMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
    End Sub

    ''' <summary>
    ''' Opens the upload dialog modally; the grid is not reloaded afterwards, so a new search is
    ''' needed to see the upload, and any exception from the dialog is discarded.
    ''' </summary>
    Private Sub tsmImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click, tsbImport.Click
        Dim importForm As New frmUploadFile

        Try
            importForm.ShowDialog(Me)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same upload dialog, built with True, reached from the URL menu item and toolbar button.
    ''' </summary>
    Private Sub mnuURL_Click(sender As Object, e As EventArgs) Handles mnuURL.Click, tsbURL.Click
        Dim importForm As New frmUploadFile(True)

        Try
            importForm.ShowDialog(Me)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The form is disabled while DeleteFile pumps messages with DoEvents, so a second click cannot
    ''' start another request during the wait.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click, tsbDelete.Click
        Me.Enabled = False
        DeleteSelectedFile()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Superusers only: refuses rows whose doc id is "*PO" or "*REQ", and sends an undelete request
    ''' only for a row whose Deleted cell (column 11) is "Y". The grid row itself is not refreshed
    ''' after a successful undelete.
    ''' </summary>
    Private Sub mnuUnDelete_Click(sender As Object, e As EventArgs) Handles mnuUnDelete.Click, tsbUnDelete.Click

        Dim myFile As DeleteFileData
        Dim holdIsDeleted As Boolean

        Try

            ' Disabled inside the Try so the Finally re-enables the form on every exit, including
            ' each Exit Sub below.
            Me.Enabled = False

            ' Non-superusers leave silently; EnableDisableFields already hides the undelete menu
            ' item and button from them.
            If Not UserSecurityManager.USERSEC_ATCHSU.SuperUser Then Exit Sub

            Try

                ' Column 0 is the doc id; if the cell cannot be read the check is skipped and
                ' processing goes on.
                Dim holdData As String = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString

                If holdData = "*PO" Or _
                   holdData = "*REQ" Then
                    MsgBox("Traditional files cannot be Undeleted.", MsgBoxStyle.OkOnly, "Attachments")
                    Exit Sub
                End If
            Catch ex As Exception
            End Try

            ' A missing or unreadable Deleted cell leaves the value blank, which counts as not
            ' deleted, so nothing is sent.
            holdIsDeleted = False
            Try
                Dim holdDeletedData As String = ""
                Try
                    holdDeletedData = grdMain.GetCellValue(11, grdMain.GetCurrentRow).ToString
                Catch ex As Exception
                End Try
                If holdDeletedData = "Y" Then
                    holdIsDeleted = True
                End If
            Catch ex As Exception
            End Try

            If holdIsDeleted Then
                ' Only the doc id and the undelete flag go into the request;
                ' DeleteFileData.ToString puts "Y" in position 11.
                myFile = New DeleteFileData
                With myFile
                    .DocID = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString
                    .UnDelete = True
                End With

                If Not DeleteFile(myFile) Then
                    ' holdDBError holds the text the server sent with its error status, or the
                    ' timeout message from HandleTimeout.
                    MsgBox(holdDBError, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "View Attachments")
                    Exit Sub
                End If
            End If

        Catch ex As Exception
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsbPrintGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintGrid.Click, tsbPrintGrid.Click
        ' Hands the grid's rows to the grid control's own output routine.
        grdMain.OutputGrid()
    End Sub

    Private Sub tsbPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click, mnuPrint.Click
        ' Prints an image of the whole form through the shared printer routine.
        PrintForm(Me, True, True)
    End Sub

    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
        Exit Sub
    End Sub

    Private Sub tsbSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSearch.Click, mnuSearch.Click
        ' Disabled so no other action can start while CheckForAttachments waits for the server
        ' with DoEvents.
        Me.Enabled = False
        LoadSearch()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Rebuilds the document types for the chosen application. While cboAppID is being bound this
    ''' can fire before ValueMember is set, when SelectedValue is not yet a plain value, which is
    ''' why LoadDropdowns also calls BuildDataSetForDocType("APY") directly.
    ''' </summary>
    Private Sub cboAppID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppID.SelectedIndexChanged
        Try
            BuildDataSetForDocType(cboAppID.SelectedValue.ToString)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuDisplayFile_Click(sender As Object, e As EventArgs) Handles mnuDisplayFile.Click, tsbDisplayFile.Click
        Me.Enabled = False
        DisplaySelectedFile()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' A double-click on the column header row gives RowIndex -1 and opens nothing.
    ''' </summary>
    Private Sub grdMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellDoubleClick
        Me.Enabled = False
        If e.RowIndex <> -1 Then
            DisplaySelectedFile()
        End If
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' For a superuser whose current row is already marked deleted ("Y" in column 11), asks to
    ''' delete it permanently; answering No cancels. On success a non-superuser's row is removed,
    ''' while a superuser's row is removed only after a permanent delete, because an ordinary delete
    ''' leaves the row listed with its old Deleted value.
    ''' </summary>
    Private Sub DeleteSelectedFile()
        Dim myFile As DeleteFileData
        Dim holdPermanentlyDelete As Boolean

        holdPermanentlyDelete = False

        Try

            ' Only superusers see deleted rows at all: AddAttachmentToDataset drops rows flagged
            ' "Y" for everyone else.
            If UserSecurityManager.USERSEC_ATCHSU.SuperUser Then
                Dim holdDeletedData As String
                holdDeletedData = ""
                Try
                    holdDeletedData = grdMain.GetCellValue(11, grdMain.GetCurrentRow).ToString
                Catch ex As Exception
                End Try
                If holdDeletedData = "Y" Then
                    If MsgBox("Are you sure you want to permanently delete this attachment?", Microsoft.VisualBasic.MsgBoxStyle.YesNo, "Attachments") = MsgBoxResult.Yes Then
                        holdPermanentlyDelete = True
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        ' Built outside the Try above, so it is reached both for an ordinary delete and after a
        ' confirmed permanent delete.
        myFile = New DeleteFileData
        With myFile
            .DocID = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString
            If holdPermanentlyDelete Then
                .PermanentlyDelete = True
            End If
        End With

        ' DeleteFile returns True when the server reply carried no error status and no timeout
        ' occurred.
        If DeleteFile(myFile) Then
            'If not just deactivating, remove grid row
            If UserSecurityManager.USERSEC_ATCHSU.SuperUser Then
                Dim holdData As String
                holdData = ""
                Try
                    holdData = grdMain.GetCellValue(11, grdMain.GetCurrentRow).ToString
                Catch ex As Exception
                End Try
                If holdData = "Y" Then
                    grdMain.RemoveRow(grdMain.GetCurrentRow())
                End If
            Else
                grdMain.RemoveRow(grdMain.GetCurrentRow())
            End If
        Else
            MsgBox(holdDBError, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "View Attachments")
        End If
    End Sub

    ''' <summary>
    ''' URL rows are fetched without a progress window and opened in the browser when their content
    ''' is an http or https address. Other rows download into the user's temp folder as docid.type;
    ''' if that file already exists the user chooses between opening the local copy (No) and
    ''' downloading again (Yes). PDFs open in pdfReader, other types through ShellExecuteA.
    ''' </summary>
    Private Sub DisplaySelectedFile()
        Dim myFile As RetrieveFileData
        Dim holdFileName As String
        Dim holdFileType As String
        Dim holdFullFileName As String

        Try
            ' Column 4 holds the file type; the "URL" type marks an attachment whose stored
            ' content is a web address.
            If grdMain.GetCellValue(4, grdMain.GetCurrentRow).ToString.Trim = "URL" Then
                myFile = New RetrieveFileData
                With myFile
                    ' Column 10 holds the district, which RetrieveFileData.ToString zero-pads into
                    ' the first three request positions.
                    .District = grdMain.GetCellValue(10, grdMain.GetCurrentRow).ToString
                    .DocID = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString
                End With
                ' False keeps the progress window hidden for what should be a short address.
                If (RetrieveFile(myFile, False) = True) Then
                    Dim holdString As String
                    Try
                        ' The downloaded records joined in arrival order form the address text.
                        holdString = myFile.FileAsString.Trim
                        Dim holdUri As Uri = Nothing
                        ' Only an absolute address with the http or https scheme is passed to
                        ' Process.Start; anything else is shown to the user instead.
                        If Uri.TryCreate(holdString, UriKind.Absolute, holdUri) AndAlso _
                           (holdUri.Scheme = Uri.UriSchemeHttp OrElse holdUri.Scheme = Uri.UriSchemeHttps) Then
                            Process.Start(holdUri.AbsoluteUri)
                        Else
                            MsgBox("The attachment is not a web address (" & holdString & ")", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Attachments")
                        End If
                    Catch exc As Exception
                        MsgBox(exc.Message, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Attachments")
                    End Try
                End If
                ' Leaving here keeps URL rows out of the download path; if reading a cell throws
                ' before this point, the exception is swallowed and the download path below runs
                ' instead.
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        Try
            holdFileName = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString
            holdFileType = grdMain.GetCellValue(4, grdMain.GetCurrentRow).ToString
            ' For doc id 123456789 of type PDF this gives the temp folder path ending in
            ' 123456789.PDF.
            holdFullFileName = TELTANORPathDataQCCUser & "\temp\" & holdFileName & "." & holdFileType
            If File.Exists(holdFullFileName) Then
                ' Answering No reuses the local copy and skips the server; Yes falls to the delete
                ' below and downloads again.
                If MsgBox("Overwrite aleady existing file? (" & holdFullFileName & ")", MsgBoxStyle.YesNo, "Download File") = MsgBoxResult.No Then
                    If holdFileType.ToUpper.Trim = "PDF" Then
                        ' The window is placed at 1,1 with size 500 by 600 and then maximized.
                        pdfReader.FormTop = 1
                        pdfReader.FormLeft = 1
                        pdfReader.FormWidth = 500
                        pdfReader.FormHeight = 600
                        pdfReader.MaximizeWindow = True
                        pdfReader.ShowPDFFile(holdFileName & "." & holdFileType, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                    Else
                        ' The return value is not examined; failure to open the file passes
                        ' silently.
                        Dim result As Int32 = CInt(ShellExecuteA(Me.Handle, "open", holdFullFileName, "", "", 1))
                    End If
                    Exit Sub
                Else
                    ' Removing the old copy matters because the StreamWriter below opens the file
                    ' in append mode.
                    File.Delete(holdFullFileName)
                End If
            End If
        Catch ex As Exception
        End Try

        ' Same request as the URL path, but with the progress window shown during the download.
        myFile = New RetrieveFileData
        With myFile
            .District = grdMain.GetCellValue(10, grdMain.GetCurrentRow).ToString
            .DocID = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString
        End With

        If RetrieveFile(myFile, True) Then
            'Save to local folder
            Dim holdFullFile As String
            ' The saved name comes from the file header the server sent (doc id code and type),
            ' not from the grid cells.
            holdFullFile = TELTANORPathDataQCCUser & "\temp\" & myFile.FileName
            Dim holdFileOk As Boolean

            Try
                ' Append mode, with the ISO-8859-1 single-byte code page so each character of the
                ' received string, 0 to 255, is written as one byte.
                Dim objWriter As New StreamWriter(holdFullFile, True, System.Text.Encoding.GetEncoding(28591))
                objWriter.Write(myFile.FileAsString)
                objWriter.Close()
                ' The viewer is launched only when the whole file was written and closed without
                ' an exception.
                holdFileOk = True
            Catch ex As Exception
                holdFileOk = False
            End Try
            Try
                If holdFileOk Then
                    ' The PDF choice is made on the grid's type column, not on the type from the
                    ' file header.
                    If grdMain.GetCellValue(4, grdMain.GetCurrentRow).ToString.ToUpper.Trim = "PDF" Then
                        pdfReader.FormTop = 1
                        pdfReader.FormLeft = 1
                        pdfReader.FormWidth = 500
                        pdfReader.FormHeight = 600
                        pdfReader.MaximizeWindow = True
                        pdfReader.ShowPDFFile(myFile.FileName, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                    Else
                        Dim result As Int32 = CInt(ShellExecuteA(Me.Handle, "open", holdFullFile, "", "", 1))
                    End If
                End If

            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

#Region "Private Support Code"

    ''' <summary>
    ''' Copies the on-screen criteria into a new AttachmentLookupData, has CheckForAttachments fill
    ''' its DataSet from the server, and binds the result to the grid. If any drop-down has no
    ''' selection, SelectedValue is Nothing and ToString throws, which the outer Try swallows, so no
    ''' search runs and the grid keeps its old rows.
    ''' </summary>
    Private Sub LoadSearch()
        Try

            Dim myFile As AttachmentLookupData

            myFile = New AttachmentLookupData

            With myFile
                .District = cboDistrict.SelectedValue.ToString
                .Year = cboYear.SelectedValue.ToString
                .AppID = cboAppID.SelectedValue.ToString
                .DocumentType = cboDocType.SelectedValue.ToString
                .Key = txtKey.Text
                .FileType = cboFileType.SelectedValue.ToString
                ' DateOnScreen of a cleared picker is what ToString tests with isZeroDate to leave
                ' the date positions blank.
                .StartUploadDate = dtpStart.DateOnScreen
                .EndUploadDate = dtpEnd.DateOnScreen
            End With

            ' Blocks, with DoEvents, until the server has sent every reply record or the request
            ' timed out.
            CheckForAttachments(myFile)

            ' "Table1" is the name the DataSet gave the unnamed table that AttachmentLookupData
            ' added in its constructor.
            _AttachmentsBindingSource.DataSource = myFile.Attachment_DataSet
            _AttachmentsBindingSource.DataMember = "Table1"
            grdMain.DataSource = _AttachmentsBindingSource
            ' Set after binding; FormatMainGrid had left the grid editable.
            grdMain.ReadOnly = True

            ' With rows now present, display, delete and undelete become enabled.
            EnableDisableFields()


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills cboDocType with the document types of one application: APY gets six types, every other
    ''' application a single blank entry, meaning no document type filter. The view is sorted on
    ''' Description before binding, and a bound DataTable shows its DefaultView, so the list appears
    ''' alphabetically, e.g. PM before RCT and REQ before WARR.
    ''' </summary>
    Private Sub BuildDataSetForDocType(ByVal AppID As String)
        Dim holdDocTypeData As DataTable
        Dim holdDocTypeRow As DataRow
        Try

            holdDocTypeData = New DataTable("holdDataSet")

            holdDocTypeData.Columns.Add("Value", Type.GetType("System.String"))
            holdDocTypeData.Columns.Add("Description", Type.GetType("System.String"))

            ' Trimmed so padding in the application value does not miss the "APY" case.
            Select Case AppID.Trim
                Case "APY"
                    holdDocTypeRow = holdDocTypeData.NewRow
                    holdDocTypeRow.Item("Value") = "REQ"
                    holdDocTypeRow.Item("Description") = "REQ    - Requisitions"
                    holdDocTypeData.Rows.Add(holdDocTypeRow)

                    holdDocTypeRow = holdDocTypeData.NewRow
                    holdDocTypeRow.Item("Value") = "PO"
                    holdDocTypeRow.Item("Description") = "PO     - Purchase Orders"
                    holdDocTypeData.Rows.Add(holdDocTypeRow)

                    holdDocTypeRow = holdDocTypeData.NewRow
                    holdDocTypeRow.Item("Value") = "PM"
                    holdDocTypeRow.Item("Description") = "PM     - PO Payment"
                    holdDocTypeData.Rows.Add(holdDocTypeRow)

                    holdDocTypeRow = holdDocTypeData.NewRow
                    holdDocTypeRow.Item("Value") = "RCT"
                    holdDocTypeRow.Item("Description") = "RCT    - Receipts"
                    holdDocTypeData.Rows.Add(holdDocTypeRow)

                    holdDocTypeRow = holdDocTypeData.NewRow
                    holdDocTypeRow.Item("Value") = "WARR"
                    holdDocTypeRow.Item("Description") = "WARR   - Warrants"
                    holdDocTypeData.Rows.Add(holdDocTypeRow)

                    holdDocTypeRow = holdDocTypeData.NewRow
                    holdDocTypeRow.Item("Value") = "POCO"
                    holdDocTypeRow.Item("Description") = "POCO   - Change Orders"
                    holdDocTypeData.Rows.Add(holdDocTypeRow)

                Case Else
                    holdDocTypeRow = holdDocTypeData.NewRow
                    holdDocTypeRow.Item("Value") = " "
                    holdDocTypeRow.Item("Description") = " "
                    holdDocTypeData.Rows.Add(holdDocTypeRow)
            End Select

            Dim sortExpression As String = "Description"
            Dim direction As String = " ASC"
            Dim exceptionString As String = "{0} {1}"
            Try
                ' "{0} {1}" with "Description" and " ASC" gives "Description  ASC"; the extra
                ' space is accepted by the sort parser.
                holdDocTypeData.DefaultView.Sort = String.Format(exceptionString, sortExpression, direction)

            Catch ex As Exception
            End Try

            ' The display text is the padded description; the value sent in the request is the
            ' short code.
            cboDocType.DataSource = holdDocTypeData
            cboDocType.DisplayMember = "Description"
            cboDocType.ValueMember = "Value"

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Defines the twelve grid columns by hand. Their order fixes the indexes used by the file
    ''' actions (0 doc id, 4 type, 10 district, 11 deleted), and each DataPropertyName must match a
    ''' column name made in SetupDataSetForAttachmentRecords or that column stays empty after
    ''' binding.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain

            .AutoGenerateColumns = False
            .AutoTabInReadOnlyCell = True
            ' Fixed-width font so the padded text lines up in the cells and headers.
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            ' Left editable here; LoadSearch makes the grid read-only once data is bound.
            .Editable = True
            .ReadOnly = False
            .AllowUserToOrderColumns = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .Columns.Add("DocID", "DocID")
            .Columns("DocID").HeaderText = "Doc ID"
            .Columns("DocID").Width = 75
            .Columns("DocID").ReadOnly = True
            .Columns("DocID").Visible = True
            .Columns("DocID").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocID").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Binds to the gDocID column that AddAttachmentToDataset fills from positions 1 to 9
            ' of each reply record.
            .Columns("DocID").DataPropertyName = "gDocID"

            .Columns.Add("DocDate", "DocDate")
            .Columns("DocDate").HeaderText = "Doc Date"
            .Columns("DocDate").Width = 80
            .Columns("DocDate").ReadOnly = True
            .Columns("DocDate").Visible = True
            .Columns("DocDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocDate").DataPropertyName = "gDocDate"

            .Columns.Add("Key", "Key")
            .Columns("Key").HeaderText = "Key"
            .Columns("Key").Width = 150
            .Columns("Key").ReadOnly = True
            .Columns("Key").Visible = True
            .Columns("Key").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Key").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Key").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Key").DataPropertyName = "gKey"

            .Columns.Add("Description", "Description")
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
            .Columns("Description").ReadOnly = True
            .Columns("Description").Visible = True
            .Columns("Description").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Description").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Description").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Description").DataPropertyName = "gDescription"

            .Columns.Add("FileType", "FileType")
            .Columns("FileType").HeaderText = "Type"
            .Columns("FileType").Width = 40
            .Columns("FileType").ReadOnly = True
            .Columns("FileType").Visible = True
            .Columns("FileType").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("FileType").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("FileType").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("FileType").DataPropertyName = "gFileType"

            .Columns.Add("UploadDate", "UploadDate")
            .Columns("UploadDate").HeaderText = "Upload Date"
            .Columns("UploadDate").Width = 80
            .Columns("UploadDate").ReadOnly = True
            .Columns("UploadDate").Visible = True
            .Columns("UploadDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("UploadDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("UploadDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("UploadDate").DataPropertyName = "gUploadDate"

            .Columns.Add("TimesViewed", "TimesViewed")
            .Columns("TimesViewed").HeaderText = "Times Viewed"
            .Columns("TimesViewed").Width = 55
            .Columns("TimesViewed").ReadOnly = True
            .Columns("TimesViewed").Visible = True
            .Columns("TimesViewed").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("TimesViewed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("TimesViewed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("TimesViewed").DataPropertyName = "gTimesViewed"

            .Columns.Add("LastUser", "LastUser")
            .Columns("LastUser").HeaderText = "Last User"
            .Columns("LastUser").Width = 100
            .Columns("LastUser").ReadOnly = True
            .Columns("LastUser").Visible = True
            .Columns("LastUser").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUser").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUser").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUser").DataPropertyName = "gLastUser"

            .Columns.Add("LastUserDate", "LastUserDate")
            .Columns("LastUserDate").HeaderText = "Last Date"
            .Columns("LastUserDate").Width = 80
            .Columns("LastUserDate").ReadOnly = True
            .Columns("LastUserDate").Visible = True
            .Columns("LastUserDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUserDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserDate").DataPropertyName = "gLastUserDate"

            .Columns.Add("LastUserTime", "LastUserTime")
            .Columns("LastUserTime").HeaderText = "Last Time"
            .Columns("LastUserTime").Width = 50
            .Columns("LastUserTime").ReadOnly = True
            .Columns("LastUserTime").Visible = True
            .Columns("LastUserTime").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUserTime").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("LastUserTime").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserTime").DataPropertyName = "gLastUserTime"

            ' Column 10; DisplaySelectedFile reads it to build the file request.
            .Columns.Add("District", "District")
            .Columns("District").HeaderText = "Dist"
            .Columns("District").Width = 40
            .Columns("District").ReadOnly = True
            .Columns("District").Visible = True
            .Columns("District").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("District").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("District").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("District").DataPropertyName = "gDistrict"

            ' Column 11; a "Y" here marks a deleted attachment and drives the delete and undelete
            ' choices.
            .Columns.Add("Deleted", "Deleted")
            .Columns("Deleted").HeaderText = "Deleted"
            .Columns("Deleted").Width = 65
            .Columns("Deleted").ReadOnly = True
            ' Non-superusers never receive deleted rows, so the column is hidden from them.
            If UserSecurityManager.USERSEC_ATCHSU.SuperUser Then
                .Columns("Deleted").Visible = True
            Else
                .Columns("Deleted").Visible = False
            End If
            .Columns("Deleted").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Deleted").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Deleted").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Deleted").DataPropertyName = "gDeleted"

        End With
        ' Runs after the columns exist so saved widths and order can be applied to them.
        LoadGridSettings(grdMain, True, True, False, "frmViewFilesGrid")
    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        ' Writes the message into this form's status strip.
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Shows the undelete actions only to superusers, and enables display, delete and undelete only
    ''' when the grid has at least one row. Undelete is enabled by the row count even while it is
    ''' hidden.
    ''' </summary>
    Private Sub EnableDisableFields()

        If UserSecurityManager.USERSEC_ATCHSU.SuperUser Then
            mnuUnDelete.Visible = True
            tsbUnDelete.Visible = True
        Else
            mnuUnDelete.Visible = False
            tsbUnDelete.Visible = False
        End If

        ' An empty grid gives these actions no current row to read.
        If grdMain.RowCount < 1 Then
            mnuDisplayFile.Enabled = False
            tsbDisplayFile.Enabled = False
            mnuDelete.Enabled = False
            tsbDelete.Enabled = False
            mnuUnDelete.Enabled = False
            tsbUnDelete.Enabled = False

        Else
            mnuDisplayFile.Enabled = True
            tsbDisplayFile.Enabled = True
            mnuDelete.Enabled = True
            tsbDelete.Enabled = True
            mnuUnDelete.Enabled = True
            tsbUnDelete.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Gives the menu items and toolbar buttons their images and tooltips; the keys in brackets are
    ''' tooltip text only, since this method binds no shortcuts.
    ''' </summary>
    Private Sub SetupIcons()
        mnuSearch.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR24").ToBitmap

        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap

        mnuDisplayFile.ToolTipText = "Display File"
        mnuDisplayFile.Image = TELTANORGlobal.GetTELTANORIcon("icoDOC24").ToBitmap

        mnuDelete.ToolTipText = "Delete File"
        mnuDelete.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap

        mnuDelete.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap

        ' The undelete menu item gets a tooltip but no image here; the toolbar button gets the
        ' wizard icon below.
        mnuUnDelete.ToolTipText = "UnDelete File"

        mnuImport.ToolTipText = "Upload File"
        mnuImport.Image = TELTANORGlobal.GetTELTANORIcon("icoQUICKADD24").ToBitmap

        mnuURL.ToolTipText = "Upload URL"
        mnuURL.Image = TELTANORGlobal.GetTELTANORIcon("icoWORLD24").ToBitmap

        tsbImport.ToolTipText = "Upload File"
        tsbImport.Image = TELTANORGlobal.GetTELTANORIcon("icoQUICKADD24").ToBitmap

        tsbURL.ToolTipText = "Upload URL"
        tsbURL.Image = TELTANORGlobal.GetTELTANORIcon("icoWORLD24").ToBitmap

        tsbSearch.ToolTipText = "Search [F3]"
        tsbSearch.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR24").ToBitmap

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap


        tsbDisplayFile.Image = TELTANORGlobal.GetTELTANORIcon("icoDOC24").ToBitmap
        tsbDisplayFile.ToolTipText = "Display File [Alt + F11]"

        tsbDelete.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap
        tsbDelete.ToolTipText = "Delete File [Ctrl + F8]"

        tsbUnDelete.Image = TELTANORGlobal.GetTELTANORIcon("icoWIZARD24").ToBitmap
        tsbUnDelete.ToolTipText = "Undelete File [Ctrl + Shift + F8]"

    End Sub

    ''' <summary>
    ''' Sets the caption from the user's district number and the current district's name; if reading
    ''' the name throws, the caption ends in " - NO NAME" instead.
    ''' </summary>
    Private Sub setupFormCaption()
        Try

            TELTANORSystem.TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "View Attachments", TELTANORClass.UserDiNo & " - " & modGlobal.CurrentDistRecord.Name, "TELTANOR/OASIS")

        Catch ex As Exception
            TELTANORSystem.TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "View Attachments", TELTANORClass.UserDiNo & " - NO NAME", "TELTANOR/OASIS")
        End Try

    End Sub

#End Region

#Region "Form Control Settings Functions"


    Private Sub SaveSettings()
        ' The grid layout is saved under the same key FormatMainGrid restores from.
        SaveFormSettings(Me, "")
        SaveGridSettings(grdMain, True, True, True, "frmViewFilesGrid")
    End Sub

    Private Sub LoadSettings()
        LoadFormSettings(Me, 741, 612, "")
    End Sub

    ''' <summary>
    ''' Fills the four drop-downs in separate Try blocks, so a failure in one list leaves the others
    ''' filled. Defaults: the user's own district, a blank year, application APY with its document
    ''' types, and a blank file type.
    ''' </summary>
    Private Sub LoadDropdowns()
        Try
            cboDistrict.DataSource = EntryPoint._DistrictRecord.DistrictDropdown(TELTANORClass.UserYear, False, True)
            cboDistrict.DisplayMember = "Display"
            cboDistrict.ValueMember = "No"
            ' Preselects the signed-on user's district number.
            cboDistrict.SelectedValue = TELTANORClass.UserDiNo
        Catch ex As Exception

        End Try

        Try
            Dim holdData As DataTable
            Dim holdRow As DataRow

            Dim holdDataRecord As String
            Dim holdDataDescription As String

            holdData = New DataTable("holdDataSet")

            holdData.Columns.Add("Value", Type.GetType("System.String"))
            holdData.Columns.Add("Description", Type.GetType("System.String"))

            ' These starting values are overwritten inside the loop before use.
            holdDataRecord = "  "
            holdDataDescription = "  "

            ' The blank first row stands for "any year"; ToString then writes one space into the
            ' year positions, which are already spaces.
            holdRow = holdData.NewRow
            holdRow.Item("Value") = " "
            holdRow.Item("Description") = " "
            holdData.Rows.Add(holdRow)

            ' Fifty years, 1995 to 2044; PadLeft(2) leaves four-digit numbers unchanged, so each
            ' value fills exactly the four year positions of the request.
            For i1 As Integer = 1995 To 2044
                holdDataRecord = i1.ToString.PadLeft(2, "0"c)
                holdDataDescription = holdDataRecord
                holdRow = holdData.NewRow
                holdRow.Item("Value") = holdDataRecord
                holdRow.Item("Description") = holdDataDescription
                holdData.Rows.Add(holdRow)
            Next

            cboYear.DataSource = holdData
            cboYear.DisplayMember = "Description"
            cboYear.ValueMember = "Value"
            cboYear.SelectedValue = " "
        Catch ex As Exception
        End Try

        Try
            Dim holdAppData As DataTable
            Dim holdAppRow As DataRow

            holdAppData = New DataTable("holdDataSet")

            holdAppData.Columns.Add("Value", Type.GetType("System.String"))
            holdAppData.Columns.Add("Description", Type.GetType("System.String"))

            ' Each description repeats its code padded for alignment; the value sent is the code
            ' only.
            holdAppRow = holdAppData.NewRow
            holdAppRow.Item("Value") = "APY"
            holdAppRow.Item("Description") = "APY    - AP/Purchasing"
            holdAppData.Rows.Add(holdAppRow)

            holdAppRow = holdAppData.NewRow
            holdAppRow.Item("Value") = "PER"
            holdAppRow.Item("Description") = "PER    - Personnel"
            holdAppData.Rows.Add(holdAppRow)

            holdAppRow = holdAppData.NewRow
            holdAppRow.Item("Value") = "PAY"
            holdAppRow.Item("Description") = "PAY    - Payroll"
            holdAppData.Rows.Add(holdAppRow)

            holdAppRow = holdAppData.NewRow
            holdAppRow.Item("Value") = "RET"
            holdAppRow.Item("Description") = "RET    - Retirement"
            holdAppData.Rows.Add(holdAppRow)

            holdAppRow = holdAppData.NewRow
            holdAppRow.Item("Value") = "VND"
            holdAppRow.Item("Description") = "VND    - Vendors"
            holdAppData.Rows.Add(holdAppRow)

            Dim sortExpression As String = "Description"
            Dim direction As String = " ASC"
            Dim exceptionString As String = "{0} {1}"
            ' Same sort form as in BuildDataSetForDocType: "Description  ASC".
            holdAppData.DefaultView.Sort = String.Format(exceptionString, sortExpression, direction)

            cboAppID.DataSource = holdAppData
            cboAppID.DisplayMember = "Description"
            cboAppID.ValueMember = "Value"
            ' APY is the default application; selecting it here may raise SelectedIndexChanged
            ' before the binding is complete.
            cboAppID.SelectedValue = "APY"

            ' Builds the APY document types directly, since the SelectedIndexChanged handler may
            ' have run while SelectedValue was not yet the plain value.
            BuildDataSetForDocType("APY")

        Catch ex As Exception
        End Try

        Try
            Dim holdTypeData As DataTable
            Dim holdTypeRow As DataRow

            holdTypeData = New DataTable("holdDataSet")

            holdTypeData.Columns.Add("Value", Type.GetType("System.String"))
            holdTypeData.Columns.Add("Description", Type.GetType("System.String"))

            ' Blank means any file type; ToString then writes four spaces into the type positions.
            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = " "
            holdTypeRow.Item("Description") = " "
            holdTypeData.Rows.Add(holdTypeRow)

            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "PDF"
            holdTypeRow.Item("Description") = "PDF"
            holdTypeData.Rows.Add(holdTypeRow)

            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "JPG"
            holdTypeRow.Item("Description") = "JPG"
            holdTypeData.Rows.Add(holdTypeRow)

            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "XLS"
            holdTypeRow.Item("Description") = "XLS"
            holdTypeData.Rows.Add(holdTypeRow)

            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "XLSX"
            holdTypeRow.Item("Description") = "XLSX"
            holdTypeData.Rows.Add(holdTypeRow)

            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "DOC"
            holdTypeRow.Item("Description") = "DOC"
            holdTypeData.Rows.Add(holdTypeRow)

            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "DOCX"
            holdTypeRow.Item("Description") = "DOCX"
            holdTypeData.Rows.Add(holdTypeRow)

            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "TIF"
            holdTypeRow.Item("Description") = "TIF"
            holdTypeData.Rows.Add(holdTypeRow)

            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "TXT"
            holdTypeRow.Item("Description") = "TXT"
            holdTypeData.Rows.Add(holdTypeRow)

            ' URL rows are opened as web addresses by DisplaySelectedFile instead of being saved
            ' as files.
            holdTypeRow = holdTypeData.NewRow
            holdTypeRow.Item("Value") = "URL"
            holdTypeRow.Item("Description") = "URL"
            holdTypeData.Rows.Add(holdTypeRow)

            Dim sortExpression As String = "Description"
            Dim direction As String = " ASC"
            Dim exceptionString As String = "{0} {1}"
            holdTypeData.DefaultView.Sort = String.Format(exceptionString, sortExpression, direction)

            cboFileType.DataSource = holdTypeData
            cboFileType.DisplayMember = "Description"
            cboFileType.ValueMember = "Value"
            cboFileType.SelectedValue = " "

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Delphi Functions"

    ' shell32.dll is Windows only: the file goes to the system's program for it; 31 (no association) when there is none.
    Public Function ShellExecuteA(ByVal hWnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Int32) As IntPtr
        ' Only lpFile is used; hWnd, the verb, parameters, directory and show command are ignored.
        ' It returns 42 when Process.Start returns normally and 31 when it throws; both callers in
        ' this form discard the value.
        Try
            Process.Start(lpFile)
            Return New IntPtr(42)
        Catch ex As Exception
            Return New IntPtr(31)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Replaced by a new instance at the start of every RetrieveFile; ProcessRetrieveFile updates
    ''' its percentage while records arrive.
    ''' </summary>
    Private _frmProgress As New frmProgress

#Region "Attachment Instances"

    ''' <summary>
    ''' Carries the search criteria out to the server and the matching attachments back. ToString
    ''' lays the criteria into a 113-character request; AddAttachmentToDataset parses each reply
    ''' record into the single table of Attachment_DataSet, whose columns match the grid's
    ''' DataPropertyName values.
    ''' </summary>
    Public Class AttachmentLookupData
        Public District As String = ""
        Public Year As String = ""
        Public AppID As String = ""
        Public DocumentType As String = ""
        Public Key As String = ""
        Public FileType As String = ""
        ''' <summary>
        ''' The zero date means no lower bound; ToString leaves the date positions blank for it.
        ''' </summary>
        Public StartUploadDate As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        Public EndUploadDate As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        ''' <summary>
        ''' The constructor replaces this DataSet with one holding the attachment table; on failure
        ''' there it becomes Nothing.
        ''' </summary>
        Private _Attachment_DataSet As DataSet = New DataSet()
        Public Property Attachment_DataSet() As DataSet
            Get
                Return _Attachment_DataSet
            End Get
            Set(ByVal Value As DataSet)
                _Attachment_DataSet = Value
            End Set
        End Property

        ''' <summary>
        ''' Builds the result table at construction, so the object is ready before the reply handler
        ''' adds rows to it.
        ''' </summary>
        Public Sub New()
            SetupDataSetForAttachmentRecords()
        End Sub

        ''' <summary>
        ''' Creates twelve string columns named after the grid's DataPropertyName values. The table
        ''' is added unnamed, so the DataSet names it "Table1", the name AddAttachmentToDataset and
        ''' LoadSearch look it up by.
        ''' </summary>
        Private Sub SetupDataSetForAttachmentRecords()
            Dim holdData As DataTable
            Dim holdDataColumn As DataColumn
            Try

                holdData = New DataTable

                'dataset for attachment records
                _Attachment_DataSet = New DataSet

                'add the fields in the table
                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDocID"              'doc id
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDocDate"              'doc date
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gKey"              'key
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDescription"              'description
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gFileType"              'type
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gUploadDate"              'upload date
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gTimesViewed"              'times viewed
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gLastUser"              'last user
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gLastUserDate"              'last user date
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gLastUserTime"              'last user time
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDistrict"              'district
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDeleted"              'is Deleted
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdData.Columns.Add(holdDataColumn)

                ' Commits the empty schema so the table starts with no pending changes.
                holdData.AcceptChanges()
                _Attachment_DataSet.Tables.Add(holdData)

            Catch ex As Exception
                _Attachment_DataSet = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Parses one fixed-width reply record: 1-9 doc id, 10-19 doc date, 20-39 key, 40-99
        ''' description, 100-103 type, 104-113 upload date, 114-117 times viewed, 118-147 last user,
        ''' 148-157 last date, 158-162 last time, 163-165 district, 166 deleted flag. Mid$ returns a
        ''' shorter or empty string past the end, so a short record gives blank trailing fields
        ''' rather than an error.
        ''' </summary>
        Public Sub AddAttachmentToDataset(ByVal pData As String)
            Dim holdDataRecord As DataRow

            Try

                ' Rows whose deleted flag is "Y" are dropped for non-superusers, so only
                ' superusers ever see deleted attachments.
                If Not UserSecurityManager.USERSEC_ATCHSU.SuperUser Then
                    If Mid$(pData, 166, 1).Trim = "Y" Then
                        Exit Sub
                    End If
                End If

                ' Throws if setup failed and the DataSet is Nothing; the Catch then drops just
                ' this record.
                holdDataRecord = _Attachment_DataSet.Tables("Table1").NewRow
                holdDataRecord.Item("gDocID") = Mid$(pData, 1, 9).Trim
                holdDataRecord.Item("gDocDate") = Mid$(pData, 10, 10).Trim
                holdDataRecord.Item("gKey") = Mid$(pData, 20, 20).Trim
                holdDataRecord.Item("gDescription") = Mid$(pData, 40, 60).Trim
                holdDataRecord.Item("gFileType") = Mid$(pData, 100, 4).Trim
                holdDataRecord.Item("gUploadDate") = Mid$(pData, 104, 10).Trim
                holdDataRecord.Item("gTimesViewed") = Mid$(pData, 114, 4).Trim
                holdDataRecord.Item("gLastUser") = Mid$(pData, 118, 30).Trim
                holdDataRecord.Item("gLastUserDate") = Mid$(pData, 148, 10).Trim
                holdDataRecord.Item("gLastUserTime") = Mid$(pData, 158, 5).Trim
                holdDataRecord.Item("gDistrict") = Mid$(pData, 163, 3).Trim
                holdDataRecord.Item("gDeleted") = Mid$(pData, 166, 1).Trim
                _Attachment_DataSet.Tables("Table1").Rows.Add(holdDataRecord)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Layout of the 113-character request: 1-3 district, zero-padded, 4-7 year, 8-13
        ''' application, 14-19 document type, 20-39 key, 40-43 file type, 44-53 start date, 54-63
        ''' end date, remainder spaces. The Mid$ statement never changes the string's length, so a
        ''' value longer than its field is cut to the field, e.g. district "5" becomes "005" and a
        ''' 25-character key keeps its first 20.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim dataLine As String

            dataLine = ""

            Try

                'pad the request data to the total row length of 113 characters
                dataLine = dataLine.PadRight(113, " "c)

                'save the district data
                Mid$(dataLine, 1, 3) = District.PadLeft(3, "0"c)

                'save the year data
                Mid$(dataLine, 4, 4) = Year

                'save the AppID
                Mid$(dataLine, 8, 6) = AppID.PadRight(6, " "c)

                'save the Doc Type
                Mid$(dataLine, 14, 6) = DocumentType.PadRight(6, " "c)

                'save the key
                Mid$(dataLine, 20, 20) = Key.PadRight(20, " "c)

                'save the file type
                Mid$(dataLine, 40, 4) = FileType.PadRight(4, " "c)
                ' A zero date leaves the ten date positions as spaces, which the request treats as
                ' no bound.
                If isZeroDate(StartUploadDate) = False Then
                    Mid$(dataLine, 44, 10) = getMMDDYYYYDateFromDate(StartUploadDate)
                End If
                If isZeroDate(EndUploadDate) = False Then
                    Mid$(dataLine, 54, 10) = getMMDDYYYYDateFromDate(EndUploadDate)
                End If
            Catch ex As Exception
            End Try

            Return dataLine
        End Function
    End Class

    ''' <summary>
    ''' Carries a file request to the server and the downloaded file back. ToString lays out the
    ''' 98-character request; the reply handler passes the first record of the transfer to
    ''' AddHeaderInformation and every later one to AddFileString, and FileAsString and FileName
    ''' give the saved content and its name.
    ''' </summary>
    Public Class RetrieveFileData

        Public District As String = ""
        Public Year As String = ""
        Public DocID As String = ""
        Public AppID As String = ""
        Public RecordType As String = ""
        Public RecordKey As String = ""

        ''' <summary>
        ''' Type from the header; "PDFX" is stored as "PDF " with its trailing space kept.
        ''' </summary>
        Private holdFileType As String = ""
        Private holdDocIDCode As String = ""
        Private holdFileSize As Integer = 0
        Private holdFileDesc As String = ""
        ''' <summary>
        ''' Record count the header announces; it is the divisor of PercentComplete and stays 0 when
        ''' the header field is blank or not numeric.
        ''' </summary>
        Private holdEstimate As Integer = 0
        ''' <summary>
        ''' Content records in arrival order; Nothing until the first one after the header arrives.
        ''' </summary>
        Private holdRecords() As String = Nothing

        Public Sub New()
        End Sub

        Public Function FileName() As String
            ' Doc id code and type from the header; before a header arrives this gives just ".".
            Return holdDocIDCode & "." & holdFileType
        End Function

        ''' <summary>
        ''' Returns an empty string when no content record arrived, otherwise all records joined in
        ''' arrival order with nothing added between them; the string is rebuilt on every call.
        ''' </summary>
        Public Function FileAsString() As String
            If IsNothing(holdRecords) Then
                FileAsString = ""
                Exit Function
            End If

            Dim holdString As StringBuilder
            holdString = New StringBuilder
            For i As Integer = 0 To UBound(holdRecords)
                holdString.Append(holdRecords(i))
            Next
            FileAsString = holdString.ToString

        End Function

        Public Function PercentComplete(ByVal pRecCount As Integer) As Integer
            ' A header with a blank or zero record count shows no progress.
            If holdEstimate = 0 Then Return 0
            ' Rounds the share of records received; numOfReturns counts the header too. With an
            ' estimate of 200 and 25 records: 25 / 200 * 100 + 0.5 = 13.0, so 13. The result is
            ' not capped, so more records than estimated give more than 100.
            PercentComplete = CInt(pRecCount / holdEstimate * 100 + 0.5)
        End Function

        ''' <summary>
        ''' Appends one content record; each call grows the array by exactly one element, copying
        ''' the existing entries with ReDim Preserve.
        ''' </summary>
        Public Sub AddFileString(ByVal pData As String)
            Try

                Dim iSize As Integer
                If IsNothing(holdRecords) Then
                    ReDim holdRecords(0)
                    holdRecords(0) = pData
                    Exit Sub
                End If

                ' The new last index is one past the current upper bound, e.g. 3 records (indexes
                ' 0 to 2) put the next at index 3.
                iSize = UBound(holdRecords) + 1

                ReDim Preserve holdRecords(iSize)
                holdRecords(iSize) = pData

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Header layout: 1-4 file type, 5-13 doc id code, 14-25 file size, 26-85 description,
        ''' 86-95 record count estimate. The numeric fields have their own Try blocks, so a blank or
        ''' non-numeric value leaves that field at 0 while the rest of the header is still read.
        ''' </summary>
        Public Sub AddHeaderInformation(ByVal pData As String)
            Try

                holdFileType = Mid$(pData, 1, 4).Trim
                If holdFileType = "PDFX" Then holdFileType = "PDF "

                holdDocIDCode = Mid$(pData, 5, 9).Trim
                Try
                    holdFileSize = CInt(Mid$(pData, 14, 12).Trim)
                Catch ex As Exception
                End Try
                holdFileDesc = Mid$(pData, 26, 60).Trim
                Try
                    holdEstimate = CInt(Mid$(pData, 86, 10).Trim)
                Catch ex As Exception
                End Try

            Catch ex As Exception
            End Try

        End Sub

        ''' <summary>
        ''' Layout of the 98-character request: 1-3 district, zero-padded, 4-7 year, 8-16 doc id,
        ''' 17-22 application, 23-28 record type, 29-48 record key, remainder spaces.
        ''' DisplaySelectedFile sets only District and DocID, so the other fields go out blank.
        ''' </summary>
        Public Overrides Function ToString() As String

            ToString = ""

            Try

                ' The function name serves as the result variable, so the padded string built here
                ' is what the caller receives.
                ToString = ToString.PadRight(98, " "c)

                Mid$(ToString, 1, 3) = District.PadLeft(3, "0"c)
                Mid$(ToString, 4, 4) = Year
                Mid$(ToString, 8, 9) = DocID.PadRight(9, " "c)
                Mid$(ToString, 17, 6) = AppID.PadRight(6, " "c)
                Mid$(ToString, 23, 6) = RecordType.PadRight(6, " "c)
                Mid$(ToString, 29, 20) = RecordKey.PadRight(20, " "c)

            Catch ex As Exception
            End Try

        End Function

    End Class

    ''' <summary>
    ''' A 30-character delete request: 1-9 doc id, "Y" in position 10 for a permanent delete, "Y" in
    ''' position 11 for an undelete; with neither flag set it is the plain delete request.
    ''' </summary>
    Public Class DeleteFileData

        Public DocID As String = ""
        Public PermanentlyDelete As Boolean = False
        Public UnDelete As Boolean = False

        Public Overrides Function ToString() As String

            ToString = ""

            Try

                ToString = ToString.PadRight(30, " "c)

                Mid$(ToString, 1, 9) = DocID.PadRight(9, " "c)
                If PermanentlyDelete Then
                    Mid$(ToString, 10, 1) = "Y"
                End If
                If UnDelete Then
                    Mid$(ToString, 11, 1) = "Y"
                End If

            Catch ex As Exception
            End Try

        End Function

    End Class

#End Region

#Region "Check For Attachments SQL and Processing"

    ''' <summary>
    ''' Shared by all three requests: the reply handlers and HandleTimeout set these, and the
    ''' request functions and their callers read them; holdDBError is the text shown to the user on
    ''' failure.
    ''' </summary>
    Private Shared hadDBError As Boolean = False
    Private Shared holdDBError As String = ""
    ''' <summary>
    ''' The object the current search fills; ProcessCheckForAttachments has no other way to reach
    ''' the caller's argument.
    ''' </summary>
    Private Shared holdAttachmentData As frmViewFiles.AttachmentLookupData

    Private Shared mySocket As TELTANORSocketProxy
    ''' <summary>
    ''' Sends the search, waits until the reply handler or HandleTimeout ends it, and returns
    ''' hadDBError, so True means failure, the opposite sense of RetrieveFile and DeleteFile.
    ''' Results land in holdData's DataSet as records arrive.
    ''' </summary>
    Friend Function CheckForAttachments(ByRef holdData As frmViewFiles.AttachmentLookupData) As Boolean

        Dim holdRequest As String
        Dim myServerTaskInfo As ServerTaskInfo
        Dim mySocketHandle As ServerCommandInfo

        hadDBError = False
        holdDBError = ""

        holdAttachmentData = holdData

        ' The request text is built before waiting, from the criteria as they stand now.
        holdRequest = holdData.ToString

        ' Waits for any request still in progress; DoEvents keeps the form and the socket
        ' callbacks running during the wait.
        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        _IsProcessing = True

        ' Puts the shared socket callback object into a fresh, uncached state before this request.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' Handlers are attached for this request only and removed afterwards, so each reply
        ' reaches this request's handler; the handler also checks the command and option it
        ' answers.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        mySocket = EntryPoint._MySocketProxy
        myServerTaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        mySocket.TaskInfo = myServerTaskInfo
        ' Command "14" with option "01" is the search; the reply handler accepts only that pair.
        mySocketHandle = New ServerCommandInfo(mySocket.TaskInfo, "14", "01", "00", "N", holdRequest)
        With mySocket
            .CommandInfo = mySocketHandle
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' Ends on status "03", on an error status, or on a timeout.
        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        Try
            ' HandleTimeout may already have removed these handlers; the Try blocks cover that
            ' case.
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try


        Return hadDBError

    End Function

    ''' <summary>
    ''' Handles replies to command "14" option "01". Status "01" keeps waiting; "02" carries
    ''' iNumRecs records of iRecSize characters packed one after another in strInfo; "03" ends the
    ''' request; "04" and any other status end it as an error with strInfo as the message.
    ''' </summary>
    Private Sub ProcessCheckForAttachments(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim iRecSize As Integer
        Dim iNumRecs As Integer
        Dim strStatus As String

        If MH.strCmd = "14" And MH.strOption = "01" Then
            'Return records and process return
            iRecSize = CInt(MH.strRec_Size)
            iNumRecs = CInt(MH.strNum_Recs)
            strStatus = MH.strStatus
            Select Case strStatus
                Case Is = "01"
                    _IsProcessing = True
                Case Is = "02"
                    'return ok, loop through records
                    Try
                        _IsProcessing = True
                        'Retrieve all records
                        Dim iInfo As Integer = 1
                        ' Records sit back to back: with a size of 166 and three records they
                        ' start at positions 1, 167 and 333.
                        For i1 As Integer = 1 To iNumRecs
                            holdAttachmentData.AddAttachmentToDataset(Mid$(strInfo, iInfo, iRecSize))
                            ' Clears the error flag on every parsed record, so a successful batch
                            ' resets any earlier error.
                            hadDBError = False
                            iInfo = iInfo + iRecSize
                        Next i1
                    Catch ex As Exception
                    End Try
                Case Is = "03"
                    'End of file
                    _IsProcessing = False
                Case Is = "04"
                    'error condition
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
                Case Else
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
            End Select

        End If
    End Sub

#End Region

#Region "Retrieve File SQL and Processing"

    ''' <summary>
    ''' Transfer state for one download: records counted so far (header included), the last
    ''' percentage shown, whether the next record is the header, and the object being filled.
    ''' RetrieveFile resets all four before sending.
    ''' </summary>
    Private Shared numOfReturns As Integer
    Private Shared prevPercent As Integer
    Private Shared FirstReturn As Boolean = False
    Private Shared holdRetreiveData As frmViewFiles.RetrieveFileData

    ''' <summary>
    ''' Sends a download request for holdData and blocks until the transfer ends; returns True when
    ''' no error status or timeout occurred. A new progress window is created and centered every
    ''' time but shown only when DisplayProgress is True.
    ''' </summary>
    Friend Function RetrieveFile(ByRef holdData As frmViewFiles.RetrieveFileData, ByVal DisplayProgress As Boolean) As Boolean

        'Reset Variables
        Dim holdRequest As String
        Dim myServerTaskInfo As ServerTaskInfo
        Dim mySocketHandle As ServerCommandInfo

        hadDBError = False
        holdDBError = ""

        'Reset ALL Global variables
        holdRetreiveData = holdData
        numOfReturns = 0
        prevPercent = 0
        FirstReturn = True
        ' A fresh window each time, so a window closed by an earlier transfer is never reused.
        _frmProgress = Nothing
        _frmProgress = New frmProgress

        _frmProgress.SetFormCaption("Downloading File")
        If DisplayProgress Then
            _frmProgress.Show()
        End If
        _frmProgress.CenterForm(Me)
        _frmProgress.UpdateStatusPercent(0)
        DisplayStatus("Loading File...")

        holdRequest = holdData.ToString

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        mySocket = EntryPoint._MySocketProxy
        myServerTaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        mySocket.TaskInfo = myServerTaskInfo
        ' Option "02" is the download; ProcessRetrieveFile accepts only this option.
        mySocketHandle = New ServerCommandInfo(mySocket.TaskInfo, "14", "02", "00", "N", holdRequest)
        With mySocket
            .CommandInfo = mySocketHandle
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' The progress window is updated from ProcessRetrieveFile while DoEvents lets the replies
        ' arrive.
        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        ' Closed here after the transfer has ended, whether it succeeded, failed or timed out.
        _frmProgress.CloseForm()
        DisplayStatus("")

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        Return Not hadDBError

    End Function

    ''' <summary>
    ''' Handles replies to command "14" option "02" with the same status meanings as the search. The
    ''' first record of the whole transfer is the header, every later record is file content, and
    ''' the progress window changes only when the rounded percentage changes.
    ''' </summary>
    Private Sub ProcessRetrieveFile(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim iRecSize As Integer
        Dim iNumRecs As Integer
        Dim strStatus As String

        If MH.strCmd = "14" And MH.strOption = "02" Then
            'Return records and process return
            iRecSize = CInt(MH.strRec_Size)
            iNumRecs = CInt(MH.strNum_Recs)
            strStatus = MH.strStatus
            Select Case strStatus
                Case Is = "01"
                    _IsProcessing = True
                Case Is = "02"
                    'return ok, loop through records
                    Try
                        _IsProcessing = True

                        'Retrieve all records
                        Dim iInfo As Integer = 1
                        For i1 As Integer = 1 To iNumRecs
                            ' FirstReturn is reset only by RetrieveFile, so the header is taken
                            ' from the first record even when the transfer spans several "02"
                            ' messages.
                            If FirstReturn Then
                                holdRetreiveData.AddHeaderInformation(Mid$(strInfo, iInfo, iRecSize))
                                FirstReturn = False
                            Else
                                holdRetreiveData.AddFileString(Mid$(strInfo, iInfo, iRecSize))
                            End If

                            numOfReturns += 1
                            ' With an estimate of 200, each record adds 0.5 percent, so the window
                            ' changes on about every second record.
                            If prevPercent <> holdRetreiveData.PercentComplete(numOfReturns) Then
                                _frmProgress.UpdateStatusPercent(holdRetreiveData.PercentComplete(numOfReturns))
                                prevPercent = holdRetreiveData.PercentComplete(numOfReturns)
                            End If
                            hadDBError = False
                            iInfo = iInfo + iRecSize
                        Next i1

                    Catch ex As Exception
                    End Try
                Case Is = "03"
                    'End of file
                    _IsProcessing = False
                Case Is = "04"
                    'error condition
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
                Case Else
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
            End Select

        End If
    End Sub

#End Region

#Region "Delete File SQL and Processing"

    ''' <summary>
    ''' Sends a delete, permanent delete or undelete built by DeleteFileData and waits for the end
    ''' status; returns True when neither an error status nor a timeout occurred. No reply records
    ''' are used.
    ''' </summary>
    Friend Function DeleteFile(ByRef holdData As frmViewFiles.DeleteFileData) As Boolean

        Dim holdRequest As String
        Dim myServerTaskInfo As ServerTaskInfo
        Dim mySocketHandle As ServerCommandInfo

        hadDBError = False
        holdDBError = ""

        DisplayStatus("Deleting File...")

        holdRequest = holdData.ToString

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        mySocket = EntryPoint._MySocketProxy
        myServerTaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        mySocket.TaskInfo = myServerTaskInfo
        ' Option "04" is the delete request; ProcessDeleteFile accepts only this option.
        mySocketHandle = New ServerCommandInfo(mySocket.TaskInfo, "14", "04", "00", "N", holdRequest)
        With mySocket
            .CommandInfo = mySocketHandle
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While

        DisplayStatus("")

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        Return Not hadDBError


    End Function

    ''' <summary>
    ''' Handles replies to command "14" option "04": statuses "01" and "02" keep waiting, "03" ends
    ''' the request successfully, and "04" or any other status ends it with strInfo as the error
    ''' text.
    ''' </summary>
    Private Sub ProcessDeleteFile(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim iRecSize As Integer
        Dim iNumRecs As Integer
        Dim strStatus As String

        If MH.strCmd = "14" And MH.strOption = "04" Then
            'Return records and process return
            iRecSize = CInt(MH.strRec_Size)
            iNumRecs = CInt(MH.strNum_Recs)
            strStatus = MH.strStatus
            Select Case strStatus
                Case Is = "01"
                    _IsProcessing = True
                Case Is = "02"
                    'return ok
                    _IsProcessing = True
                Case Is = "03"
                    'End of file
                    _IsProcessing = False
                Case Is = "04"
                    'error condition
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
                Case Else
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
            End Select

        End If
    End Sub

#End Region

#Region "Handle Timeout"

    ''' <summary>
    ''' Removes all three reply handlers, since it does not know which request is waiting, then
    ''' marks the request failed and clears _IsProcessing so the waiting loop in the request
    ''' function exits.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        ' A request that got no answer failed, whichever of the three it was.
        hadDBError = True
        holdDBError = "The server did not respond."
        _IsProcessing = False

        Try
            ' RetrieveFile also closes its own progress window once its waiting loop ends.
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
