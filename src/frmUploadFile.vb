' Uploads one attachment, either a local file's bytes or a typed URL, to the server as a stream of
' fixed-width records. The user picks the district, year, application, document type, file type
' and compression flag from combo boxes filled in LoadDropdowns, and ImportFile reads the chosen
' file into _holdFileString at one character per byte. SaveData packs these choices into an
' AttachmentUpdateData, and AttachemntUpdated sends one header record, then data records of up to
' 50 chunks of 128 characters, then one finalize record. Each send goes through UpdateAttachments,
' which waits on the _IsProcessing flag until ProcessUpdateAttachments or HandleTimeout records
' the outcome in the shared error fields.
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase

Public Class frmUploadFile

#Region "DEFINES"
    ''' <summary>
    ''' Created in the Load handler, so it is Nothing until the form loads.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    Private _InitialLoad As Boolean = False
    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE
    ''' <summary>
    ''' Shared across all instances of this form and reassigned from EntryPoint._MySocketProxy on
    ''' every send.
    ''' </summary>
    Private Shared mySocket As TELTANORSocketProxy
    ''' <summary>
    ''' Holds the file contents at one character per byte, or in URL mode the typed URL text. While
    ''' it is blank, the save buttons stay disabled.
    ''' </summary>
    Private _holdFileString As String = ""
    Private _holdFileName As String = ""
    ''' <summary>
    ''' Document ID taken from the server's status 02 reply and shown after a successful upload.
    ''' </summary>
    Private _FileNumber As String = ""
    Private _URLMode As Boolean = False    'False --> normal mode, True --> Document Link is URL

    ''' <summary>
    ''' Shared error text and flag. Each UpdateAttachments call resets them, and the reply and
    ''' timeout handlers set them. SaveData shows holdDBError when an upload fails.
    ''' </summary>
    Private Shared holdDBError As String = ""
    Private Shared hadDBError As Boolean = False
#End Region

#Region " PROPERTIES "
    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = Value
            Try
                ' The Try absorbs this call when _SSManager is still Nothing, as it is before Load
                ' runs.
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Standard, Me.Mode)
            Catch ex As Exception
            End Try
            ' Unless _InitialLoad is True, setting the mode also refreshes the save and import
            ' buttons.
            If _InitialLoad = False Then
                EnableDisableFields()
            End If
        End Set
    End Property
#End Region

#Region " FORM METHODS "

    ''' <summary>
    ''' Carries the upload fields and formats them into the server's fixed-width records. Mode
    ''' chooses which of the three record layouts ToString builds.
    ''' </summary>
    Class AttachmentUpdateData
        Public District As String = ""
        Public Year As String = ""
        Public AppID As String = ""
        Public DocumentType As String = ""
        Public Key As String = ""
        Public Description As String = ""
        Public FileType As String = ""
        ''' <summary>
        ''' Defaults to Y, matching the default selection of the compressed combo box.
        ''' </summary>
        Public CompressedFlag As String = "Y"
        Public FileData As String = ""

        Public Mode As UpdateMode
        ''' <summary>
        ''' Number of chunk entries currently packed into RecordValue. It is between 1 and 50 when a
        ''' data record is sent.
        ''' </summary>
        Public RecordCount As Integer
        ''' <summary>
        ''' Concatenation of the 132-character chunk entries that AttachemntUpdated builds.
        ''' </summary>
        Public RecordValue As String

        Public Enum UpdateMode
            Header
            Data
            Finalize
        End Enum

        ''' <summary>
        ''' Splits FileData into 128-character pieces, with the last one possibly shorter. For 300
        ''' characters, tPos goes 1, 129, 257: the first two positions each take a full piece, then
        ''' 257 + 128 passes 300, so the last piece is Mid(257, 44). The result is pieces of 128,
        ''' 128 and 44. An empty FileData never enters the loop and returns Nothing.
        ''' </summary>
        Public Function RecordAsArray() As String()
            Dim RetArray() As String = Nothing
            Dim tPos As Integer = 1
            Dim tPtr As Integer = -1
            While tPos <= Len(FileData)
                tPtr += 1
                ' The array grows by one slot per piece and keeps the earlier pieces.
                ReDim Preserve RetArray(tPtr)
                ' A piece that ends exactly on the last character falls to the Else branch, which
                ' yields the same full 128 characters.
                If tPos + 128 <= Len(FileData) Then
                    RetArray(tPtr) = Mid$(FileData, tPos, 128)
                    tPos += 128
                Else
                    RetArray(tPtr) = Mid$(FileData, tPos, Len(FileData) - tPos + 1)
                    tPos = Len(FileData) + 1
                End If
            End While
            Return RetArray
        End Function

        ''' <summary>
        ''' Builds the record for the current Mode by padding a blank string to the layout width and
        ''' overwriting fixed columns with Mid$. Each field is padded to fill its slot. A failure
        ''' inside a layout is swallowed, and whatever was built so far is returned.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim strData As String = ""
            If Mode = UpdateMode.Header Then
                Try
                    ' The header layout is 201 characters wide; fields occupy columns 1 to 105 and
                    ' the rest stays blank.
                    strData = strData.PadRight(201, " ")

                    Mid$(strData, 1, 1) = "H" 'HEADER
                    ' The district number is zero-filled to 3 digits, so 7 becomes 007.
                    Mid$(strData, 2, 3) = District.PadLeft(3, "0")
                    ' Year is not padded, so a value shorter than 4 characters leaves the rest of
                    ' its slot blank.
                    Mid$(strData, 5, 4) = Year
                    Mid$(strData, 9, 6) = AppID.PadRight(6, " ")
                    Mid$(strData, 15, 6) = DocumentType.PadRight(6, " ")
                    Mid$(strData, 21, 20) = Key.PadRight(20, " ")
                    Mid$(strData, 41, 60) = Description.PadRight(60, " ")
                    Mid$(strData, 101, 4) = FileType.PadRight(4, " ")
                    Mid$(strData, 105, 1) = CompressedFlag.PadRight(1, " ")

                Catch ex As Exception
                End Try
            End If

            If Mode = UpdateMode.Data Then
                Try
                    ' The data layout is 7168 characters: the type code, a two-digit chunk count
                    ' in columns 2 and 3, and 6600 characters of chunk data from column 202. That
                    ' is exactly 50 entries of 132 characters.
                    strData = strData.PadRight(7168, " ")

                    Mid$(strData, 1, 1) = "D"
                    ' A count of 7 becomes 07; the batch limit of 50 keeps the count within two
                    ' digits.
                    Mid$(strData, 2, 2) = RecordCount.ToString.PadLeft(2, "0")
                    Mid$(strData, 202, 6600) = RecordValue.PadRight(6600, " ")
                Catch ex As Exception
                End Try
            End If

            If Mode = UpdateMode.Finalize Then
                Try
                    ' The finalize record has the same 201-character width and carries only the F
                    ' marker.
                    strData = strData.PadRight(201, " ")
                    Mid$(strData, 1, 1) = "F" 'Finialize
                Catch ex As Exception
                End Try
            End If
            Return strData
        End Function
    End Class

    ''' <summary>
    ''' Sets the window icon after the designer has built the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub

    Public Sub New(ByVal pURLMode As Boolean)
        Me.New()
        ' Set before Load runs, so LoadDropdowns, EnableDisableFields and the Load branch all see
        ' URL mode.
        _URLMode = pURLMode
    End Sub

    Private Sub frmUploadFile_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Persists the form's settings on close; Load restores them with LoadFormSettings.
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub frmUploadFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters here. The status strip manager must exist before UpdateProgressBar or a
        ' later Mode change uses it. The combo boxes must be bound before ImportFile or the URL
        ' branch sets cboFileType.
        SetupIcons()
        setupFormCaption()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Standard, Mode)
        LoadDropdowns()
        EnableDisableFields()

        SaveCustomSettings.LoadFormSettings(Me, 910, 298, "")

        If _URLMode = True Then
            lblFile.Text = "URL :"
            txtURL.Visible = True
            ' Selects the only entry LoadDropdowns adds in URL mode. The typed URL becomes the
            ' payload through txtURL_TextChanged.
            cboFileType.SelectedValue = "URL"

        Else
            txtURL.Visible = False
            ImportFile()    'Do this so the user (in theory) does not have to specify a FILE as there is only 1

        End If
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        SaveData()   'Save Data and Close Window

    End Sub

    Private Sub tsmImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbImport.Click, mnuImport.Click
        ImportFile()
    End Sub

    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click, mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the document type list whenever the application changes. Any failure reading
    ''' SelectedValue is swallowed, and the list stays as it was.
    ''' </summary>
    Private Sub cboAppID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppID.SelectedIndexChanged
        Try
            BuildDataSetForDocType(cboAppID.SelectedValue.ToString)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtURL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged
        ' In URL mode the text itself is the payload, so any non-blank text enables the save
        ' buttons.
        _holdFileString = txtURL.Text.ToString
        EnableDisableFields()
    End Sub

#End Region

#Region " HELPER METHODS "

    ''' <summary>
    ''' Checks the file type and description, validates the document type, then sends the whole
    ''' record stream. On success the form closes; otherwise it shows the message left by the server
    ''' reply or timeout handler.
    ''' </summary>
    Private Sub SaveData()
        Try
            ' Nothing selected, or the default " " entry that trims to "", gets the message.
            If cboFileType.SelectedValue Is Nothing OrElse cboFileType.SelectedValue.ToString.Trim = "" Then
                MsgBox("A file type must be selected.", , "Upload File")
                Exit Try
            End If

            If txtDesc.Text.Trim = "" Then
                MsgBox("A description must be selected.", , "Upload File")
                Exit Try
            End If

            ' Disabled while the upload runs because UpdateAttachments pumps messages with
            ' Application.DoEvents. Without this, clicks could start a second send in the middle
            ' of the stream.
            Me.Enabled = False
            If ValidData() = False Then
                Me.Enabled = True
                Exit Try
            End If

            Dim holdData As New AttachmentUpdateData
            With holdData
                .District = cboDistrict.SelectedValue.ToString
                .Year = cboYear.SelectedValue.ToString
                .AppID = cboAppID.SelectedValue.ToString
                .DocumentType = cboDocType.SelectedValue.ToString
                .Key = txtKey.Text
                .Description = txtDesc.Text
                .FileType = cboFileType.SelectedValue.ToString
                .CompressedFlag = cboCompressed.SelectedValue.ToString
                ' The whole payload goes in as one string; AttachemntUpdated later cuts it into
                ' chunks.
                .FileData = _holdFileString
            End With

            ' Returns True only when the header, every data batch and the finalize record were all
            ' accepted.
            If AttachemntUpdated(holdData) = True Then
                Me.Enabled = True
                Me.Close()
            Else
                Me.Enabled = True
                MsgBox(holdDBError, , "Upload Attachment")
            End If

        Catch ex As Exception
        Finally
            ' Runs on every exit, including the validation Exit Try paths, so no path leaves the
            ' form disabled.
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a blank document type. A blank entry is the only one BuildDataSetForDocType offers
    ''' for applications other than APY, so an upload goes ahead only with an APY document type.
    ''' </summary>
    Private Function ValidData() As Boolean
        Dim RetVal As Boolean = True

        If cboDocType.SelectedValue.ToString.Trim = "" Then
            MsgBox("A valid Document Type must be selected", , "Upload Attachment")
            Try
                cboDocType.Focus()
            Catch ex As Exception
            End Try
            RetVal = False
        End If

        Return RetVal
    End Function

    ''' <summary>
    ''' Prompts for one file, checks its size against the limit for the document type, stores its
    ''' bytes as a string, and fills the file type and description from the file name.
    ''' _holdFileString is cleared first. A cancelled dialog or rejected size therefore leaves
    ''' nothing to save, and the EnableDisableFields call at the end disables the save buttons.
    ''' </summary>
    Private Sub ImportFile()
        Try
            lblFile.Text = "File :"
            _holdFileString = ""
            With OpenFileDialog1
                .CheckFileExists = True
                .ShowReadOnly = False
                .Multiselect = False
                .Filter = "Select File|*.DOC;*.DOCX;*.JPG;*.PDF;*.TIF;*.TXT;*.XLS;*.XLSX"
                .FilterIndex = 2
                .FileName = ""

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Using holdStream As System.IO.Stream = .OpenFile()
                    ' Only REQ, PM and PO have size limits, each applied only when its limited
                    ' flag is set. Other types accept any length.
                    Select Case cboDocType.SelectedValue.ToString.Trim
                        Case "REQ"
                            If UserSecurityManager.USERSEC_ATTFS.RQFileSizeLimited AndAlso holdStream.Length > UserSecurityManager.USERSEC_ATTFS.RQFileSize Then
                                MsgBox("The file length exceeds the maximum allowed size.", , "Upload Attachment")
                                ' Exit Try leaves the Using block, which disposes the stream, and
                                ' skips storing the file.
                                Exit Try
                            End If
                        Case "PM"
                            If UserSecurityManager.USERSEC_ATTFS.PMFileSizeLimited AndAlso holdStream.Length > UserSecurityManager.USERSEC_ATTFS.PMFileSize Then
                                MsgBox("The file length exceeds the maximum allowed size.", , "Upload Attachment")
                                Exit Try
                            End If
                        Case "PO"
                            If UserSecurityManager.USERSEC_ATTFS.POFileSizeLimited AndAlso holdStream.Length > UserSecurityManager.USERSEC_ATTFS.POFileSize Then
                                MsgBox("The file length exceeds the maximum allowed size.", , "Upload Attachment")
                                Exit Try
                            End If
                        Case Else
                            'Do nothing
                    End Select

                    ' The array is sized to the stream length so each byte becomes one character
                    ' of _holdFileString.
                    Dim holdBytes(holdStream.Length - 1) As Byte
                    holdStream.Read(holdBytes, 0, holdStream.Length)
                    holdStream.Close()
                    _holdFileString = ByteArrayToString(holdBytes)
                    _holdFileName = .FileName

                    lblFile.Text = "File : " & .FileName

                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    'automatically set the file type combobox based on the current file
                    Dim nFromLeft As Integer = _holdFileName.LastIndexOf(".") + 1
                    ' Takes everything after the last dot. For C:\docs\plan.pdf the dot is at
                    ' zero-based index 12, so nFromLeft is 13 and Mid$ starts at position 14 for
                    ' 16 - 13 = 3 characters. That gives pdf, which uppercases to the PDF entry.
                    Dim hFileExt As String = Mid$(_holdFileName, nFromLeft + 1, Len(_holdFileName) - nFromLeft).Trim
                    cboFileType.SelectedValue = hFileExt.ToUpper
                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++

                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    'Set the default Document Description based on the current file name
                    'Remove the full path and leave the file name
                    nFromLeft = _holdFileName.LastIndexOf("\") + 1
                    ' Same arithmetic with the last backslash: index 7 in C:\docs\plan.pdf gives
                    ' nFromLeft 8 and plan.pdf as the default description.
                    Dim hDocDesc As String = Mid$(_holdFileName, nFromLeft + 1, Len(_holdFileName) - nFromLeft).Trim
                    txtDesc.Text = hDocDesc
                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    End Using
                End If
            End With
        Catch ex As Exception
            ' Errors reading the file are shown to the user, and the save buttons are still
            ' refreshed afterward.
            MsgBox(ex.Message, , "Upload Attachment")
        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Maps each byte to the character with the same code, 0 to 255. The string length therefore
    ''' equals the byte count, and each byte takes one position in the 128-character chunks.
    ''' </summary>
    Private Shared Function ByteArrayToString(ByVal byteArray() As Byte) As String

        ' returns a string given an byte array in a 1 byte to one char ratio
        Try
            Dim Length As Integer = byteArray.Length()

            If byteArray Is Nothing Then
                Return New String(CChar(Space(1)), Length)
            End If

            'Build a string from the Byte array
            Dim tempStr As New StringBuilder()
            For Each b As Byte In byteArray
                tempStr.Append(ChrW(b))
            Next b

            Return tempStr.ToString()
        Catch ex As Exception
            MsgBox("Error in ByteArrayToString.  Class>BDEVOL and structure>D_ACCOUNT.  message>" & ex.Message.ToString & "<stacktrace>" & ex.StackTrace.ToString)
            ' After the message box, the error is rethrown as an ApplicationException, so
            ' ImportFile's Catch shows its message as well.
            Throw New ApplicationException("Error in ByteArrayToString.  Class>BDEVOL and structure>D_ACCOUNT.  message>" & ex.Message.ToString & "<stacktrace>" & ex.StackTrace.ToString)
        End Try
    End Function

#Region "NEW COMBOX CODE"
    ''' <summary>
    ''' Rebinds cboDocType to the document types for the given application. APY gets six entries;
    ''' any other value gets a single blank entry, which ValidData rejects. The view is sorted by
    ''' description text.
    ''' </summary>
    Private Sub BuildDataSetForDocType(ByVal AppID As String)
        Try
            Dim holdTable As New DataTable("holdDataSet")
            With holdTable
                .Columns.Add("Value", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
            End With

            Select Case AppID.Trim
                Case "APY"
                    Dim tnewRow As DataRow = holdTable.NewRow()

                    tnewRow("Value") = "REQ"
                    tnewRow("Description") = "REQ    - Requisitions"
                    holdTable.Rows.Add(tnewRow)

                    tnewRow = holdTable.NewRow()
                    tnewRow("Value") = "PO"
                    tnewRow("Description") = "PO     - Purchase Orders"
                    holdTable.Rows.Add(tnewRow)

                    tnewRow = holdTable.NewRow()
                    tnewRow("Value") = "PM"
                    tnewRow("Description") = "PM     - PO Payment"
                    holdTable.Rows.Add(tnewRow)

                    tnewRow = holdTable.NewRow()
                    tnewRow("Value") = "RCT"
                    tnewRow("Description") = "RCT    - Receipts"
                    holdTable.Rows.Add(tnewRow)

                    tnewRow = holdTable.NewRow()
                    tnewRow("Value") = "WARR"
                    tnewRow("Description") = "WARR   - Warrants"
                    holdTable.Rows.Add(tnewRow)

                    tnewRow = holdTable.NewRow()
                    tnewRow("Value") = "POCO"
                    tnewRow("Description") = "POCO   - Change Orders"
                    holdTable.Rows.Add(tnewRow)
                Case Else
                    Dim tnewRow As DataRow = holdTable.NewRow()
                    tnewRow("Value") = " "
                    tnewRow("Description") = " "
                    holdTable.Rows.Add(tnewRow)
            End Select

            Dim pByColumn As String = "Description"
            Dim pByAscDec As String = " ASC"
            Dim pSortFormat As String = "{0} {1}"
            Try
                holdTable.DefaultView.Sort = String.Format(pSortFormat, pByColumn, pByAscDec)
            Catch ex As Exception
            End Try

            cboDocType.DataSource = holdTable
            cboDocType.DisplayMember = "Description"
            cboDocType.ValueMember = "Value"

        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Writes a message to this form's status strip through the shared manager method.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)
        Call TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Save is enabled only when there is payload text. URL mode hides import and relabels save,
    ''' since the URL box supplies the payload instead of a file.
    ''' </summary>
    Private Sub EnableDisableFields()
        If _holdFileString.Trim = "" Then
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        Else
            mnuSave.Enabled = True
            tsbSave.Enabled = True
        End If

        If _URLMode = True Then
            mnuImport.Visible = False
            tsbImport.Visible = False
            mnuSave.Text = "Upload URL"
            tsbSave.Text = "Upload URL"
        Else
            mnuImport.Visible = True
            tsbImport.Visible = True
            mnuSave.Text = "Upload File"
            tsbSave.Text = "Upload File"
        End If
    End Sub

    ''' <summary>
    ''' Assigns tooltips and icons to the menu and toolbar items.
    ''' </summary>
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
            CoreRoutines.SetupFormCaption(Me, "Upload Attachment", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        Catch ex As Exception
            ' Builds the caption with NO NAME when using the current district's name throws.
            CoreRoutines.SetupFormCaption(Me, "Upload Attachment", TELTANORClass.UserDiNo & " - NO NAME", "TELTANOR/OASIS")
        End Try
    End Sub

    ''' <summary>
    ''' Binds the district, compressed, year, application and file type combo boxes. Each block has
    ''' its own Try, so a failure in one leaves the others bound.
    ''' </summary>
    Private Sub LoadDropdowns()
        Try
            'Get District DropDown
            cboDistrict.DataSource = EntryPoint._DistrictRecord.DistrictDropdown(TELTANORClass.UserYear, False, True)
            cboDistrict.DisplayMember = "Display"
            cboDistrict.ValueMember = "No"

            ' Defaults the district to the user's own.
            cboDistrict.SelectedValue = TELTANORClass.UserDiNo

        Catch ex As Exception
        End Try

        Try
            'Compressed YN Combobox
            Dim holdTable As New DataTable("holdDataSet")
            Dim tnewRow As DataRow
            With holdTable
                .Columns.Add("Value", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
            End With

            tnewRow = holdTable.NewRow()
            tnewRow("Value") = "N"
            tnewRow("Description") = "N - No"
            holdTable.Rows.Add(tnewRow)

            tnewRow = holdTable.NewRow()
            tnewRow("Value") = "Y"
            tnewRow("Description") = "Y - Yes"
            holdTable.Rows.Add(tnewRow)

            cboCompressed.DataSource = holdTable
            cboCompressed.DisplayMember = "Description"
            cboCompressed.ValueMember = "Value"

            ' Defaults to Y, matching AttachmentUpdateData's default flag.
            cboCompressed.SelectedValue = "Y"

        Catch ex As Exception
        End Try

        Try
            'Year combobox
            Dim holdTable As New DataTable("holdDataSet")
            Dim tnewRow As DataRow
            With holdTable
                .Columns.Add("Value", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
            End With

            Dim holdYear As String = "  "
            ' The values are four-digit years, so PadLeft(2) leaves them unchanged. The selection
            ' uses GetFourDigitYear of the user's year to match that format.
            For tYear As Integer = 1995 To 2044
                holdYear = tYear.ToString.PadLeft(2, "0")
                tnewRow = holdTable.NewRow()
                tnewRow("Value") = holdYear
                tnewRow("Description") = holdYear
                holdTable.Rows.Add(tnewRow)

            Next tYear

            cboYear.DataSource = holdTable
            cboYear.DisplayMember = "Description"
            cboYear.ValueMember = "Value"
            cboYear.SelectedValue = GetFourDigitYear(TELTANORClass.UserYear)
        Catch ex As Exception
        End Try

        Try
            'Application ID combobox
            Dim holdTable As New DataTable("holdDataSet")
            Dim tnewRow As DataRow
            With holdTable
                .Columns.Add("Value", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
            End With

            tnewRow = holdTable.NewRow()
            tnewRow("Value") = "APY"
            tnewRow("Description") = "APY    - AP/Purchasing"
            holdTable.Rows.Add(tnewRow)

            tnewRow = holdTable.NewRow()
            tnewRow("Value") = "PER"
            tnewRow("Description") = "PER    - Personnel"
            holdTable.Rows.Add(tnewRow)

            tnewRow = holdTable.NewRow()
            tnewRow("Value") = "PAY"
            tnewRow("Description") = "PAY    - Payroll"
            holdTable.Rows.Add(tnewRow)

            tnewRow = holdTable.NewRow()
            tnewRow("Value") = "RET"
            tnewRow("Description") = "RET    - Retirement"
            holdTable.Rows.Add(tnewRow)

            tnewRow = holdTable.NewRow()
            tnewRow("Value") = "VND"
            tnewRow("Description") = "VND    - Vendors"
            holdTable.Rows.Add(tnewRow)

            Dim pByColumn As String = "Description"
            Dim pByAscDec As String = " ASC"
            Dim pSortFormat As String = "{0} {1}"
            holdTable.DefaultView.Sort = String.Format(pSortFormat, pByColumn, pByAscDec)

            cboAppID.DataSource = holdTable
            cboAppID.DisplayMember = "Description"
            cboAppID.ValueMember = "Value"
            cboAppID.SelectedValue = "APY"
            ' Builds the document types explicitly after selecting APY, so cboDocType is filled
            ' even if the selection change did not rebuild it.
            BuildDataSetForDocType("APY")
        Catch ex As Exception
        End Try

        Try
            'File Type combobox
            Dim holdTable As New DataTable("holdDataSet")
            Dim tnewRow As DataRow
            With holdTable
                .Columns.Add("Value", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
            End With

            ' URL mode offers only URL. Normal mode starts on a blank entry, so no type is chosen
            ' until the user picks one or ImportFile sets it from the extension.
            If _URLMode = True Then
                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "URL"
                tnewRow("Description") = "URL"
                holdTable.Rows.Add(tnewRow)
            Else
                tnewRow = holdTable.NewRow()
                tnewRow("Value") = " "
                tnewRow("Description") = " "
                holdTable.Rows.Add(tnewRow)

                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "PDF"
                tnewRow("Description") = "PDF"
                holdTable.Rows.Add(tnewRow)

                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "JPG"
                tnewRow("Description") = "JPG"
                holdTable.Rows.Add(tnewRow)

                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "XLS"
                tnewRow("Description") = "XLS"
                holdTable.Rows.Add(tnewRow)

                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "XLSX"
                tnewRow("Description") = "XLSX"
                holdTable.Rows.Add(tnewRow)

                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "DOC"
                tnewRow("Description") = "DOC"
                holdTable.Rows.Add(tnewRow)

                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "DOCX"
                tnewRow("Description") = "DOCX"
                holdTable.Rows.Add(tnewRow)

                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "TIF"
                tnewRow("Description") = "TIF"
                holdTable.Rows.Add(tnewRow)

                tnewRow = holdTable.NewRow()
                tnewRow("Value") = "TXT"
                tnewRow("Description") = "TXT"
                holdTable.Rows.Add(tnewRow)

            End If

            Dim pByColumn As String = "Description"
            Dim pByAscDec As String = " ASC"
            Dim pSortFormat As String = "{0} {1}"
            holdTable.DefaultView.Sort = String.Format(pSortFormat, pByColumn, pByAscDec)

            cboFileType.DataSource = holdTable
            cboFileType.DisplayMember = "Description"
            cboFileType.ValueMember = "Value"
            cboFileType.SelectedValue = " "
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the progress panel and sets its value in both cases; callers hiding it pass
    ''' 0.
    ''' </summary>
    Private Sub UpdateProgressBar(ByVal Percent As Integer, ByVal ProgressBarOn As Boolean)
        If ProgressBarOn = True Then
            _SSManager.ProgressbarPanel.Visible = True
        Else
            _SSManager.ProgressbarPanel.Visible = False
        End If
        _SSManager.ProgressbarPanel.Value = Percent
    End Sub

#End Region

#Region " DATA CALLS "

    ''' <summary>
    ''' Return True of all records written successfully
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function AttachemntUpdated(ByRef holdData As AttachmentUpdateData) As Boolean
        ' Sends the header, then the data in batches, then the finalize record. The order matters
        ' because each UpdateAttachments call sends the layout for whatever Mode is set at that
        ' moment. A failed send returns False at once, leaving holdDBError as the handlers set it;
        ' an exception puts its message there instead.
        Try
            holdData.Mode = AttachmentUpdateData.UpdateMode.Header
            If UpdateAttachments(holdData) = False Then Return False
            DisplayStatus("Sending File...")
            UpdateProgressBar(0, True)

            holdData.Mode = AttachmentUpdateData.UpdateMode.Data
            Dim holdArray() As String = holdData.RecordAsArray
            holdData.RecordCount = 0
            holdData.RecordValue = ""

            Dim tUB As Integer = UBound(holdArray, 1)
            For x As Integer = 0 To tUB
                With holdData
                    .RecordCount += 1
                    ' Each entry is the 4-digit piece length followed by the piece padded to 128
                    ' characters. A final 44-character piece becomes 0044, the piece, then 84
                    ' spaces.
                    Dim hTextCount As String = Len(holdArray(x)).ToString().PadLeft(4, "0")
                    Dim hRecordVal As String = ""
                    hRecordVal = hRecordVal.PadRight(132, " ")
                    Mid$(hRecordVal, 1, 4) = hTextCount
                    Mid$(hRecordVal, 5, 128) = holdArray(x).PadRight(128, " ")
                    .RecordValue += hRecordVal

                    ' Fifty 132-character entries fill the 6600-character data field exactly, so a
                    ' batch is sent when the count reaches 50.
                    If .RecordCount = 50 Then

                        ' Progress is the share of pieces packed so far. With 120 pieces, tUB is
                        ' 119, and the first batch at x = 49 shows 49 / 119 * 100, about 41
                        ' percent.
                        UpdateProgressBar(CInt((x / tUB) * 100), True)
                        If UpdateAttachments(holdData) = False Then Return False
                        .RecordCount = 0
                        .RecordValue = ""
                    End If
                End With
            Next x

            ' A partial last batch is never blank, because every entry starts with its digit
            ' count, so it is sent here. After an exact multiple of 50 pieces, RecordValue is
            ' empty and this send is skipped.
            If holdData.RecordValue.Trim <> "" Then
                If UpdateAttachments(holdData) = False Then Return False
            End If

            holdData.Mode = AttachmentUpdateData.UpdateMode.Finalize
            If UpdateAttachments(holdData) = False Then Return False

            UpdateProgressBar(0, False)
            DisplayStatus("")

            ' Shows the document ID that ProcessUpdateAttachments took from a status 02 reply.
            MsgBox("Attachment was added. DOC ID: " & _FileNumber, , "Upload Attachment")

        Catch ex As Exception
            holdDBError = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Sends one record and waits for its reply. It first waits out any send already in progress,
    ''' claims _IsProcessing and attaches the reply and timeout handlers to the shared callback. It
    ''' then sends command 14 option 03 with the record text and pumps messages until a handler
    ''' clears the flag. Returns False when a handler flagged an error.
    ''' </summary>
    Friend Function UpdateAttachments(ByRef holdData As AttachmentUpdateData) As Boolean
        ' Cleared on each call so each record's result stands on its own.
        holdDBError = ""
        hadDBError = False
        Dim CommandString As String = holdData.ToString

        'Call the server
        'while socket busy, wait...
        While _IsProcessing
            ' DoEvents keeps the UI and the socket callbacks running while this loop spins.
            Application.DoEvents()
        End While
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Command 14 option 03 is what ProcessUpdateAttachments filters replies on.
        Dim CmdInfo As New TELTANORDataStructures.ServerCommandInfo(mySocket.TaskInfo, "14", "03", "00", "N", CommandString)
        With mySocket
            .CommandInfo = CmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'while socket busy, wait...
        While _IsProcessing
            ' Spins until ProcessUpdateAttachments or HandleTimeout clears the flag; nothing else
            ' ends this loop.
            Application.DoEvents()
        End While

        Try
            ' Detaching stops the handlers from running again on later sends. HandleTimeout may
            ' already have detached them, and any failure here is ignored.
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        Return (hadDBError = False)
    End Function

    ''' <summary>
    ''' Handles replies for command 14 option 03 only. Statuses 01 and 02 keep _IsProcessing set, so
    ''' UpdateAttachments keeps waiting. Status 03 ends the wait as a success; 04 or any other
    ''' status ends it with the reply text as the error.
    ''' </summary>
    Private Sub ProcessUpdateAttachments(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "14" And MH.strOption = "03" Then

            Dim nRec_Size As Integer = CInt(MH.strRec_Size)
            Dim nNum_Recs As Integer = CInt(MH.strNum_Recs)

            Select Case MH.strStatus
                Case "01" 'Success
                    _IsProcessing = True

                Case "02" 'Total Updates 
                    _IsProcessing = True
                    'Retrieve Data Record
                    Try
                        ' The document ID is the 9 characters starting at position 34 of the reply
                        ' text; if reading it fails, the ID is left blank.
                        _FileNumber = Mid$(strInfo, 34, 9)
                    Catch ex As Exception
                        _FileNumber = ""
                    End Try

                    hadDBError = False

                Case "03" 'processing complete
                    _IsProcessing = False

                Case "04" 'Invalid Character
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False

                Case Else 'Major Server Error
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Raised when the server does not answer. It detaches both handlers itself, records a timeout
    ''' error and clears _IsProcessing, so the waiting loop in UpdateAttachments returns False.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
        hadDBError = True
        holdDBError = "The server did not respond."
        _IsProcessing = False

        Try
            ' Also closes the global progress display and ignores any failure doing so.
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
