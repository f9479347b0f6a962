' Lets a user attach one file, or a URL reference, to a requisition or purchase order, and sends
' it to the server as fixed-width text records. The constructor stores the district, year,
' application and document keys, and Load fills the combos and then either opens the file picker
' or switches to URL entry. ImportFile reads the chosen file into _holdFileString, one character
' per byte, and SaveData copies that string and the form's fields into an AttachmentUpdateData.
' AttachemntUpdated then sends a Header record, Data records of up to fifty 132-character lines,
' and a Finalize record, each through UpdateAttachments. UpdateAttachments blocks on the
' _IsProcessing flag until ProcessUpdateAttachments or HandleTimeout clears it.
Imports System.Text
Imports System.IO
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Public Class frmUploadFileQuick

    Public Delegate Sub AttachmentAddedEventHandler()
    ''' <summary>
    ''' Raised from SaveData only after AttachemntUpdated returns True, just before the form closes,
    ''' so listeners never see a partial upload.
    ''' </summary>
    Public Event AttachmentAdded As AttachmentAddedEventHandler

    ''' <summary>
    ''' Holds one attachment's fields and turns them into one server record at a time. Mode selects
    ''' which record ToString builds, and AttachemntUpdated reuses the same instance for every
    ''' record of an upload.
    ''' </summary>
    Public Class AttachmentUpdateData
        Enum UpdateMode
            Header = 0
            Data = 1
            Finalize = 2
        End Enum
        Public District As String = ""
        Public Year As String = ""
        Public AppID As String = ""
        Public DocumentType As String = ""
        Public Key As String = ""
        Public Description As String = ""
        Public FileType As String = ""
        Public CompressedFlag As String = "Y"
        ''' <summary>
        ''' The whole payload: the file's bytes as one character each, or the typed URL text in URL
        ''' mode.
        ''' </summary>
        Public FileData As String = ""

        Public Mode As UpdateMode
        ''' <summary>
        ''' Number of 132-character lines currently packed into RecordValue. AttachemntUpdated
        ''' resets both after each Data record is sent.
        ''' </summary>
        Public RecordCount As Integer
        Public RecordValue As String

        ''' <summary>
        ''' Cuts FileData into 128-character pieces, and the last piece may be shorter. For a
        ''' 300-character FileData the pieces start at positions 1, 129 and 257, with lengths 128,
        ''' 128 and 44.
        ''' </summary>
        Public Function RecordAsArray() As String()
            Dim lvArray As String() = Nothing
            Dim lvLast As Integer = 1
            Dim lvRecord As Integer = -1
            ' When FileData is empty the loop never runs and the method returns Nothing.
            Dim lvEndPos As Integer = Len(FileData)

            Do While lvLast <= lvEndPos
                lvRecord = lvRecord + 1
                ReDim Preserve lvArray(lvRecord)
                ' A full piece is taken only when 128 characters remain after lvLast. Otherwise
                ' the rest, from lvLast to lvEndPos, is taken and lvLast moves past the end to
                ' stop the loop.
                If lvLast + 128 <= lvEndPos Then
                    lvArray(lvRecord) = Mid(FileData, lvLast, 128)
                    lvLast = lvLast + 128
                Else
                    lvArray(lvRecord) = Mid(FileData, lvLast, lvEndPos - lvLast + 1)
                    lvLast = lvEndPos + 1
                End If
            Loop

            Return lvArray
        End Function

        ''' <summary>
        ''' Builds the fixed-width record for the current Mode. The Mid$ statement overwrites at
        ''' most the stated width, so PadRight fills short values and longer values are cut to their
        ''' field.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim returnstring As String = ""

            If Me.Mode = UpdateMode.Header Then
                Try
                    ' Header layout is 201 characters: "H" at 1, district 2-4, year 5-8,
                    ' application 9-14, document type 15-20, key 21-40, description 41-100, file
                    ' type 101-104, flag 105. Everything else stays blank.
                    returnstring = returnstring.PadRight(201, " ")

                    Mid$(returnstring, 1, 1) = "H"
                    ' District is zero-filled on the left, so "7" becomes "007". Year is not
                    ' padded, so a shorter year leaves its remaining positions blank.
                    Mid$(returnstring, 2, 3) = District.PadLeft(3, "0")
                    Mid$(returnstring, 5, 4) = Year
                    Mid$(returnstring, 9, 6) = AppID.PadRight(6, " ")
                    Mid$(returnstring, 15, 6) = DocumentType.PadRight(6, " ")
                    Mid$(returnstring, 21, 20) = Key.PadRight(20, " ")
                    Mid$(returnstring, 41, 60) = Description.PadRight(60, " ")
                    Mid$(returnstring, 101, 4) = FileType.PadRight(4, " ")
                    Mid$(returnstring, 105, 1) = CompressedFlag.PadRight(1, " ")
                Catch ex As Exception
                End Try
            End If

            If Me.Mode = UpdateMode.Data Then
                Try
                    ' A Data record is 7168 characters: "D", then a two-digit line count at 2-3,
                    ' then RecordValue at 202 for 6600 characters, which is exactly 50 lines of
                    ' 132. Positions 4-201 stay blank.
                    returnstring = returnstring.PadRight(7168, " ")

                    Mid$(returnstring, 1, 1) = "D"
                    Mid$(returnstring, 2, 2) = RecordCount.ToString.PadLeft(2, "0")
                    Mid$(returnstring, 202, 6600) = RecordValue.PadRight(6600, " ")
                Catch ex As Exception
                End Try
            End If

            If Me.Mode = UpdateMode.Finalize Then
                Try
                    returnstring = returnstring.PadRight(201, " ")

                    ' The Finalize record carries only its "F" marker in 201 blank characters.
                    Mid$(returnstring, 1, 1) = "F"
                Catch ex As Exception
                End Try
            End If

            ' Any exception inside a branch is swallowed, so the string is returned as far as it
            ' was filled.
            Return returnstring
        End Function

    End Class

    ''' <summary>
    ''' Payload for the upload. Save is enabled only while it is non-blank.
    ''' </summary>
    Dim _holdFileString As String = ""
    ''' <summary>
    ''' Document ID taken from the server's most recent "02" reply and shown in the success message.
    ''' </summary>
    Dim _FileNumber As String = ""
    Dim _District As String = ""
    Dim _Year As String = ""
    Dim _AppID As String = ""
    Dim _OriginalDocType As String = ""
    Dim _PONum As String = ""
    Dim _REQNum As String = ""
    ''' <summary>
    ''' Set only by the seven-argument constructor. It switches the form from file upload to URL
    ''' reference entry.
    ''' </summary>
    Dim _URLMode As Boolean = False

    ''' <summary>
    ''' Stores the keys used for the Header record and for choosing which document types are
    ''' offered. No controls are filled until Load.
    ''' </summary>
    Public Sub New(pDistrict As String, pYear As String, pAppID As String, pDocType As String, pPONum As String, pREQNum As String)
        MyBase.New()
        InitializeComponent()
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        _District = pDistrict
        _Year = pYear
        _AppID = pAppID
        _OriginalDocType = pDocType
        _PONum = pPONum
        _REQNum = pREQNum

    End Sub

    ''' <summary>
    ''' Runs the six-argument constructor first, so all keys are stored before URL mode is set.
    ''' </summary>
    Public Sub New(pDistrict As String, pYear As String, pAppID As String, pDocType As String, pPONum As String, pREQNum As String, pURLMode As Boolean)
        Me.New(pDistrict, pYear, pAppID, pDocType, pPONum, pREQNum)
        _URLMode = pURLMode
    End Sub

    Private _SSManager As TELTANORStatusStripManager

    Private _InitialLoad As Boolean = False
    ''' <summary>
    ''' Setting Mode reconfigures the status strips and refreshes the buttons, but refreshes them
    ''' only while _InitialLoad is False.
    ''' </summary>
    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As TELTANOREnumerations.DATA_FORM_MODE)

            _Mode = value
            Try
                ' Before Load creates _SSManager it is Nothing, so this call throws and the empty
                ' Catch ignores it.
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.ReportDesign, Mode)
            Catch ex As Exception

            End Try

            'Setup the form display mode

            If Not _InitialLoad Then
                EnableDisableFields()
            End If
        End Set
    End Property

    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE

    ''' <summary>
    ''' Shared, so every instance of the form points at the same proxy taken from EntryPoint.
    ''' </summary>
    Private Shared mySocket As TELTANORSocketProxy

    ''' <summary>
    ''' LoadDropdowns must run before the URL branch sets cboFileType, and _SSManager is created
    ''' before settings and field states are applied.
    ''' </summary>
    Private Sub frmUploadFileQuick_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetupIcons()
        LoadDropdowns()
        setupFormCaption()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.ReportDesign, Mode)
        LoadSettings()

        EnableDisableFields()

        ' In URL mode the file-type list holds only "URL", so it is selected here and the payload
        ' comes from txtURL.
        If _URLMode Then
            lblFile.Text = "Reference :"
            lblType.Text = "Reference Type:"
            lblFileName.Visible = False
            txtURL.Visible = True
            cboFileType.SelectedValue = "URL"
        Else
            txtURL.Visible = False
            lblFileName.Visible = True
            ' The file picker opens at once. Cancelling it leaves _holdFileString empty, so Save
            ' stays disabled.
            ImportFile()
        End If

    End Sub
    Private Sub frmUploadFileQuick_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveSettings()
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        SaveData()
    End Sub
    Private Sub tsmImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click, tsbImport.Click
        ImportFile()
    End Sub

    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
    End Sub
    Private Sub txtURL_TextChanged(sender As Object, e As EventArgs) Handles txtURL.TextChanged
        ' In URL mode the typed text becomes the payload, so Save turns on as soon as it is
        ' non-blank.
        _holdFileString = txtURL.Text.ToString
        EnableDisableFields()
    End Sub
    ''' <summary>
    ''' Fills the file-type combo and the document-type combo from in-memory tables. Each half has
    ''' its own Try, so a failure in one still lets the other load.
    ''' </summary>
    Private Sub LoadDropdowns()
        Try
            Dim namesTable As New DataTable("holdDataSet")
            Dim newRow As DataRow

            namesTable.Columns.Add("Value", Type.GetType("System.String"))
            namesTable.Columns.Add("Description", Type.GetType("System.String"))

            If _URLMode Then
                newRow = namesTable.NewRow()
                newRow("Value") = "URL"
                newRow("Description") = "URL"
                namesTable.Rows.Add(newRow)

            Else

                ' A blank first row lets the combo start with no real type chosen.
                newRow = namesTable.NewRow()
                newRow("Value") = " "
                newRow("Description") = " "
                namesTable.Rows.Add(newRow)


                newRow = namesTable.NewRow()
                newRow("Value") = "PDF"
                newRow("Description") = "PDF"
                namesTable.Rows.Add(newRow)

                newRow = namesTable.NewRow()
                newRow("Value") = "JPG"
                newRow("Description") = "JPG"
                namesTable.Rows.Add(newRow)

                newRow = namesTable.NewRow()
                newRow("Value") = "XLS"
                newRow("Description") = "XLS"
                namesTable.Rows.Add(newRow)

                newRow = namesTable.NewRow()
                newRow("Value") = "XLSX"
                newRow("Description") = "XLSX"
                namesTable.Rows.Add(newRow)

                newRow = namesTable.NewRow()
                newRow("Value") = "DOC"
                newRow("Description") = "DOC"
                namesTable.Rows.Add(newRow)

                newRow = namesTable.NewRow()
                newRow("Value") = "DOCX"
                newRow("Description") = "DOCX"
                namesTable.Rows.Add(newRow)

                newRow = namesTable.NewRow()
                newRow("Value") = "TIF"
                newRow("Description") = "TIF"
                namesTable.Rows.Add(newRow)

                newRow = namesTable.NewRow()
                newRow("Value") = "TXT"
                newRow("Description") = "TXT"
                namesTable.Rows.Add(newRow)

            End If

            Dim sortfld As String = "Description"
            Dim srtord As String = " ASC"
            Dim sc As String = "{0} {1}"
            ' The sort uses the Description column, and the blank row sorts ahead of the letters,
            ' so it stays first.
            namesTable.DefaultView.Sort = String.Format(sc, sortfld, srtord)

            Me.cboFileType.DataSource = namesTable
            Me.cboFileType.DisplayMember = "Description"
            Me.cboFileType.ValueMember = "Value"
            ' Selecting the blank value makes SaveData refuse to save until a type is chosen or
            ' ImportFile sets one from the extension.
            Me.cboFileType.SelectedValue = " "

        Catch ex As Exception

        End Try

        Try
            Dim namesTable As New DataTable("holdDataSet")
            Dim newRow As DataRow

            namesTable.Columns.Add("Value", Type.GetType("System.String"))
            namesTable.Columns.Add("Description", Type.GetType("System.String"))


            Dim HasReq As Boolean = False
            Dim HasPO As Boolean = False

            ' Example: a REQ form with PO number "001234" and POViewOnly False offers both REQ and
            ' PO. With "000000" or a blank PO number it offers only REQ.
            If _OriginalDocType = "REQ" Then
                HasReq = True

                If _PONum.Trim <> "" AndAlso _PONum <> "000000" Then
                    If modGlobal._USERSEC_ATTACH.POViewOnly = False Then
                        HasPO = True
                    End If
                End If
            End If

            If _OriginalDocType = "PO" Then
                HasPO = True

                If _REQNum.Trim <> "" AndAlso _REQNum <> "000000" Then
                    If modGlobal._USERSEC_ATTACH.ReqViewOnly = False Then
                        HasReq = True
                    End If
                End If
            End If


            If HasReq = True Then
                newRow = namesTable.NewRow()
                newRow("Value") = "REQ"
                newRow("Description") = "REQ    - Requisition"
                namesTable.Rows.Add(newRow)
            End If

            If HasPO = True Then
                newRow = namesTable.NewRow()
                newRow("Value") = "PO"
                newRow("Description") = "PO     - Purchase Order"
                namesTable.Rows.Add(newRow)
            End If

            Dim sortfld As String = "Description"
            Dim srtord As String = " ASC"
            Dim sc As String = "{0} {1}"
            Try
                namesTable.DefaultView.Sort = String.Format(sc, sortfld, srtord)
            Catch ex As Exception

            End Try

            Me.cboDocType.DataSource = namesTable
            Me.cboDocType.DisplayMember = "Description"
            Me.cboDocType.ValueMember = "Value"

            ' The combo starts on the document type the form was opened for.
            If _OriginalDocType = "REQ" Then
                Me.cboDocType.SelectedValue = "REQ"
            Else
                Me.cboDocType.SelectedValue = "PO"
            End If


        Catch ex As Exception

        End Try
    End Sub
    Private Sub SaveSettings()
        Dim fForm As Form = Me
        SaveCustomSettings.SaveFormSettings(fForm, "")
    End Sub
    Private Sub LoadSettings()
        Dim fForm As Form = Me
        SaveCustomSettings.LoadFormSettings(fForm, 626, 298, "")

    End Sub
    ''' <summary>
    ''' Checks the inputs, builds the attachment record and runs the whole upload. The form is
    ''' disabled while it runs so the user cannot start a second save.
    ''' </summary>
    Private Sub SaveData()
        Try
            ' If no item is selected, SelectedValue is Nothing, ToString throws, and the outer
            ' Catch ends the save silently.
            If cboFileType.SelectedValue.ToString.Trim = "" Then
                MsgBox("A file type must be selected.", MsgBoxStyle.OkOnly, "Upload File")
                Exit Sub
            End If


            If txtDesc.Text.Trim = "" Then
                MsgBox("A description must be entered.", MsgBoxStyle.OkOnly, "Upload File")
                Exit Sub
            End If
            Me.Enabled = False


            Dim holdData As New frmUploadFileQuick.AttachmentUpdateData


            With holdData
                .District = _District
                .Year = _Year
                .AppID = _AppID
                .DocumentType = cboDocType.SelectedValue.ToString

                ' The key sent in the Header is the requisition number for REQ and the PO number
                ' otherwise.
                If .DocumentType.Trim = "REQ" Then
                    .Key = _REQNum
                Else
                    .Key = _PONum
                End If

                .Description = txtDesc.Text

                .FileType = cboFileType.SelectedValue.ToString
                .CompressedFlag = "Y"
                .FileData = _holdFileString
            End With

            ' On failure holdDBError holds the server's reply text or the timeout message set
            ' during the last UpdateAttachments call.
            If AttachemntUpdated(holdData) Then

                RaiseEvent AttachmentAdded()

                Me.Enabled = True

                Me.Close()

            Else
                Me.Enabled = True
                MsgBox(holdDBError, MsgBoxStyle.OkOnly, "Upload Attachment")

            End If


        Catch ex As Exception
        Finally
            ' Runs on every path, so the form is never left disabled.
            Me.Enabled = True
        End Try


    End Sub

    ''' <summary>
    ''' Lets the user pick one file, checks its size against the limit for the form's document type,
    ''' and loads it into _holdFileString. It also sets the file type and description from the file
    ''' name.
    ''' </summary>
    Private Sub ImportFile()
        Try
            lblFile.Text = "File :"
            lblFileName.Text = ""
            lblType.Text = "Document Type:"
            ' Cleared first, so an oversized or cancelled pick leaves no stale payload and Save is
            ' disabled afterwards.
            _holdFileString = ""

            Dim dlgFile As OpenFileDialog = OpenFileDialog1

            With dlgFile
                .CheckFileExists = True
                .ShowReadOnly = False
                .Multiselect = False
                .Filter = "Select File|*.DOC;*.DOCX;*.JPG;*.PDF;*.TIF;*.TXT;*.XLS;*.XLSX"
                .FilterIndex = 2
                .FileName = ""

                If .ShowDialog() = DialogResult.OK Then

                    Dim strm = .OpenFile

                    ' REQ forms use the requisition size limit, and every other document type uses
                    ' the PO limit. Each limit applies only when its Limited flag is set.
                    If _OriginalDocType = "REQ" Then
                        If UserSecurityManager.USERSEC_ATTFS.RQFileSizeLimited Then
                            If strm.Length > UserSecurityManager.USERSEC_ATTFS.RQFileSize Then
                                MsgBox("The file length exceeds the maximum allowed size.", MsgBoxStyle.OkOnly, "Upload Attachment")
                                GoTo EndImportFile
                            End If
                        End If
                    Else
                        If UserSecurityManager.USERSEC_ATTFS.POFileSizeLimited Then
                            If strm.Length > UserSecurityManager.USERSEC_ATTFS.POFileSize Then
                                MsgBox("The file length exceeds the maximum allowed size.", MsgBoxStyle.OkOnly, "Upload Attachment")
                                GoTo EndImportFile
                            End If
                        End If

                    End If


                    ' VB array bounds are inclusive, so Length - 1 gives exactly Length bytes.
                    Dim FileBytes(strm.Length - 1) As Byte
                    strm.Read(FileBytes, 0, strm.Length)

                    strm.Close()

                    _holdFileString = ByteArrayToString(FileBytes)
                    Dim FullFileName As String = ""

                    FullFileName = .FileName


                    lblFileName.Text = .FileName

                    ' For "C:\docs\report.pdf", LastIndexOf(".") is 14, so pos1 is 15 and Mid
                    ' takes 3 characters from position 16, giving "pdf", which is upper-cased to
                    ' select "PDF".
                    Dim pos1 As Integer = FullFileName.LastIndexOf(".") + 1
                    Dim fileextension As String = Mid(FullFileName, pos1 + 1, Len(FullFileName) - pos1).Trim

                    cboFileType.SelectedValue = fileextension.ToUpper

                    ' The same path gives pos2 = 8, so Mid starts at position 9 and returns
                    ' "report.pdf" as the default description.
                    Dim pos2 As Integer = FullFileName.LastIndexOf("\") + 1
                    Dim filename As String = Mid(FullFileName, pos2 + 1, Len(FullFileName) - pos2).Trim

                    txtDesc.Text = filename

                End If
            End With
        Catch ex As Exception
        End Try

' The size checks jump here, so the buttons are refreshed on every exit.
EndImportFile:
        EnableDisableFields()


    End Sub


    ''' <summary>
    ''' Convert a byte array to a ASCII string
    ''' </summary>
    ''' <param name="byteArray">Array of bytes to convert</param>
    ''' <returns>String of ASCII characters</returns>
    ''' <remarks></remarks>
    Private Shared Function ByteArrayToString(ByVal byteArray() As Byte) As String
        Try
            Dim byteCount As Integer = byteArray.Length

            If byteArray Is Nothing Then
                Return New String(CChar(Space(1)), byteCount)
            End If

            Dim stringBuilder As New Text.StringBuilder


            ' One character per byte, so the string length equals the file length and each
            ' 128-character piece holds 128 bytes. ChrW keeps bytes 128-255 as they are (Latin-1),
            ' whatever the code page.
            For Each byteValue As Byte In byteArray
                stringBuilder.Append(ChrW(byteValue))
            Next

            Return stringBuilder.ToString

        Catch ex As Exception
            ' The error is shown and then rethrown. When the call comes from ImportFile, its empty
            ' Catch absorbs it and the payload stays empty.
            MsgBox("Error in ByteArrayToString.  Class>BDEVOL and structure>D_ACCOUNT.  message>" + ex.Message.ToString + "<stacktrace>" + ex.StackTrace.ToString())
            Throw New ApplicationException("Error in ByteArrayToString.  Class>BDEVOL and structure>D_ACCOUNT.  message>" + ex.Message.ToString + "<stacktrace>" + ex.StackTrace.ToString())
        End Try

    End Function


    Private Sub DisplayStatus(ByVal msg As String)
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Save is enabled only when the payload is non-blank, so a file made only of whitespace
    ''' characters also leaves it off. The Import button and the Save caption follow URL mode.
    ''' </summary>
    Private Sub EnableDisableFields()

        If _holdFileString.Trim = "" Then
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        Else
            mnuSave.Enabled = True
            tsbSave.Enabled = True
        End If

        If _URLMode Then
            mnuImport.Visible = False
            tsbImport.Visible = False
            mnuSave.Text = "Attach Reference"
            tsbSave.Text = "Attach Reference"
        Else
            mnuImport.Visible = True
            tsbImport.Visible = True
            mnuSave.Text = "Upload File"
            tsbSave.Text = "Upload File"
        End If

    End Sub
    Private Sub SetupIcons()
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap


        mnuImport.ToolTipText = "Select File to Upload"
        mnuImport.Image = TELTANORGlobal.GetTELTANORIcon("icoQUICKADD24").ToBitmap
        mnuSave.ToolTipText = "Upload File"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap


        tsbImport.ToolTipText = "Select File to Upload"
        tsbImport.Image = TELTANORGlobal.GetTELTANORIcon("icoQUICKADD24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbSave.ToolTipText = "Upload File [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
    End Sub

    Private Sub setupFormCaption()
        Try
            TELTANORSystem.TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "Create Attachment", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & " - " & modGlobal.CurrentDistRecord.Name, "TELTANOR/OASIS")

        Catch ex As Exception
            TELTANORSystem.TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "Create Attachment", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & " - NO NAME", "TELTANOR/OASIS")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the visibility of the status-strip progress bar first and then its value, which is
    ''' 0-100 from AttachemntUpdated.
    ''' </summary>
    Private Sub UpdateProgressBar(ByVal Percent As Integer, ByVal ProgressBarOn As Boolean)
        If ProgressBarOn Then
            Me._SSManager.ProgressbarPanel.Visible = True
        Else
            Me._SSManager.ProgressbarPanel.Visible = False
        End If
        Me._SSManager.ProgressbarPanel.Value = Percent

    End Sub

    ''' <summary>
    ''' Sends the whole upload in order: Header, Data batches, Finalize. Any failed step returns
    ''' False at once, so no later records are sent.
    ''' </summary>
    Friend Function AttachemntUpdated(ByRef holdData As AttachmentUpdateData) As Boolean
        Try
            holdData.Mode = AttachmentUpdateData.UpdateMode.Header
            If Not UpdateAttachments(holdData) Then
                Return False
            End If

            DisplayStatus("Sending File...")
            UpdateProgressBar(0, True)

            holdData.Mode = AttachmentUpdateData.UpdateMode.Data
            ' Each 128-character piece becomes one 132-character line in a Data record.
            Dim fileDataArray As String() = holdData.RecordAsArray

            holdData.RecordCount = 0
            holdData.RecordValue = ""

            ' UBound is the last index, so 3 pieces give TotalLines = 2 and the loop runs 0 to 2.
            Dim TotalLines As Integer = UBound(fileDataArray)

            Dim lvOutputLine As String
            Dim linecount As String

            For CurrDataLine As Integer = 0 To TotalLines
                holdData.RecordCount += 1
                ' The first 4 characters give the piece's real length, zero-filled, so "0044"
                ' tells the server how much of the padded 128 is data.
                linecount = Len(fileDataArray(CurrDataLine)).ToString.PadLeft(4, "0")
                lvOutputLine = ""
                lvOutputLine = lvOutputLine.PadRight(132, " ")
                Mid$(lvOutputLine, 1, 4) = linecount
                Mid$(lvOutputLine, 5, 128) = fileDataArray(CurrDataLine).PadRight(128, " ")
                holdData.RecordValue += lvOutputLine
                ' Fifty lines fill the 6600-character RecordValue exactly, so a Data record is
                ' sent each time the batch is full.
                If holdData.RecordCount = 50 Then
                    ' With 120 pieces, TotalLines is 119 and the first batch goes at index 49,
                    ' giving 41 percent. A batch is sent only from index 49 on, so TotalLines is
                    ' never 0 here.
                    Dim percent As Integer = CInt(CurrDataLine / TotalLines * 100)
                    UpdateProgressBar(percent, True)
                    If Not UpdateAttachments(holdData) Then
                        Return False
                    End If
                    holdData.RecordCount = 0
                    holdData.RecordValue = ""
                End If
            Next

            ' Sends the last partial batch. When the piece count is a multiple of 50, RecordValue
            ' is empty and nothing extra is sent.
            If holdData.RecordValue.Trim <> "" Then
                If Not UpdateAttachments(holdData) Then
                    Return False
                End If
            End If

            holdData.Mode = AttachmentUpdateData.UpdateMode.Finalize
            If Not UpdateAttachments(holdData) Then
                Return False
            End If


            UpdateProgressBar(0, False)
            DisplayStatus("")

            ' _FileNumber holds the ID from the last "02" reply received during the upload.
            MsgBox("Attachment was added. DOC ID: " & _FileNumber, MsgBoxStyle.OkOnly, "Upload Attachment")

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Sends one record as server command "14"/"03" and waits until the reply sequence ends or
    ''' times out. It returns True unless a handler flagged an error.
    ''' </summary>
    Friend Function UpdateAttachments(ByRef holdData As AttachmentUpdateData) As Boolean
        holdDBError = ""
        hadDBError = False

        Dim myCommand As String
        myCommand = holdData.ToString

        ' Waits for any request already in flight, pumping messages so the socket callbacks can
        ' still run.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        ' The handlers are added for this request and removed after it, so repeated calls do not
        ' stack duplicate subscriptions.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments

        'Global notification when the processing queue has timed out.

        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim NewCommand As New TELTANORDataStructures.ServerCommandInfo(mySocket.TaskInfo, "14", "03", "00", "N", myCommand)
        With mySocket
            .CommandInfo = NewCommand
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for processing to end
        While _IsProcessing
            ' ProcessUpdateAttachments on status "03", "04" or another code, or HandleTimeout,
            ' clears the flag and ends this loop.
            Application.DoEvents()
        End While
        Try

            ' HandleTimeout may already have removed these handlers, so each removal has its own
            ' empty Catch.
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments
        Catch
        End Try

        Try

            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try

        Return (Not hadDBError)

    End Function
    ''' <summary>
    ''' Shared, so all open instances of this form read and reset the same error state.
    ''' </summary>
    Private Shared holdDBError As String = ""
    Private Shared hadDBError As Boolean = False

    ''' <summary>
    ''' Handles reply records only for command "14" option "03". It records success or failure and
    ''' clears _IsProcessing when the sequence ends.
    ''' </summary>
    Private Sub ProcessUpdateAttachments(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "14" And MH.strOption = "03" Then
            Dim RecSize As Integer = CInt(MH.strRec_Size)
            Dim NumRecs As Integer = CInt(MH.strNum_Recs)

            Select Case MH.strStatus
                Case "01"   'We have the beginning of a sequence
                    _IsProcessing = True

                Case "02"
                    'Complete record received which will be all or part of a record
                    _IsProcessing = True


                    Try
                        ' The document ID sits in the 9 characters starting at position 34 of the
                        ' reply. A shorter reply gives a shorter or empty value.
                        _FileNumber = Mid(strInfo, 34, 9)


                    Catch ex As Exception
                        _FileNumber = ""
                    End Try
                    hadDBError = False

                Case "03"
                    'End of sequence completed
                    _IsProcessing = False

                Case "04"
                    'End of sequence for the specific command from another user has the command in progress
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
                ' Any unknown status is treated as an error, and the reply text becomes the
                ' message SaveData shows.
                Case Else
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Called when the server does not answer in time. It unsubscribes both handlers, records the
    ''' error and releases the wait in UpdateAttachments.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try

            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments
        Catch
        End Try

        Try

            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try

        hadDBError = True
        holdDBError = "The server did not respond."
        ' Clearing the flag lets UpdateAttachments return, and it then returns False because
        ' hadDBError is set.
        _IsProcessing = False

        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try

    End Sub

End Class
