Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORForms
Imports TELTANORSystem.GUI.Assists
Imports TELTANORSystem
Imports System.IO

Public Class frmViewFilesQuick
    Public Event RecordsChanged(ByVal HasPO As Boolean, ByVal HasRQ As Boolean)

    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    ''' <summary>
    ''' While this is True, setting Mode skips EnableDisableFields and only updates the status
    ''' strip.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    ''' <summary>
    ''' Holds the value behind the Mode property; the status strip manager is given it both in Load
    ''' and whenever Mode is set.
    ''' </summary>
    Dim _Mode As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    ' shell32.dll is Windows only: the file goes to the system's program for it; 31 (no association) when there is none.
    Public Function ShellExecuteA(ByVal hWnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As IntPtr
        Try
            ' Only lpFile is used. The window handle, operation, parameters, directory and show
            ' mode are accepted but ignored, and Process.Start hands the path to the shell. Both
            ' callers in this form discard the returned IntPtr, so when a downloaded file cannot
            ' be opened the user sees no message.
            Process.Start(lpFile)
            Return New IntPtr(42)
        Catch ex As Exception
            Return New IntPtr(31)
        End Try
    End Function
    ''' <summary>
    ''' These request fields are Shared, so every open instance of this form reads and writes the
    ''' same socket reference, counters, result holders and error text. The wait loops on
    ''' _IsProcessing keep one request running at a time.
    ''' </summary>
    Private Shared mySocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    ''' <summary>
    ''' Number of records handled so far in the current RetrieveFile exchange, header included.
    ''' RetrieveFile resets it to 0 and ProcessRetrieveFile feeds it to PercentComplete.
    ''' </summary>
    Private Shared numOfReturns As Integer
    ''' <summary>
    ''' Last percent sent to the progress form, so UpdateStatusPercent is called only when the
    ''' rounded value changes. Reset to 0 by RetrieveFile.
    ''' </summary>
    Private Shared prevPercent As Integer
    ''' <summary>
    ''' The lookup object of the most recent CheckForAttachments call. ProcessCheckForAttachments
    ''' appends returned rows to its dataset, and the AttachmentData property exposes it afterwards.
    ''' </summary>
    Private Shared holdAttachmentData As AttachmentLookupData
    ''' <summary>
    ''' The RetrieveFileData passed to the running RetrieveFile. ProcessRetrieveFile fills it with
    ''' the header and content chunks, and the caller reads the result from the same object.
    ''' </summary>
    Private Shared holdRetreiveData As RetrieveFileData

    ''' <summary>
    ''' True until the first record of a RetrieveFile reply has been read. That first record is the
    ''' file header, not file content, and this flag keeps every later record, even in later
    ''' messages, out of the header parser.
    ''' </summary>
    Private Shared FirstReturn As Boolean = False
    ''' <summary>
    ''' Error text from the last failed request: either the reply body of a non-success status or
    ''' the timeout message. The delete and undelete handlers show it in a message box.
    ''' </summary>
    Private Shared holdDBError As String = ""
    ''' <summary>
    ''' Cleared at the start of each request. Set by status 04 or any unknown status, or by
    ''' HandleTimeout, and reset to False after each record that parses. RetrieveFile and DeleteFile
    ''' return its negation.
    ''' </summary>
    Private Shared hadDBError As Boolean = False
    ''' <summary>
    ''' Replaced by a new instance on every RetrieveFile call, so a progress form from an earlier
    ''' download is never reused.
    ''' </summary>
    Private _frmProgress As frmProgress = New frmProgress
    Public Enum FormMode
        Requisition
        PurchaseOrder
    End Enum

    ''' <summary>
    ''' Chooses the upload app ID (PO or REQ) and which view-only permission governs the upload
    ''' buttons. Any value other than PurchaseOrder behaves as Requisition.
    ''' </summary>
    Private _FormMode As FormMode
    ''' <summary>
    ''' A blank value or 000000 in either number means there is no such document, and the server
    ''' lookups for that type are skipped.
    ''' </summary>
    Private _PONum As String = ""
    Private _ReqNum As String = ""

    Private _District As String = ""
    Private _Year As String = ""

    ''' <summary>
    ''' Set to True only by GetAttachmentData or RefreshData after a lookup returned at least one
    ''' record. GetAttachmentData is the only place that clears them.
    ''' </summary>
    Private _PMHasFiles As Boolean = False
    Private _POHasFiles As Boolean = False
    Private _ReqHasFiles As Boolean = False

    ''' <summary>
    ''' Cleared before each CheckForAttachments call and set by ProcessCheckForAttachments for every
    ''' returned record. Afterwards it tells whether that one lookup produced any rows, which is how
    ''' the HasFiles flags are decided.
    ''' </summary>
    Private _FileRecieved As Boolean = False
    ''' <summary>
    ''' Owns the dataset bound to the grid. RefreshData and GetAttachmentData replace the whole
    ''' object. Its District, Year, AppID, DocumentType and Key are overwritten before each lookup,
    ''' so one dataset collects the traditional, PO, PM and REQ rows together.
    ''' </summary>
    Private _holdLookupData As AttachmentLookupData = New AttachmentLookupData
    ''' <summary>
    ''' Result of GlobalServerCalls.GetAttachments. DisplaySelectedFile opens its PO or requisition
    ''' path when a *PO or *REQ row is chosen.
    ''' </summary>
    Private _TraditionalAttachements As GlobalServerCalls.AttachmentData

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        ' Menu and toolbar icons are set in code here, before the form is shown.
        SetupIcons()
 
        ' Columns are built here, before Load binds data, because FormatMainGrid turns off
        ' AutoGenerateColumns and ties each grid column to a g-prefixed dataset column through
        ' DataPropertyName.
        FormatMainGrid()
    End Sub


    ''' <summary>
    ''' Returns the Shared holdAttachmentData, which is the lookup object of the most recent
    ''' CheckForAttachments run by any instance of this form. It is Nothing until a lookup has run.
    ''' </summary>
    Public ReadOnly Property AttachmentData As AttachmentLookupData
        Get
            Return holdAttachmentData
        End Get

    End Property

    Public Property Mode() As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = Value
            ' _SSManager is created in the Load handler. Setting Mode before the form loads
            ' therefore fails on the Nothing reference, and the empty Catch skips the status strip
            ' setup; Load then sets it up with the stored Mode.
            Try
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.System, Mode)

            Catch ex As Exception

            End Try
            ' Button states depend on the grid rows, so they are recomputed after a mode change
            ' unless _InitialLoad is set.
            If _InitialLoad = False Then
                EnableDisableFields()
            End If
        End Set
    End Property
    ''' <summary>
    ''' True after a PM lookup (DocumentType PM keyed by the PO number) returned at least one record
    ''' since the last GetAttachmentData call. POHasFiles and ReqHasFiles follow the same rule for
    ''' PO and REQ.
    ''' </summary>
    Public ReadOnly Property PMHasFiles() As Boolean
        Get
            Return _PMHasFiles
        End Get
    End Property

    Public ReadOnly Property POHasFiles() As Boolean
        Get
            Return _POHasFiles
        End Get
    End Property
    Public ReadOnly Property ReqHasFiles() As Boolean
        Get
            Return _ReqHasFiles
        End Get
    End Property

    ''' <summary>
    ''' Saves the window layout and the grid layout. The grid key frmViewFilesQuickGrid must match
    ''' the key FormatMainGrid loads from, or saved column widths and order will not come back.
    ''' </summary>
    Private Sub frmViewFilesQuick_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
        TELTANORNetBase.SaveCustomSettings.SaveGridSettings( _
                                grdMain, True, True, True, "frmViewFilesQuickGrid")
        TELTANORNetBase.QSSXDSProxy.UpdateSettings()

    End Sub

    ''' <summary>
    ''' Load expects the caller to have filled _holdLookupData through GetAttachmentData first. It
    ''' creates the status strip manager, binds that data, restores the window settings and only
    ''' then sets button states, so that RowCount reflects the loaded rows.
    ''' </summary>
    Private Sub frmViewFilesQuick_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Set the form caption
        setupFormCaption()

        '//This code is run when the form is loaded, otherwise do not run this
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        ' The manager must exist before the Mode setter can reach the status strip, which is why
        ' it is created here and not in the constructor.
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.System, Mode)

        ' The grid's save folder is the same temp folder under TELTANORPathDataQCCUser that
        ' DisplaySelectedFile downloads into and checks for cached copies.
        grdMain.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser + "\temp\"

        ' Shows whatever GetAttachmentData loaded. No server call is made here.
        BindDataToGrid()

        TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 1023, 409, "")
        ' Runs after binding; without it the buttons would keep the designer defaults until the
        ' current cell first changes.
        EnableDisableFields()

    End Sub

    Private Sub tsbChangeDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbChangeDesc.Click, mnuChangeDesc.Click
        ' A wait cursor marks an action already running. A click that arrives while it is set
        ' returns at once instead of starting a second action.
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Passes the current row's DocID (column 1) and Description (column 4). Any exception,
            ' including one from reading the cells, is swallowed by the outer Catch and only the
            ' cursor is restored.
            Dim frmCD As frmUploadChgDesc = New frmUploadChgDesc(grdMain.GetCellValue(1, grdMain.GetCurrentRow).ToString, grdMain.GetCellValue(4, grdMain.GetCurrentRow).ToString)
            ' DescriptionChanged writes the new text straight into the grid cell, without
            ' reloading the list from the server.
            AddHandler frmCD.DescriptionChanged, AddressOf DescriptionChanged

            Try
                frmCD.ShowDialog(Me)
            Catch ex As Exception

            End Try
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuChangeURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeURL.Click, tsbChangeURL.Click

        ' Reads DocID (column 1), DocType (column 0) and column 4 of the current row.
        ' EnableDisableFields enables this action only for PO or REQ rows whose FileType is URL.
        Dim pRecID As String = grdMain.GetCellValue(1, grdMain.GetCurrentRow).ToString()
        Dim pAppID As String = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString()
        Dim pKey As String = grdMain.GetCellValue(4, grdMain.GetCurrentRow).ToString()
        Dim frmCA As frmUploadFileChange = New frmUploadFileChange(_District, pRecID, pAppID, pKey)
        ' When the dialog raises AttachmentAdded, the whole list is reloaded from the server.
        AddHandler frmCA.AttachmentAdded, AddressOf AttachmentAdded

        Try
            frmCA.ShowDialog(Me)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnuOldAttach_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOldAttach.Click
        Try
            ' Mid(_Year, 3, 2) passes only the third and fourth characters of the stored year. The
            ' attachment form is modeless, and its DataUpdated event reloads this list whenever it
            ' fires.
            Dim formTraditional As frmAttachments = New frmAttachments(_District, Mid(_Year, 3, 2), _ReqNum, _PONum)
            formTraditional.Show()
            AddHandler formTraditional.DataUpdated, AddressOf RefreshData

        Catch ex As Exception


        End Try
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click, tsbRefresh.Click
        Try
            ' The form is disabled while RefreshData waits on the server. The DoEvents loops keep
            ' processing window messages, so other buttons would otherwise stay clickable and
            ' could start overlapping requests.
            Me.Enabled = False

            RefreshData()

        Catch ex As Exception


        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub tsmImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click, tsbImport.Click
        Dim pAppID As String = ""
        ' Any mode other than PurchaseOrder uploads as REQ. The app ID APY, the district, the year
        ' and both numbers go to the upload dialog, which raises AttachmentAdded to trigger a
        ' reload.
        If _FormMode = FormMode.PurchaseOrder Then
            pAppID = "PO"
        Else
            pAppID = "REQ"
        End If

        Dim frmUA As frmUploadFileQuick = New frmUploadFileQuick(_District, _Year, "APY", pAppID, _PONum, _ReqNum)
        AddHandler frmUA.AttachmentAdded, AddressOf AttachmentAdded

        Try
            frmUA.ShowDialog(Me)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnuURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuURL.Click, tsbURL.Click
        Dim pAppID As String = ""
        If _FormMode = FormMode.PurchaseOrder Then
            pAppID = "PO"
        Else
            pAppID = "REQ"
        End If

        ' Same dialog as tsmImport_Click but with a trailing True argument; this is the toolbar
        ' button labelled Upload URL.
        Dim frmUA As frmUploadFileQuick = New frmUploadFileQuick(_District, _Year, "APY", pAppID, _PONum, _ReqNum, True)
        AddHandler frmUA.AttachmentAdded, AddressOf AttachmentAdded

        Try
            frmUA.ShowDialog(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click, tsbDelete.Click
        ' Disabled for the same reason as in refresh: the delete request and the reload that
        ' follows both pump messages while waiting.
        Me.Enabled = False
        DeleteSelectedFile()
        Me.Enabled = True
    End Sub

    Private Sub mnuUnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnDelete.Click, tsbUnDelete.Click
        Try
            Me.Enabled = False
            ' Exit Sub inside this Try still runs the Finally block, so even a refused or skipped
            ' undelete reloads the list and raises RecordsChanged.
            If UserSecurityManager.USERSEC_ATCHSU.SuperUser = False Then
                Exit Sub
            End If

            'make sure this is not a traditional attachment
            Try
                Dim pAppID As String = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString()
                ' *PO and *REQ rows come from AddTraditionalAttachmentToDataset, not from the
                ' server's attachment records. They carry the literal DocID Traditional, so there
                ' is nothing to undelete.
                If pAppID = "*PO" Or pAppID = "*REQ" Then
                    MsgBox("Traditional files cannot be Undeleted.", MsgBoxStyle.OkOnly, "Attachments")
                    Exit Sub
                End If
            Catch ex As Exception

            End Try

            'make sure this is allowed to be Undeleted
            Dim deleteFlag As Boolean = False
            Try
                Dim pAllowUnDelete As String = ""
                Try
                    ' Column 12 is the Deleted flag. If the read fails, pAllowUnDelete stays empty
                    ' and the row is treated as not deleted.
                    pAllowUnDelete = grdMain.GetCellValue(12, grdMain.GetCurrentRow).ToString()
                Catch ex As Exception

                End Try

                ' Only rows flagged Y are undeleted. Any other value falls through silently, with
                ' no message.
                If pAllowUnDelete = "Y" Then
                    deleteFlag = True
                End If

            Catch ex As Exception

            End Try

            'undelete it
            If deleteFlag = True Then
                ' With UnDelete set, DeleteFileData.ToString puts Y at position 11 of the request.
                ' DeleteFile returns False on an error status or a timeout.
                Dim delData As DeleteFileData = New DeleteFileData
                With delData
                    .DocID = grdMain.GetCellValue(1, grdMain.GetCurrentRow).ToString()
                    .UnDelete = True
                End With

                If DeleteFile(delData) = False Then
                    MsgBox(holdDBError, MsgBoxStyle.OkOnly, "View Attachments")
                End If
            End If


        Catch ex As Exception


        Finally
            ' RefreshData already raises RecordsChanged through RefreshCallingScreen, so listeners
            ' receive that event twice after an undelete.
            RefreshData()
            RefreshCallingScreen()

            Me.Enabled = True
        End Try
    End Sub


    Private Sub tsbPrintGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintGrid.Click, tsbPrintGrid.Click
        grdMain.OutputGrid()
    End Sub

    Private Sub tsbPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click, mnuPrint.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
    End Sub

    Private Sub mnuDisplayFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayFile.Click, tsbDisplayFile.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor

            DisplaySelectedFile()

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Header-row double-clicks arrive with RowIndex -1 and are ignored. The Exit Sub still passes
    ''' through Finally, which restores the cursor.
    ''' </summary>
    Private Sub grdMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMain.CellDoubleClick
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            If e.RowIndex < 0 Then Exit Sub

            DisplaySelectedFile()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Which buttons apply depends on the DocType and FileType of the current row, so they are
    ''' recomputed each time the current cell moves.
    ''' </summary>
    Private Sub grdMain_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMain.CurrentCellChanged
        EnableDisableFields()
    End Sub

    Public Sub BindDataToGrid()
        ' DataMember Table1 is the name the DataSet gives to the unnamed table added in
        ' SetupDataSetForAttachmentRecords. If that setup failed, the dataset is Nothing and the
        ' grid shows no rows.
        _AttachmentsBindingSource.DataSource = _holdLookupData.Attachment_DataSet
        _AttachmentsBindingSource.DataMember = "Table1"

        grdMain.DataSource = _AttachmentsBindingSource
        ' Set after binding because FormatMainGrid left the grid editable; rows can be changed
        ' only in code, such as in DescriptionChanged.
        grdMain.ReadOnly = True
    End Sub


    ''' <summary>
    ''' Opens the row at rowIdx, or the current row when -1 is passed. The cases are tried in order:
    ''' *PO and *REQ rows open their stored path, rows with FileType URL fetch the address text from
    ''' the server, and all other rows are downloaded to the temp folder and opened. A negative row
    ''' index does nothing.
    ''' </summary>
    Public Sub DisplaySelectedFile(Optional ByVal rowIdx As Integer = -1)
        If rowIdx = -1 Then rowIdx = grdMain.GetCurrentRow

        If rowIdx >= 0 Then
            Try
                ' If column 0 cannot be read, the Catch lets execution continue to the URL and
                ' download paths instead of stopping.
                Select Case grdMain.GetCellValue(0, rowIdx).ToString()
                    Case "*PO"
                        'display the traditional attachment
                        Try
                            Process.Start(_TraditionalAttachements.POAttachmentPath)
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Attachments")
                        End Try

                        Exit Sub
                    Case "*REQ"
                        'display the traditional attachment
                        Try
                            Process.Start(_TraditionalAttachements.ReqAttachmentPath)
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Attachments")
                        End Try

                        Exit Sub
                End Select
            Catch ex As Exception
            End Try

            'traditional above
            'URL below
            Try
                ' For URL rows the server's file content is the link text itself. RetrieveFile is
                ' called without showing the progress form.
                If grdMain.GetCellValue(5, rowIdx).ToString.Trim = "URL" Then
                    Dim fileData As RetrieveFileData
                    fileData = New RetrieveFileData
                    With fileData
                        .District = grdMain.GetCellValue(11, rowIdx).ToString()
                        .DocID = grdMain.GetCellValue(1, rowIdx).ToString()
                    End With

                    If RetrieveFile(fileData, False) = True Then
                        Try
                            Dim linkUri As Uri = Nothing
                            ' Only an absolute http or https address is passed to Process.Start. A
                            ' stored value such as C:\x.exe, a relative path or another scheme
                            ' gets the message instead.
                            If Uri.TryCreate(fileData.FileAsString().Trim(), UriKind.Absolute, linkUri) AndAlso _
                               (linkUri.Scheme = Uri.UriSchemeHttp OrElse linkUri.Scheme = Uri.UriSchemeHttps) Then
                                System.Diagnostics.Process.Start(linkUri.AbsoluteUri)
                            Else
                                MsgBox("The reference is not a valid web address.", MsgBoxStyle.OkOnly, "Attachments")
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Attachments")
                        End Try
                    End If

                    ' Exit Sub runs whether or not retrieval succeeded, so URL rows never fall
                    ' through to the file download below.
                    Exit Sub
                End If
            Catch ex As Exception

            End Try

            'URL above
            'file uploads below
            'see if file is available locally then open it if it is
            Try
                Dim pDocID As String = grdMain.GetCellValue(1, rowIdx).ToString()
                Dim pType As String = grdMain.GetCellValue(5, rowIdx).ToString()
                ' The cached copy is looked up as temp\DocID.FileType, built from grid columns 1
                ' and 5. For example, DocID 12345 with type PDF gives temp\12345.PDF under the
                ' user data path.
                Dim pFilePath As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser + "\temp\" + pDocID + "." + pType

                If IO.File.Exists(pFilePath) Then
                    ' Answering No opens the existing copy without contacting the server. Yes
                    ' deletes it, so the download below writes into a fresh file.
                    If MsgBox("Overwrite aleady existing file? (" + pFilePath + ")", MsgBoxStyle.YesNo, "Download File") = MsgBoxResult.No Then
                        ' PDF files go to pdfReader with a fixed small window that is then
                        ' maximized. Every other type goes to the shell, which picks the program
                        ' registered for the extension.
                        If pType.ToUpper.Trim = "PDF" Then
                            pdfReader.FormTop = 1
                            pdfReader.FormLeft = 1
                            pdfReader.FormWidth = 500
                            pdfReader.FormHeight = 600
                            pdfReader.MaximizeWindow = True

                            pdfReader.ShowPDFFile(pDocID + "." + pType, TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser + "\temp\", modGlobal.UseQSSPDFReader)
                        Else
                            ShellExecuteA(Me.Handle, "open", pFilePath, "", "", 1)
                        End If

                        ' Leaves without downloading, because the cached copy was used.
                        Exit Sub
                    Else
                        'delete the file
                        IO.File.Delete(pFilePath)
                    End If

                End If
            Catch ex As Exception

            End Try
            'local copy file of retrieve above
            Dim fileData2 As RetrieveFileData
            ' Reached when no cached copy exists, when the user chose to overwrite, or when the
            ' cache checks above threw.
            fileData2 = New RetrieveFileData
            With fileData2
                .District = grdMain.GetCellValue(11, rowIdx).ToString()
                .DocID = grdMain.GetCellValue(1, rowIdx).ToString()
            End With

            ' The progress form is shown for this download. On failure nothing is opened, and no
            ' message is shown here.
            If RetrieveFile(fileData2, True) = True Then
                ' The saved name comes from the header the server sent (DocID code and file type),
                ' not from the grid cells that the cache check used.
                Dim tempPath As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser + "\temp\" + fileData2.FileName
                Dim tempSave As Boolean
                Try
                    ' Code page 28591 (ISO-8859-1) maps each character code 0 to 255 to the byte
                    ' of the same value, so content held as a string is written out as those byte
                    ' values. The writer is opened in append mode.
                    Dim w As New StreamWriter(tempPath, True, System.Text.Encoding.GetEncoding(28591))
                    w.Write(fileData2.FileAsString)
                    w.Close()
                    tempSave = True
                Catch slExp As Exception
                    tempSave = False
                End Try

                Try
                    ' If writing the file failed, nothing is opened and the user is not told.
                    If tempSave = True Then
                        If grdMain.GetCellValue(5, rowIdx).ToString.ToUpper.Trim = "PDF" Then
                            pdfReader.FormTop = 1
                            pdfReader.FormLeft = 1
                            pdfReader.FormWidth = 500
                            pdfReader.FormHeight = 600
                            pdfReader.MaximizeWindow = True

                            pdfReader.ShowPDFFile(fileData2.FileName, TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser + "\temp\", modGlobal.UseQSSPDFReader)
                        Else
                            ShellExecuteA(Me.Handle, "open", tempPath, "", "", 1)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes to the current row, which cannot change while frmUploadChgDesc is shown modally. Any
    ''' failure is ignored, and the next reload shows the server's value anyway.
    ''' </summary>
    Private Sub DescriptionChanged(ByVal NewDesc As String)
        Try
            grdMain.SetCellValue(4, grdMain.GetCurrentRow, NewDesc)
        Catch ex As Exception


        End Try
    End Sub


    ''' <summary>
    ''' Runs after an upload or attachment change dialog reports a new attachment. The form is
    ''' disabled around the blocking reload, as in mnuRefresh_Click.
    ''' </summary>
    Private Sub AttachmentAdded()
        Try
            Me.Enabled = False

            RefreshData()

        Catch ex As Exception


        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Traditional rows are refused. For a super user on a row already flagged deleted (column 12 =
    ''' Y), it asks for confirmation and sends a permanent delete, and answering No cancels. Every
    ''' other case sends a plain delete with no confirmation. The list is reloaded afterwards in
    ''' every case that reaches the server.
    ''' </summary>
    Private Sub DeleteSelectedFile()
        'make sure this is not a traditional attachment
        Try
            Dim pAppID As String = grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString()
            If pAppID = "*PO" Or pAppID = "*REQ" Then
                MsgBox("Traditional files can only be deleted from the Traditional Attachment screen under the options menu.", MsgBoxStyle.OkOnly, "Attachments")
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        Dim permDelete As Boolean = False

        ' If the security check throws, permDelete stays False and a plain delete is still sent.
        Try
            If UserSecurityManager.USERSEC_ATCHSU.SuperUser = True Then
                Dim pAllowUnDelete As String = ""
                Try
                    pAllowUnDelete = grdMain.GetCellValue(12, grdMain.GetCurrentRow).ToString()
                Catch ex As Exception

                End Try

                If pAllowUnDelete = "Y" Then
                    If MsgBox("Are you sure you want to permanently delete this attachment?", MsgBoxStyle.YesNo, "Attachments") = MsgBoxResult.Yes Then
                        permDelete = True
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        Dim delData As DeleteFileData = New DeleteFileData
        With delData
            ' With PermanentlyDelete set, DeleteFileData.ToString puts Y at position 10; otherwise
            ' that position stays blank.
            .DocID = grdMain.GetCellValue(1, grdMain.GetCurrentRow).ToString()
            If permDelete = True Then
                .PermanentlyDelete = True
            End If
        End With


        If DeleteFile(delData) = False Then
            MsgBox(holdDBError, MsgBoxStyle.OkOnly, "View Attachments")
        End If
        ' RefreshData calls RefreshCallingScreen itself, so listeners see RecordsChanged twice per
        ' delete.
        RefreshData()
        RefreshCallingScreen()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the server using the numbers stored by GetAttachmentData. It creates
    ''' a new lookup object, adds the traditional rows, then makes up to three CheckForAttachments
    ''' calls (PO, PM, REQ) that all append into the same dataset. Each call is made only when its
    ''' number is neither blank nor 000000 and the matching _USERSEC_ATTACH viewable flag is True.
    ''' An exception skips the rest, including rebinding, so the grid keeps the old rows.
    ''' </summary>
    Private Sub RefreshData()
        Try
            _holdLookupData = Nothing
            _holdLookupData = New AttachmentLookupData

            ' The year passed here is the third and fourth characters of the full year held in
            ' _Year.
            _TraditionalAttachements = GlobalServerCalls.GetAttachments(mySocket, _District, Mid(_Year, 3, 2), _ReqNum, _PONum)

            _holdLookupData.AddTraditionalAttachmentToDataset(_TraditionalAttachements)

            If _PONum.Trim() <> "" AndAlso _PONum <> "000000" Then

                If _USERSEC_ATTACH.POVeiwable = True Then
                    ' The DocumentType set here becomes the gDocType of every row this lookup
                    ' returns, because AddAttachmentToDataset copies it from this object, not from
                    ' the record.
                    With _holdLookupData
                        .District = _District
                        .Year = _Year
                        .AppID = "APY"
                        .DocumentType = "PO"
                        .Key = _PONum
                    End With
                    ' Cleared so that the check below reflects only this lookup, not the one
                    ' before it.
                    _FileRecieved = False
                    CheckForAttachments(_holdLookupData)
                    If _FileRecieved = True Then
                        _POHasFiles = True
                    End If
                End If

                If _USERSEC_ATTACH.PMVeiwable = True Then
                    'put in check to see if PM is attached
                    With _holdLookupData
                        .District = _District
                        .Year = _Year
                        .AppID = "APY"
                        ' PM attachments are looked up under the PO number with their own document
                        ' type.
                        .DocumentType = "PM"
                        .Key = _PONum
                    End With
                    _FileRecieved = False
                    CheckForAttachments(_holdLookupData)
                    If _FileRecieved = True Then
                        _PMHasFiles = True
                    End If
                End If
            End If


            If _ReqNum.Trim() <> "" AndAlso _ReqNum <> "000000" Then

                If _USERSEC_ATTACH.ReqVeiwable = True Then
                    With _holdLookupData
                        .District = _District
                        .Year = _Year
                        .AppID = "APY"
                        .DocumentType = "REQ"
                        .Key = _ReqNum
                    End With
                    _FileRecieved = False
                    CheckForAttachments(_holdLookupData)
                    If _FileRecieved = True Then
                        _ReqHasFiles = True
                    End If
                End If
            End If

            ' Rebinding is needed because _holdLookupData is now a new object with a new dataset;
            ' the binding source would otherwise still point at the old one.
            _AttachmentsBindingSource.DataSource = _holdLookupData.Attachment_DataSet
            _AttachmentsBindingSource.DataMember = "Table1"

            grdMain.DataSource = _AttachmentsBindingSource
            grdMain.ReadOnly = True

            ' Tells the owner which document types still have rows after the reload.
            RefreshCallingScreen()

            EnableDisableFields()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans the trimmed column 0 of every grid row and raises RecordsChanged with what it found. A
    ''' failed read stops the scan, but the event is still raised with the flags found so far. An
    ''' empty grid raises (False, False).
    ''' </summary>
    Private Sub RefreshCallingScreen()
        Try
            Dim pHasPO As Boolean = False
            Dim pHasRQ As Boolean = False
            Dim rowIdx As Integer

            Try
                For rowIdx = 0 To grdMain.RowCount - 1
                    Dim pType As String = grdMain.GetCellValue(0, rowIdx).ToString().Trim()
                    If pType = "PO" Or pType = "*PO" Then
                        pHasPO = True
                    End If
                    If pType = "REQ" Or pType = "*REQ" Then
                        pHasRQ = True
                    End If
                Next
            Catch ex As Exception

            End Try
            RaiseEvent RecordsChanged(pHasPO, pHasRQ)
        Catch e As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Sets the numbers, district and year this form works on, clears the three HasFiles flags and
    ''' loads the lookup data. It does not touch the grid: Load binds _holdLookupData through
    ''' BindDataToGrid, so callers fill the data first and then show the form. Here pYear goes to
    ''' GetAttachments unchanged, while RefreshData passes two characters of the full year.
    ''' </summary>
    Public Sub GetAttachmentData(ByVal pMode As FormMode, ByVal pReqNumber As String, ByVal pPONumber As String, ByVal pDistrict As String, ByVal pYear As String)
        _FormMode = pMode
        _PONum = pPONumber
        _ReqNum = pReqNumber

        _District = pDistrict
        ' _Year keeps the full year form, used in every lookup request and in RefreshData.
        _Year = getFullYear(pYear)
        _PMHasFiles = False
        _POHasFiles = False
        _ReqHasFiles = False

        'get the attachment data from the server
        Try
            ' Replacing the object gives a fresh, empty Table1, so rows from an earlier call are
            ' not carried over.
            _holdLookupData = Nothing
            _holdLookupData = New AttachmentLookupData

            _TraditionalAttachements = GlobalServerCalls.GetAttachments(mySocket, pDistrict, pYear, pReqNumber, pPONumber)
            ' Traditional rows are added first, so they appear above the server rows in the grid's
            ' unsorted order.
            _holdLookupData.AddTraditionalAttachmentToDataset(_TraditionalAttachements)


            If _PONum.Trim() <> "" AndAlso _PONum <> "000000" Then

                If _USERSEC_ATTACH.POVeiwable = True Then
                    With _holdLookupData
                        .District = pDistrict
                        .Year = getFullYear(pYear)
                        .AppID = "APY"
                        .DocumentType = "PO"
                        .Key = _PONum
                    End With
                    _FileRecieved = False
                    ' The return value is ignored; _FileRecieved, set by the reply parser, decides
                    ' the flag.
                    CheckForAttachments(_holdLookupData)
                    If _FileRecieved = True Then
                        _POHasFiles = True
                    End If
                End If

                If _USERSEC_ATTACH.PMVeiwable = True Then
                    'put in check to see if PM is attached
                    With _holdLookupData
                        .District = pDistrict
                        .Year = getFullYear(pYear)
                        .AppID = "APY"
                        .DocumentType = "PM"
                        .Key = _PONum
                    End With
                    _FileRecieved = False
                    CheckForAttachments(_holdLookupData)
                    If _FileRecieved = True Then
                        _PMHasFiles = True
                    End If
                End If
            End If


            If _ReqNum.Trim() <> "" AndAlso _ReqNum <> "000000" Then

                If _USERSEC_ATTACH.ReqVeiwable = True Then
                    With _holdLookupData
                        .District = pDistrict
                        .Year = getFullYear(pYear)
                        .AppID = "APY"
                        .DocumentType = "REQ"
                        .Key = _ReqNum
                    End With
                    _FileRecieved = False
                    CheckForAttachments(_holdLookupData)
                    If _FileRecieved = True Then
                        _ReqHasFiles = True
                    End If

                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Columns are added in a fixed order, and other methods read cells by position through
    ''' GetCellValue: 0 DocType, 1 DocID, 4 Description, 5 FileType, 11 District, 12 Deleted. Adding
    ''' or moving a column here shifts those indices.
    ''' </summary>
    Private Sub FormatMainGrid()
        Dim grd As TELTANORSystem.GUI.Controls.TELTANORGridNET

        'Add all of the columns which will be shown in the grid
        With Me.grdMain

            ' With generation off, only these thirteen columns appear, each filled from the
            ' dataset column named in its DataPropertyName.
            .AutoGenerateColumns = False
            .AutoTabInReadOnlyCell = True
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)

            .Editable = True

            ' Left editable during setup. BindDataToGrid and RefreshData set ReadOnly to True
            ' after binding.
            .ReadOnly = False
            .AllowUserToOrderColumns = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .Columns.Add("DocType", "DocType")
            .Columns("DocType").HeaderText = "Doc Type"
            .Columns("DocType").Width = 40
            .Columns("DocType").ReadOnly = True
            .Columns("DocType").Visible = True
            .Columns("DocType").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocType").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocType").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocType").DataPropertyName = "gDocType"

            .Columns.Add("DocID", "DocID")
            .Columns("DocID").HeaderText = "Doc ID"
            .Columns("DocID").Width = 90
            .Columns("DocID").ReadOnly = True
            .Columns("DocID").Visible = True
            .Columns("DocID").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocID").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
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
            ' Key is bound but hidden; for traditional rows it holds the attachment path.
            .Columns("Key").Visible = False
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

            .Columns.Add("District", "District")
            .Columns("District").HeaderText = "Dist"
            .Columns("District").Width = 40
            .Columns("District").ReadOnly = True
            .Columns("District").Visible = True
            .Columns("District").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("District").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("District").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("District").DataPropertyName = "gDistrict"


            .Columns.Add("Deleted", "Deleted")
            .Columns("Deleted").HeaderText = "Deleted"
            .Columns("Deleted").Width = 65
            .Columns("Deleted").ReadOnly = True

            ' Only super users see the Deleted column. For other users, AddAttachmentToDataset
            ' already drops deleted records, so the column would be empty.
            If UserSecurityManager.USERSEC_ATCHSU.SuperUser = True Then
                .Columns("Deleted").Visible = True
            Else
                .Columns("Deleted").Visible = False
            End If

            .Columns("Deleted").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Deleted").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Deleted").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Deleted").DataPropertyName = "gDeleted"

        End With

        grd = grdMain
        ' Saved layouts are applied after the columns exist, using the same key that FormClosing
        ' saves under.
        TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grd, True, True, False, "frmViewFilesQuickGrid")
        grdMain = grd
    End Sub


    Private Sub DisplayStatus(ByVal msg As String)

        ' Writes to the form's status strip. RetrieveFile and DeleteFile use it to show and then
        ' clear a busy message.
        TELTANORNetBase.TELTANORStatusStripManager.setStatusMessage(Me, msg)

    End Sub


    ''' <summary>
    ''' The display buttons need at least one row. The upload buttons follow the view-only flag for
    ''' the form mode. Row buttons follow the current row's DocType: PO and REQ rows are governed by
    ''' POViewOnly or ReqViewOnly, while *PO, *REQ, PM and any other type disable delete, undelete,
    ''' change description and change URL. Undelete is shown and enabled only for super users.
    ''' </summary>
    Private Sub EnableDisableFields()
        If grdMain.RowCount < 1 Then
            mnuDisplayFile.Enabled = False
            tsbDisplayFile.Enabled = False

        Else
            mnuDisplayFile.Enabled = True
            tsbDisplayFile.Enabled = True

        End If

        If _FormMode = FormMode.PurchaseOrder Then
            If _USERSEC_ATTACH.POViewOnly Then
                mnuImport.Enabled = False
                tsbImport.Enabled = False
                mnuURL.Enabled = False
                tsbURL.Enabled = False
            Else
                mnuImport.Enabled = True
                tsbImport.Enabled = True
                mnuURL.Enabled = True
                tsbURL.Enabled = True
            End If
        Else
            If _USERSEC_ATTACH.ReqViewOnly Then
                mnuImport.Enabled = False
                tsbImport.Enabled = False
                mnuURL.Enabled = False
                tsbURL.Enabled = False
            Else
                mnuImport.Enabled = True
                tsbImport.Enabled = True
                mnuURL.Enabled = True
                tsbURL.Enabled = True
            End If

        End If

        'only show undelete if it is a super user
        If UserSecurityManager.USERSEC_ATCHSU.SuperUser = True Then
            mnuUnDelete.Visible = True
            tsbUnDelete.Visible = True
        Else
            mnuUnDelete.Visible = False
            tsbUnDelete.Visible = False
        End If

        Try
            ' With no rows there is no current row to read, so every row action is turned off
            ' before any cell access.
            If Me.grdMain.RowCount < 1 Then
                mnuUnDelete.Enabled = False
                tsbUnDelete.Enabled = False
                mnuDelete.Enabled = False
                tsbDelete.Enabled = False
                mnuChangeURL.Enabled = False
                tsbChangeURL.Enabled = False
                mnuChangeDesc.Enabled = False
                tsbChangeDesc.Enabled = False
            Else


                ' Example: a REQ row with FileType URL, ReqViewOnly False and a user who is not a
                ' super user enables Delete, Change Description and Change URL, and leaves
                ' Undelete disabled.
                Select Case Me.grdMain.GetCellValue(0, Me.grdMain.GetCurrentRow).ToString.Trim()
                    Case "REQ"
                        If _USERSEC_ATTACH.ReqViewOnly Then
                            mnuUnDelete.Enabled = False
                            tsbUnDelete.Enabled = False
                            mnuDelete.Enabled = False
                            tsbDelete.Enabled = False
                            mnuChangeDesc.Enabled = False
                            tsbChangeDesc.Enabled = False
                        Else
                            If UserSecurityManager.USERSEC_ATCHSU.SuperUser = True Then
                                mnuUnDelete.Enabled = True
                                tsbUnDelete.Enabled = True
                            Else
                                mnuUnDelete.Enabled = False
                                tsbUnDelete.Enabled = False
                            End If
                            mnuDelete.Enabled = True
                            tsbDelete.Enabled = True
                            mnuChangeDesc.Enabled = True
                            tsbChangeDesc.Enabled = True
                        End If
                        If Me.grdMain.GetCellValue(5, Me.grdMain.GetCurrentRow).ToString.Trim() = "URL" Then
                            If _USERSEC_ATTACH.ReqViewOnly Then
                                mnuChangeURL.Enabled = False
                                tsbChangeURL.Enabled = False
                            Else
                                mnuChangeURL.Enabled = True
                                tsbChangeURL.Enabled = True
                            End If
                        Else
                            mnuChangeURL.Enabled = False
                            tsbChangeURL.Enabled = False
                        End If

                    Case "PO"
                        If _USERSEC_ATTACH.POViewOnly Then
                            mnuUnDelete.Enabled = False
                            tsbUnDelete.Enabled = False
                            mnuDelete.Enabled = False
                            tsbDelete.Enabled = False
                            mnuChangeDesc.Enabled = False
                            tsbChangeDesc.Enabled = False
                        Else
                            If UserSecurityManager.USERSEC_ATCHSU.SuperUser = True Then
                                mnuUnDelete.Enabled = True
                                tsbUnDelete.Enabled = True
                            Else
                                mnuUnDelete.Enabled = False
                                tsbUnDelete.Enabled = False
                            End If
                            mnuDelete.Enabled = True
                            tsbDelete.Enabled = True
                            mnuChangeDesc.Enabled = True
                            tsbChangeDesc.Enabled = True
                        End If
                        If Me.grdMain.GetCellValue(5, Me.grdMain.GetCurrentRow).ToString.Trim() = "URL" Then
                            If _USERSEC_ATTACH.POViewOnly Then
                                mnuChangeURL.Enabled = False
                                tsbChangeURL.Enabled = False
                            Else
                                mnuChangeURL.Enabled = True
                                tsbChangeURL.Enabled = True
                            End If
                        Else
                            mnuChangeURL.Enabled = False
                            tsbChangeURL.Enabled = False
                        End If

                    ' PM rows also land here, so they can be opened but not changed from this
                    ' form.
                    Case Else
                        mnuUnDelete.Enabled = False
                        tsbUnDelete.Enabled = False
                        mnuDelete.Enabled = False
                        tsbDelete.Enabled = False
                        mnuChangeDesc.Enabled = False
                        tsbChangeDesc.Enabled = False
                        mnuChangeURL.Enabled = False
                        tsbChangeURL.Enabled = False

                End Select

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Menu items and their toolbar twins are given the same named icon, each converted from an
    ''' icon to a bitmap.
    ''' </summary>
    Private Sub SetupIcons()
        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()

        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap()
        mnuDisplayFile.ToolTipText = "Display File"
        mnuDisplayFile.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDOC24").ToBitmap()
        mnuDelete.ToolTipText = "Delete File"
        mnuDelete.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap()
        mnuUnDelete.ToolTipText = "UnDelete File"
        mnuUnDelete.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWIZARD24").ToBitmap()

        mnuImport.ToolTipText = "Upload File"
        mnuImport.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoQUICKADD24").ToBitmap()
        mnuURL.ToolTipText = "Upload Attachment"
        mnuURL.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWORLD24").ToBitmap()
        mnuRefresh.ToolTipText = "Refresh"
        mnuRefresh.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap()

        mnuChangeURL.ToolTipText = "Change Attachment"
        mnuChangeURL.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap()
        mnuChangeDesc.ToolTipText = "Change Description"
        mnuChangeDesc.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoHEADING124").ToBitmap()

        tsbChangeDesc.ToolTipText = "Change Description [F7]"
        tsbChangeDesc.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoHEADING124").ToBitmap()
        tsbImport.ToolTipText = "Upload File"
        tsbImport.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoQUICKADD24").ToBitmap()
        tsbURL.ToolTipText = "Upload URL"
        tsbURL.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWORLD24").ToBitmap()
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap()

        tsbDisplayFile.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDOC24").ToBitmap()
        tsbDisplayFile.ToolTipText = "Display File [Alt + F11]"
        tsbDelete.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap()
        tsbDelete.ToolTipText = "Delete File [Ctrl + F8]"

        tsbUnDelete.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWIZARD24").ToBitmap()
        tsbUnDelete.ToolTipText = "Undelete File [Ctrl + Shift + F8]"

        tsbRefresh.ToolTipText = "Refresh [F3]"
        tsbRefresh.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap()
        tsbChangeURL.ToolTipText = "Change Attachment [F6]"
        tsbChangeURL.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap()

    End Sub

    Private Sub setupFormCaption()
        Try
            ' If CurrentDistRecord.Name cannot be read, the Catch sets the same caption with NO
            ' NAME in place of the district name.
            TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "Manage Attachments", TELTANORNetBase.TELTANORClass.UserDiNo + " - " + CurrentDistRecord.Name, "TELTANOR/OASIS")
        Catch ex As Exception
            TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "Manage Attachments", TELTANORNetBase.TELTANORClass.UserDiNo + " - NO NAME", "TELTANOR/OASIS")
        End Try
    End Sub


    ''' <summary>
    ''' Serves as both the lookup request and the result holder. Its public fields become the
    ''' 113-character request string through ToString, and the returned records are parsed into
    ''' Table1 of its dataset.
    ''' </summary>
    Public Class AttachmentLookupData
        Public District As String = ""
        Public Year As String = ""
        Public AppID As String = ""
        Public DocumentType As String = ""
        Public Key As String = ""
        Public FileType As String = ""
        ''' <summary>
        ''' ZERO_DATE means no date filter; ToString then leaves the date positions blank.
        ''' </summary>
        Public StartUploadDate As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        Public EndUploadDate As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE

        Private _Attachment_DataSet As New System.Data.DataSet

        Public Sub New()
            SetupDataSetForAttachmentRecords()
        End Sub

        Public Property Attachment_DataSet() As DataSet
            Get
                Return _Attachment_DataSet
            End Get
            Set(ByVal Value As DataSet)
                _Attachment_DataSet = Value
            End Set
        End Property


        ''' <summary>
        ''' The table is created without a name, so the DataSet names it Table1, the name every
        ''' reader uses. All thirteen columns are strings, in the same order as the grid columns,
        ''' and named to match the grid's DataPropertyName values. If setup throws, the dataset
        ''' becomes Nothing and later adds fail inside their own Catch.
        ''' </summary>
        Private Sub SetupDataSetForAttachmentRecords()
            Dim myTable As System.Data.DataTable = New System.Data.DataTable
            Try
                _Attachment_DataSet = New DataSet
                Dim myColumn As DataColumn
                myColumn = New DataColumn
                myColumn.ColumnName = "gDocType"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)

                myColumn = New DataColumn
                myColumn.ColumnName = "gDocID"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gDocDate"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gKey"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gDescription"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gFileType"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gUploadDate"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gTimesViewed"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gLastUser"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gLastUserDate"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gLastUserTime"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gDistrict"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)
                myColumn = New DataColumn
                myColumn.ColumnName = "gDeleted"
                myColumn.DataType = System.Type.GetType("System.String")
                myTable.Columns.Add(myColumn)

                myTable.AcceptChanges()
                _Attachment_DataSet.Tables.Add(myTable)
            Catch ex As Exception
                _Attachment_DataSet = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Adds at most one *PO row and one *REQ row. The leading asterisk is what the display,
        ''' delete and undelete code tests for. Only the first comment entry is used as the
        ''' description, and DocID is the literal Traditional.
        ''' </summary>
        Public Sub AddTraditionalAttachmentToDataset(ByRef pData As GlobalServerCalls.AttachmentData)
            Try
                If pData.POHasAttachment Then
                    Dim myRow As DataRow = Me._Attachment_DataSet.Tables("Table1").NewRow
                    myRow("gDocType") = "*PO"
                    myRow("gDocID") = "Traditional"
                    myRow("gKey") = pData.POAttachmentPath
                    myRow("gDescription") = pData.POAttachmentComment(0)
                    Me._Attachment_DataSet.Tables("Table1").Rows.Add(myRow)
                End If
                If pData.ReqHasAttachment Then
                    Dim myRow As DataRow = Me._Attachment_DataSet.Tables("Table1").NewRow
                    myRow("gDocType") = "*REQ"
                    myRow("gDocID") = "Traditional"
                    myRow("gKey") = pData.ReqAttachmentPath
                    myRow("gDescription") = pData.ReqAttachmentComment(0)
                    Me._Attachment_DataSet.Tables("Table1").Rows.Add(myRow)
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Parses one fixed-width server record by 1-based Mid positions: DocID 1-9, DocDate 10-19,
        ''' Key 20-39, Description 40-99, FileType 100-103, UploadDate 104-113, TimesViewed 114-117,
        ''' LastUser 118-147, LastUserDate 148-157, LastUserTime 158-162, District 163-165, Deleted
        ''' flag 166. Each field is trimmed. Mid returns an empty string past the end of its input,
        ''' so a short record gives empty trailing fields.
        ''' </summary>
        Public Sub AddAttachmentToDataset(ByVal pData As String)
            Try
                ' Records flagged deleted are dropped for users who are not super users, so those
                ' users never see them in the grid.
                If UserSecurityManager.USERSEC_ATCHSU.SuperUser = False Then
                    If Mid(pData, 166, 1).Trim = "Y" Then
                        Exit Sub
                    End If
                End If
                Dim myRow As DataRow = Me._Attachment_DataSet.Tables("Table1").NewRow
                ' The document type is not in the record; it comes from the DocumentType the
                ' caller set on this object before the lookup.
                myRow("gDocType") = DocumentType.Trim
                myRow("gDocID") = Mid(pData, 1, 9).Trim
                myRow("gDocDate") = Mid(pData, 10, 10).Trim
                myRow("gKey") = Mid(pData, 20, 20).Trim
                myRow("gDescription") = Mid(pData, 40, 60).Trim
                myRow("gFileType") = Mid(pData, 100, 4).Trim
                myRow("gUploadDate") = Mid(pData, 104, 10).Trim
                myRow("gTimesViewed") = Mid(pData, 114, 4).Trim
                myRow("gLastUser") = Mid(pData, 118, 30).Trim
                myRow("gLastUserDate") = Mid(pData, 148, 10).Trim
                myRow("gLastUserTime") = Mid(pData, 158, 5).Trim
                myRow("gDistrict") = Mid(pData, 163, 3).Trim
                myRow("gDeleted") = Mid(pData, 166, 1).Trim

                Me._Attachment_DataSet.Tables("Table1").Rows.Add(myRow)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Builds the 113-character request: District at 1-3, Year at 4-7, AppID at 8-13,
        ''' DocumentType at 14-19, Key at 20-39, FileType at 40-43, start and end upload dates at
        ''' 44-53 and 54-63, and blanks after that. The Mid statement overwrites in place and never
        ''' changes the length, so longer values are cut. For example, District 7, AppID APY and
        ''' DocumentType PO give 007, APY followed by three spaces, and PO followed by four spaces.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Result As String = ""
            Try
                Result = Result.PadRight(113, " "c)
                Mid(Result, 1, 3) = District.PadLeft(3, "0"c)

                Mid(Result, 4, 4) = Year
                Mid(Result, 8, 6) = AppID.PadRight(6, " "c)
                Mid(Result, 14, 6) = DocumentType.PadRight(6, " "c)
                Mid(Result, 20, 20) = Key.PadRight(20, " "c)
                Mid(Result, 40, 4) = FileType.PadRight(4, " "c)
                If isZeroDate(StartUploadDate) = False Then
                    Mid(Result, 44, 10) = getMMDDYYYYDateFromDate(StartUploadDate)
                End If
                If isZeroDate(EndUploadDate) = False Then
                    Mid(Result, 54, 10) = getMMDDYYYYDateFromDate(EndUploadDate)
                End If

            Catch ex As Exception

            End Try
            Return Result
        End Function
    End Class

    ''' <summary>
    ''' Holds the request for one file and the reply assembled from it. ToString gives the
    ''' 98-character request, AddHeaderInformation takes the first returned record, and
    ''' AddFileString collects the remaining records for FileAsString.
    ''' </summary>
    Public Class RetrieveFileData
        Public District As String = ""
        Public Year As String = ""
        Public DocID As String = ""
        Public AppID As String = ""
        Public RecordType As String = ""
        Public RecordKey As String = ""

        Private holdFileType As String = ""
        Private holdDocIDCode As String = ""
        Private holdFileSize As Integer = 0
        Private holdFileDesc As String = ""
        Private holdEstimate As Integer = 0
        Private holdRecords() As String = Nothing

        ''' <summary>
        ''' Built from header values, so it is meaningful only after AddHeaderInformation has run;
        ''' before that it is just a dot.
        ''' </summary>
        Public Function FileName() As String
            Return holdDocIDCode + "." + holdFileType
        End Function

        Public Property FileType() As String
            Get
                Return holdFileType
            End Get
            Set(ByVal value As String)
                holdFileType = value
            End Set
        End Property

        ''' <summary>
        ''' Joins the content chunks in arrival order. It returns an empty string when no content
        ''' records arrived.
        ''' </summary>
        Public Function FileAsString() As String
            Dim result As String
            If IsNothing(holdRecords) Then
                result = ""
            Else

                Dim final As System.Text.StringBuilder = New System.Text.StringBuilder
                Dim k As Integer
                For k = 0 To UBound(holdRecords)
                    final.Append(holdRecords(k))
                Next
                result = final.ToString

            End If
            Return result
        End Function

        Public Function PercentComplete(ByVal pRecCount As Integer) As Integer
            ' A header with a blank or zero record count shows no progress.
            If holdEstimate = 0 Then Return 0
            ' The division yields a Double, and the conversion to Integer rounds to nearest with
            ' ties to even. For example, 1 of 3 records gives 33.33 + 0.5 = 33.83, returned as 34,
            ' and 8 of 8 gives 100.5, returned as 100.
            Return pRecCount / holdEstimate * 100 + 0.5
        End Function
        ''' <summary>
        ''' The first call creates a one-element array. Each later call grows the array by one with
        ''' ReDim Preserve and stores the chunk at the new last index.
        ''' </summary>
        Public Sub AddFileString(ByVal pData As String)
            Try
                If IsNothing(holdRecords) Then
                    ReDim holdRecords(0)
                    holdRecords(0) = pData
                Else
                    Dim mNum As Integer = UBound(holdRecords) + 1
                    ReDim Preserve holdRecords(mNum)
                    holdRecords(mNum) = pData
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Header layout: file type 1-4, DocID code 5-13, file size 14-25, description 26-85,
        ''' record estimate 86-95. Size and estimate are converted from text; a blank or non-numeric
        ''' value throws inside its own Try and leaves the earlier value, which is 0 on a fresh
        ''' object.
        ''' </summary>
        Public Sub AddHeaderInformation(ByVal pData As String)
            Try
                holdFileType = Mid(pData, 1, 4).Trim
                ' A file type of PDFX is replaced with PDF followed by a space.
                If holdFileType = "PDFX" Then
                    holdFileType = "PDF "
                End If
                holdDocIDCode = Mid(pData, 5, 9).Trim
                Try
                    holdFileSize = Mid(pData, 14, 12).Trim
                Catch ex As Exception
                End Try
                holdFileDesc = Mid(pData, 26, 60).Trim
                Try
                    holdEstimate = Mid(pData, 86, 10).Trim
                Catch ex As Exception

                End Try

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Builds the 98-character request: District zero-padded to 3 at 1-3, Year at 4-7, DocID at
        ''' 8-16, AppID at 17-22, RecordType at 23-28 and RecordKey at 29-48, with blanks after
        ''' that. Fields left empty, as DisplaySelectedFile leaves everything except District and
        ''' DocID, stay as spaces.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Result As String = ""
            Try
                Result = Result.PadRight(98, " "c)
                Mid(Result, 1, 3) = District.PadLeft(3, "0"c)

                Mid(Result, 4, 4) = Year
                Mid(Result, 8, 9) = DocID.PadRight(9, " "c)
                Mid(Result, 17, 6) = AppID.PadRight(6, " "c)
                Mid(Result, 23, 6) = RecordType.PadRight(6, " "c)
                Mid(Result, 29, 20) = RecordKey.PadRight(20, " "c)

            Catch ex As Exception

            End Try
            Return Result
        End Function
    End Class

    ''' <summary>
    ''' Request for delete, permanent delete and undelete alike: a 30-character string with DocID at
    ''' 1-9 and Y flags at 10 and 11. For example, DocID 123 with PermanentlyDelete set gives 123,
    ''' six spaces, Y at position 10, then twenty blanks.
    ''' </summary>
    Public Class DeleteFileData
        Public DocID As String = ""
        Public PermanentlyDelete As Boolean = False
        Public UnDelete As Boolean = False
        Public Overrides Function ToString() As String
            Dim Result As String = ""
            Try
                Result = Result.PadRight(30, " "c)
                Mid(Result, 1, 9) = DocID.PadRight(9, " "c)
                If PermanentlyDelete = True Then
                    Mid(Result, 10, 1) = "Y"
                End If
                If UnDelete = True Then
                    Mid(Result, 11, 1) = "Y"
                End If

            Catch ex As Exception

            End Try
            Return Result
        End Function
    End Class

    ''' <summary>
    ''' Runs one lookup. It waits until no other request is in flight, marks itself busy, points the
    ''' shared callback at ProcessCheckForAttachments and HandleTimeout, sends the request built by
    ''' holdData.ToString, then spins with DoEvents until a handler clears _IsProcessing. It returns
    ''' hadDBError, so True here means failure, the opposite of RetrieveFile and DeleteFile.
    ''' </summary>
    Friend Function CheckForAttachments(ByRef holdData As AttachmentLookupData) As Boolean
        holdDBError = ""
        hadDBError = False
        holdAttachmentData = holdData
        Dim SendString As String = holdData.ToString
        ' The first wait lets a request already in progress finish before the shared callback is
        ' reset and given new handlers.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' Handlers are attached for the length of this call and removed after the wait, so this
        ' form's reply parsers are connected to the shared callback only while its own request
        ' runs.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy

        With mySocket
            .TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            ' ProcessCheckForAttachments reacts only to replies with command 14 and option 01, the
            ' same pair sent here.
            .CommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(.TaskInfo, "14", "01", "00", "N", SendString)
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' DoEvents keeps window messages flowing while waiting. The loop ends only when status 03,
        ' an error status or HandleTimeout sets _IsProcessing to False.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        Try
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
    ''' Statuses 01 and 02 keep the request open, 03 ends it, and 04 or any other status ends it as
    ''' an error with the reply text in holdDBError. For status 02 the reply holds numRecs records
    ''' of recLen characters each, cut with Mid starting at 1, 1 + recLen and so on; with recLen 166
    ''' and three records they start at 1, 167 and 333.
    ''' </summary>
    Private Sub ProcessCheckForAttachments(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "14" And MH.strOption = "01" Then
            Dim recLen As Integer = MH.strRec_Size
            Dim numRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01" 'Started
                    _IsProcessing = True
                Case "02" 'Finished
                    Dim x As Integer
                    Try
                        Dim y As Integer
                        _IsProcessing = True
                        y = 1
                        For x = 1 To numRecs
                            ' Set for every record, so any returned row marks this lookup as
                            ' having files. hadDBError is cleared per record as well.
                            _FileRecieved = True
                            holdAttachmentData.AddAttachmentToDataset(Mid(strInfo, y, recLen))
                            hadDBError = False
                            y = y + recLen
                        Next x

                    Catch ex As Exception

                    End Try
                Case "03"
                    _IsProcessing = False
                Case "04"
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

    ''' <summary>
    ''' Downloads one file. It resets the shared counters and the header flag, shows a fresh
    ''' progress form only when DisplayProgress is True, sends option 02 and waits the same way as
    ''' CheckForAttachments. The reply is collected in holdData through the Shared holdRetreiveData
    ''' reference, and the result is True when no error status or timeout was seen.
    ''' </summary>
    Friend Function RetrieveFile(ByRef holdData As RetrieveFileData, ByVal DisplayProgress As Boolean) As Boolean
        holdDBError = ""
        hadDBError = False
        holdRetreiveData = holdData
        numOfReturns = 0
        prevPercent = 0
        FirstReturn = True
        _frmProgress = Nothing
        _frmProgress = New frmProgress
        _frmProgress.SetFormCaption("Downloading File")
        If DisplayProgress = True Then
            _frmProgress.Show()
        End If
        ' Centering and the 0 percent update are applied even when the progress form stays hidden.
        _frmProgress.CenterForm(Me)
        _frmProgress.UpdateStatusPercent(0)
        DisplayStatus("Loading File...")

        Dim SendString As String = holdData.ToString
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy

        With mySocket
            .TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            .CommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(.TaskInfo, "14", "02", "00", "N", SendString)
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        ' Closed after the wait whether or not it was shown, and the status message is cleared.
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
        Return Not (hadDBError)
    End Function

    ''' <summary>
    ''' For status 02, the first record received in the exchange is the header and every later
    ''' record is content, including records in later 02 messages. The last record of each message
    ''' is handled differently: a header in that position is TrimEnd'ed, and for DOC, DOCX, XLS and
    ''' XLSX the last content record of each message loses its trailing spaces. Other file types
    ''' keep the padding of every record.
    ''' </summary>
    Private Sub ProcessRetrieveFile(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "14" And MH.strOption = "02" Then
            Dim recLen As Integer = MH.strRec_Size
            Dim numRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01" 'Started
                    _IsProcessing = True
                Case "02" 'Finished
                    Dim x As Integer
                    Try
                        Dim y As Integer
                        _IsProcessing = True
                        y = 1
                        For x = 1 To numRecs
                            If FirstReturn = True Then
                                If numRecs = x Then
                                    holdRetreiveData.AddHeaderInformation(Mid(strInfo, y, recLen).TrimEnd(" "c))
                                Else
                                    holdRetreiveData.AddHeaderInformation(Mid(strInfo, y, recLen))
                                End If
                                FirstReturn = False
                            Else
                                If numRecs = x Then
                                    'see if it is a Doc
                                    If holdRetreiveData.FileType = "DOC" OrElse holdRetreiveData.FileType = "DOCX" OrElse holdRetreiveData.FileType = "XLS" OrElse holdRetreiveData.FileType = "XLSX" Then
                                        holdRetreiveData.AddFileString(Mid(strInfo, y, recLen).TrimEnd(" "c))
                                        ' Jumps past the untrimmed append below, so the chunk is
                                        ' added only once.
                                        GoTo nxtRec
                                    End If

                                End If
                                holdRetreiveData.AddFileString(Mid(strInfo, y, recLen))
                            End If

nxtRec:
                            numOfReturns = numOfReturns + 1
                            ' numOfReturns counts the header too. The progress form is updated
                            ' only when the rounded percent differs from the last value sent.
                            If prevPercent <> holdRetreiveData.PercentComplete(numOfReturns) Then
                                _frmProgress.UpdateStatusPercent(holdRetreiveData.PercentComplete(numOfReturns))
                                prevPercent = holdRetreiveData.PercentComplete(numOfReturns)
                            End If

                            hadDBError = False
                            y = y + recLen
                        Next x

                    Catch ex As Exception

                    End Try
                Case "03"
                    _IsProcessing = False
                Case "04"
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

    ''' <summary>
    ''' Sends option 04 with the 30-character DeleteFileData string and waits the same way as the
    ''' other requests; it serves delete, permanent delete and undelete. It returns True when no
    ''' error status or timeout arrived.
    ''' </summary>
    Friend Function DeleteFile(ByRef holdData As DeleteFileData) As Boolean
        holdDBError = ""
        hadDBError = False

        DisplayStatus("Deleting File...")

        Dim SendString As String = holdData.ToString
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy

        With mySocket
            .TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            .CommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(.TaskInfo, "14", "04", "00", "N", SendString)
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        DisplayStatus("")

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile

        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Catch ex As Exception

        End Try
        Return Not (hadDBError)
    End Function

    ''' <summary>
    ''' Status 02 carries no rows here and only keeps the wait going. Only 03 ends with success,
    ''' while 04 or any other status ends with the reply text as the error.
    ''' </summary>
    Private Sub ProcessDeleteFile(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "14" And MH.strOption = "04" Then
            Dim recLen As Integer = MH.strRec_Size
            Dim numRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01" 'Started
                    _IsProcessing = True
                Case "02" 'Finished
                    Try
                        _IsProcessing = True

                    Catch ex As Exception

                    End Try
                Case "03"
                    _IsProcessing = False
                Case "04"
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

    ''' <summary>
    ''' All three requests register this handler, so it removes every reply parser, whichever one is
    ''' attached; RemoveHandler for a handler that is not attached leaves the event unchanged.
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
        ' Clearing the flag releases the wait loop of the request that timed out, which then
        ' returns a failure.
        _IsProcessing = False
        Try
            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try
    End Sub
End Class
