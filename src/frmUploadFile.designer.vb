<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUploadFile
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUploadFile))
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboFileType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.txtDesc = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboCompressed = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtKey = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDistrict = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAppID = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboDocType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboYear = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtURL = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuClose.Size = New System.Drawing.Size(128, 22)
        Me.mnuClose.Text = "Close"
        Me.mnuClose.ToolTipText = "Close this Form"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtURL)
        Me.GroupBox1.Controls.Add(Me.cboFileType)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lblFile)
        Me.GroupBox1.Controls.Add(Me.txtDesc)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cboCompressed)
        Me.GroupBox1.Controls.Add(Me.txtKey)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboDistrict)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboAppID)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboDocType)
        Me.GroupBox1.Controls.Add(Me.cboYear)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 91)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(859, 129)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        '
        'cboFileType
        '
        Me.cboFileType.AssociateLabel = Nothing
        Me.cboFileType.AssociateLabelAutoSize = False
        Me.cboFileType.AssociateLabelHighlightOnFocus = False
        Me.cboFileType.AssociateLabelPadding = 0
        Me.cboFileType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.cboFileType.AssociateLabelText = Nothing
        Me.cboFileType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFileType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFileType.BackColor = System.Drawing.Color.White
        Me.cboFileType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileType.DropDownWidth = 50
        Me.cboFileType.Editable = True
        Me.cboFileType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFileType.FormattingEnabled = True
        Me.cboFileType.GrowOnGotFocus = False
        Me.cboFileType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.ControlDefault
        Me.cboFileType.HasAssociateLabel = False
        Me.cboFileType.IsMasterFile = False
        Me.cboFileType.Location = New System.Drawing.Point(773, 22)
        Me.cboFileType.Name = "cboFileType"
        Me.cboFileType.Size = New System.Drawing.Size(53, 22)
        Me.cboFileType.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(710, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 277
        Me.Label8.Text = "File Type:"
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(29, 25)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(29, 13)
        Me.lblFile.TabIndex = 273
        Me.lblFile.Text = "File :"
        '
        'txtDesc
        '
        Me.txtDesc.AllowNegativeNumbers = False
        Me.txtDesc.AssociateLabel = Nothing
        Me.txtDesc.AssociateLabelAutoSize = False
        Me.txtDesc.AssociateLabelHighlightOnFocus = False
        Me.txtDesc.AssociateLabelPadding = 0
        Me.txtDesc.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.txtDesc.AssociateLabelText = Nothing
        Me.txtDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDesc.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDesc.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDesc.ChangeBackColorOnFocus = True
        Me.txtDesc.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Default
        Me.txtDesc.Editable = True
        Me.txtDesc.EnforceLowerCase = False
        Me.txtDesc.EnforceNormalCase = False
        Me.txtDesc.EnforceUpperCase = False
        Me.txtDesc.HasAssociateLabel = False
        Me.txtDesc.Location = New System.Drawing.Point(384, 89)
        Me.txtDesc.MaxLength = 60
        Me.txtDesc.MoneyPrecision = 2
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(442, 20)
        Me.txtDesc.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(315, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 272
        Me.Label7.Text = "Description:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(714, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 270
        Me.Label6.Text = "Compressed:"
        '
        'cboCompressed
        '
        Me.cboCompressed.AssociateLabel = Nothing
        Me.cboCompressed.AssociateLabelAutoSize = False
        Me.cboCompressed.AssociateLabelHighlightOnFocus = False
        Me.cboCompressed.AssociateLabelPadding = 0
        Me.cboCompressed.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.cboCompressed.AssociateLabelText = Nothing
        Me.cboCompressed.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCompressed.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCompressed.BackColor = System.Drawing.Color.White
        Me.cboCompressed.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboCompressed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompressed.DropDownWidth = 50
        Me.cboCompressed.Editable = True
        Me.cboCompressed.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCompressed.FormattingEnabled = True
        Me.cboCompressed.GrowOnGotFocus = False
        Me.cboCompressed.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.ControlDefault
        Me.cboCompressed.HasAssociateLabel = False
        Me.cboCompressed.IsMasterFile = False
        Me.cboCompressed.Location = New System.Drawing.Point(788, 53)
        Me.cboCompressed.Name = "cboCompressed"
        Me.cboCompressed.Size = New System.Drawing.Size(38, 22)
        Me.cboCompressed.TabIndex = 6
        '
        'txtKey
        '
        Me.txtKey.AllowNegativeNumbers = False
        Me.txtKey.AssociateLabel = Nothing
        Me.txtKey.AssociateLabelAutoSize = False
        Me.txtKey.AssociateLabelHighlightOnFocus = False
        Me.txtKey.AssociateLabelPadding = 0
        Me.txtKey.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.txtKey.AssociateLabelText = Nothing
        Me.txtKey.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtKey.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtKey.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtKey.ChangeBackColorOnFocus = True
        Me.txtKey.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Default
        Me.txtKey.Editable = True
        Me.txtKey.EnforceLowerCase = False
        Me.txtKey.EnforceNormalCase = False
        Me.txtKey.EnforceUpperCase = False
        Me.txtKey.HasAssociateLabel = False
        Me.txtKey.Location = New System.Drawing.Point(64, 89)
        Me.txtKey.MaxLength = 20
        Me.txtKey.MoneyPrecision = 2
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(230, 20)
        Me.txtKey.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 268
        Me.Label5.Text = "Key:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 261
        Me.Label1.Text = "District :"
        '
        'cboDistrict
        '
        Me.cboDistrict.AssociateLabel = Nothing
        Me.cboDistrict.AssociateLabelAutoSize = False
        Me.cboDistrict.AssociateLabelHighlightOnFocus = False
        Me.cboDistrict.AssociateLabelPadding = 0
        Me.cboDistrict.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.cboDistrict.AssociateLabelText = Nothing
        Me.cboDistrict.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboDistrict.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDistrict.BackColor = System.Drawing.Color.White
        Me.cboDistrict.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDistrict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistrict.DropDownWidth = 300
        Me.cboDistrict.Editable = True
        Me.cboDistrict.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDistrict.FormattingEnabled = True
        Me.cboDistrict.GrowOnGotFocus = False
        Me.cboDistrict.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.ControlDefault
        Me.cboDistrict.HasAssociateLabel = False
        Me.cboDistrict.IsMasterFile = False
        Me.cboDistrict.Location = New System.Drawing.Point(64, 53)
        Me.cboDistrict.Name = "cboDistrict"
        Me.cboDistrict.Size = New System.Drawing.Size(40, 22)
        Me.cboDistrict.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(302, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 265
        Me.Label3.Text = "Application ID:"
        '
        'cboAppID
        '
        Me.cboAppID.AssociateLabel = Nothing
        Me.cboAppID.AssociateLabelAutoSize = False
        Me.cboAppID.AssociateLabelHighlightOnFocus = False
        Me.cboAppID.AssociateLabelPadding = 0
        Me.cboAppID.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.cboAppID.AssociateLabelText = Nothing
        Me.cboAppID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboAppID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAppID.BackColor = System.Drawing.Color.White
        Me.cboAppID.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAppID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppID.DropDownWidth = 200
        Me.cboAppID.Editable = True
        Me.cboAppID.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAppID.FormattingEnabled = True
        Me.cboAppID.GrowOnGotFocus = False
        Me.cboAppID.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.ControlDefault
        Me.cboAppID.HasAssociateLabel = False
        Me.cboAppID.IsMasterFile = False
        Me.cboAppID.Location = New System.Drawing.Point(384, 53)
        Me.cboAppID.Name = "cboAppID"
        Me.cboAppID.Size = New System.Drawing.Size(66, 22)
        Me.cboAppID.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(173, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 263
        Me.Label2.Text = "Year:"
        '
        'cboDocType
        '
        Me.cboDocType.AssociateLabel = Nothing
        Me.cboDocType.AssociateLabelAutoSize = False
        Me.cboDocType.AssociateLabelHighlightOnFocus = False
        Me.cboDocType.AssociateLabelPadding = 0
        Me.cboDocType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.cboDocType.AssociateLabelText = Nothing
        Me.cboDocType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboDocType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDocType.BackColor = System.Drawing.Color.White
        Me.cboDocType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDocType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocType.DropDownWidth = 200
        Me.cboDocType.Editable = True
        Me.cboDocType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDocType.FormattingEnabled = True
        Me.cboDocType.GrowOnGotFocus = False
        Me.cboDocType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.ControlDefault
        Me.cboDocType.HasAssociateLabel = False
        Me.cboDocType.IsMasterFile = False
        Me.cboDocType.Location = New System.Drawing.Point(593, 53)
        Me.cboDocType.Name = "cboDocType"
        Me.cboDocType.Size = New System.Drawing.Size(66, 22)
        Me.cboDocType.TabIndex = 5
        '
        'cboYear
        '
        Me.cboYear.AssociateLabel = Nothing
        Me.cboYear.AssociateLabelAutoSize = False
        Me.cboYear.AssociateLabelHighlightOnFocus = False
        Me.cboYear.AssociateLabelPadding = 0
        Me.cboYear.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.cboYear.AssociateLabelText = Nothing
        Me.cboYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboYear.BackColor = System.Drawing.Color.White
        Me.cboYear.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.DropDownWidth = 50
        Me.cboYear.Editable = True
        Me.cboYear.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.GrowOnGotFocus = False
        Me.cboYear.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.ControlDefault
        Me.cboYear.HasAssociateLabel = False
        Me.cboYear.IsMasterFile = False
        Me.cboYear.Location = New System.Drawing.Point(211, 53)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(53, 22)
        Me.cboYear.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(501, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 267
        Me.Label4.Text = "Document Type:"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbImport, Me.tsbClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(894, 31)
        Me.ToolStrip1.TabIndex = 34
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSave
        '
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(70, 28)
        Me.tsbSave.Text = "Upload File"
        '
        'tsbImport
        '
        Me.tsbImport.Image = CType(resources.GetObject("tsbImport.Image"), System.Drawing.Image)
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(142, 28)
        Me.tsbImport.Text = "Select File to Upload"
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 28)
        Me.tsbClose.Text = "Close"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(894, 24)
        Me.mnuMain.TabIndex = 33
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSave, Me.mnuImport})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSave.Size = New System.Drawing.Size(200, 22)
        Me.mnuSave.Text = "Upload File"
        Me.mnuSave.ToolTipText = "Save this Form"
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuImport.Size = New System.Drawing.Size(200, 22)
        Me.mnuImport.Text = "Select File to Upload"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'txtURL
        '
        Me.txtURL.AllowNegativeNumbers = False
        Me.txtURL.AssociateLabel = Nothing
        Me.txtURL.AssociateLabelAutoSize = False
        Me.txtURL.AssociateLabelHighlightOnFocus = False
        Me.txtURL.AssociateLabelPadding = 0
        Me.txtURL.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Default
        Me.txtURL.AssociateLabelText = Nothing
        Me.txtURL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtURL.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtURL.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtURL.ChangeBackColorOnFocus = True
        Me.txtURL.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Default
        Me.txtURL.Editable = True
        Me.txtURL.EnforceLowerCase = False
        Me.txtURL.EnforceNormalCase = False
        Me.txtURL.EnforceUpperCase = False
        Me.txtURL.HasAssociateLabel = False
        Me.txtURL.Location = New System.Drawing.Point(64, 22)
        Me.txtURL.MaxLength = 1000
        Me.txtURL.MoneyPrecision = 2
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(631, 20)
        Me.txtURL.TabIndex = 0
        '
        'frmUploadFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 260)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmUploadFile"
        Me.Text = "frmUploadFile"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtKey As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDistrict As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAppID As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboDocType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboYear As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtDesc As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboCompressed As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents cboFileType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtURL As TELTANORSystem.GUI.Controls.TELTANORTextBox
End Class
