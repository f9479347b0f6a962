<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewFiles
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewFiles))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtpStart = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtpEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtKey = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboFileType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboDistrict = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAppID = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboDocType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboYear = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuURL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbPrintForm = New System.Windows.Forms.ToolStripButton()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.tsbPrintGrid = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton()
        Me.tsbImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbURL = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbDisplayFile = New System.Windows.Forms.ToolStripButton()
        Me._AttachmentsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.tsbUnDelete = New System.Windows.Forms.ToolStripButton()
        Me.mnuUnDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout
        Me.mnuMain.SuspendLayout
        Me.GroupBox2.SuspendLayout
        CType(Me.grdMain,System.ComponentModel.ISupportInitialize).BeginInit
        Me.ToolStrip1.SuspendLayout
        CType(Me._AttachmentsBindingSource,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpStart)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.dtpEnd)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtKey)
        Me.GroupBox1.Controls.Add(Me.cboFileType)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cboDistrict)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboAppID)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboDocType)
        Me.GroupBox1.Controls.Add(Me.cboYear)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 87)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(701, 96)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = false
        '
        'dtpStart
        '
        Me.dtpStart.AssociateLabel = Nothing
        Me.dtpStart.AssociateLabelAutoSize = false
        Me.dtpStart.AssociateLabelHighlightOnFocus = false
        Me.dtpStart.AssociateLabelPadding = 0
        Me.dtpStart.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelPositionLeft
        Me.dtpStart.AssociateLabelText = Nothing
        Me.dtpStart.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpStart.ChangeBackColorOnFocus = true
        Me.dtpStart.CustomFormat = "MM/dd/yyyy"
        Me.dtpStart.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Today
        Me.dtpStart.DateOnScreen = New Date(2007, 7, 23, 0, 0, 0, 0)
        Me.dtpStart.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.SlashDividers
        Me.dtpStart.Editable = true
        Me.dtpStart.Font = New System.Drawing.Font("Courier New", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.HasAssociateLabel = false
        Me.dtpStart.Location = New System.Drawing.Point(399, 59)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(86, 21)
        Me.dtpStart.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Computer
        Me.dtpStart.TabIndex = 6
        Me.dtpStart.TabStop = false
        Me.dtpStart.Tag = ""
        Me.dtpStart.Value = New Date(2007, 7, 23, 0, 0, 0, 0)
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(298, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 273
        Me.Label7.Text = "Start Upload Date:"
        '
        'dtpEnd
        '
        Me.dtpEnd.AssociateLabel = Nothing
        Me.dtpEnd.AssociateLabelAutoSize = false
        Me.dtpEnd.AssociateLabelHighlightOnFocus = false
        Me.dtpEnd.AssociateLabelPadding = 0
        Me.dtpEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelPositionLeft
        Me.dtpEnd.AssociateLabelText = Nothing
        Me.dtpEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpEnd.ChangeBackColorOnFocus = true
        Me.dtpEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtpEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Today
        Me.dtpEnd.DateOnScreen = New Date(2007, 7, 23, 0, 0, 0, 0)
        Me.dtpEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.SlashDividers
        Me.dtpEnd.Editable = true
        Me.dtpEnd.Font = New System.Drawing.Font("Courier New", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.HasAssociateLabel = false
        Me.dtpEnd.Location = New System.Drawing.Point(589, 58)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(86, 21)
        Me.dtpEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Computer
        Me.dtpEnd.TabIndex = 7
        Me.dtpEnd.TabStop = false
        Me.dtpEnd.Tag = ""
        Me.dtpEnd.Value = New Date(2007, 7, 23, 0, 0, 0, 0)
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(491, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 275
        Me.Label8.Text = "End Upload Date:"
        '
        'txtKey
        '
        Me.txtKey.AllowNegativeNumbers = false
        Me.txtKey.AssociateLabel = Nothing
        Me.txtKey.AssociateLabelAutoSize = false
        Me.txtKey.AssociateLabelHighlightOnFocus = false
        Me.txtKey.AssociateLabelPadding = 0
        Me.txtKey.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelPositionLeft
        Me.txtKey.AssociateLabelText = Nothing
        Me.txtKey.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtKey.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtKey.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(250,Byte),Integer), CType(CType(205,Byte),Integer))
        Me.txtKey.ChangeBackColorOnFocus = true
        Me.txtKey.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Any
        Me.txtKey.Editable = true
        Me.txtKey.EnforceLowerCase = false
        Me.txtKey.EnforceNormalCase = false
        Me.txtKey.EnforceUpperCase = false
        Me.txtKey.HasAssociateLabel = false
        Me.txtKey.Location = New System.Drawing.Point(62, 59)
        Me.txtKey.MaxLength = 20
        Me.txtKey.MoneyPrecision = 2
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(230, 20)
        Me.txtKey.StripTabsAndNewlinesFromClipboardText = false
        Me.txtKey.StripTabsFromClipboardText = true
        Me.txtKey.TabIndex = 5
        '
        'cboFileType
        '
        Me.cboFileType.AssociateLabel = Nothing
        Me.cboFileType.AssociateLabelAutoSize = false
        Me.cboFileType.AssociateLabelHighlightOnFocus = false
        Me.cboFileType.AssociateLabelPadding = 0
        Me.cboFileType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelPositionLeft
        Me.cboFileType.AssociateLabelText = Nothing
        Me.cboFileType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFileType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFileType.BackColor = System.Drawing.Color.White
        Me.cboFileType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileType.DropDownWidth = 50
        Me.cboFileType.Editable = true
        Me.cboFileType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboFileType.FormattingEnabled = true
        Me.cboFileType.GrowOnGotFocus = false
        Me.cboFileType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFileType.HasAssociateLabel = false
        Me.cboFileType.IsMasterFile = false
        Me.cboFileType.Location = New System.Drawing.Point(618, 19)
        Me.cboFileType.Name = "cboFileType"
        Me.cboFileType.Size = New System.Drawing.Size(53, 22)
        Me.cboFileType.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(28, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 268
        Me.Label5.Text = "Key:"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(11, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 261
        Me.Label1.Text = "District :"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(555, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 270
        Me.Label6.Text = "File Type:"
        '
        'cboDistrict
        '
        Me.cboDistrict.AssociateLabel = Nothing
        Me.cboDistrict.AssociateLabelAutoSize = false
        Me.cboDistrict.AssociateLabelHighlightOnFocus = false
        Me.cboDistrict.AssociateLabelPadding = 0
        Me.cboDistrict.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelPositionLeft
        Me.cboDistrict.AssociateLabelText = Nothing
        Me.cboDistrict.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboDistrict.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDistrict.BackColor = System.Drawing.Color.White
        Me.cboDistrict.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDistrict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistrict.DropDownWidth = 300
        Me.cboDistrict.Editable = true
        Me.cboDistrict.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboDistrict.FormattingEnabled = true
        Me.cboDistrict.GrowOnGotFocus = false
        Me.cboDistrict.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboDistrict.HasAssociateLabel = false
        Me.cboDistrict.IsMasterFile = false
        Me.cboDistrict.Location = New System.Drawing.Point(66, 19)
        Me.cboDistrict.Name = "cboDistrict"
        Me.cboDistrict.Size = New System.Drawing.Size(40, 22)
        Me.cboDistrict.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(221, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 265
        Me.Label3.Text = "Application ID:"
        '
        'cboAppID
        '
        Me.cboAppID.AssociateLabel = Nothing
        Me.cboAppID.AssociateLabelAutoSize = false
        Me.cboAppID.AssociateLabelHighlightOnFocus = false
        Me.cboAppID.AssociateLabelPadding = 0
        Me.cboAppID.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelPositionLeft
        Me.cboAppID.AssociateLabelText = Nothing
        Me.cboAppID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboAppID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAppID.BackColor = System.Drawing.Color.White
        Me.cboAppID.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAppID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppID.DropDownWidth = 200
        Me.cboAppID.Editable = true
        Me.cboAppID.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboAppID.FormattingEnabled = true
        Me.cboAppID.GrowOnGotFocus = false
        Me.cboAppID.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAppID.HasAssociateLabel = false
        Me.cboAppID.IsMasterFile = false
        Me.cboAppID.Location = New System.Drawing.Point(307, 19)
        Me.cboAppID.Name = "cboAppID"
        Me.cboAppID.Size = New System.Drawing.Size(66, 22)
        Me.cboAppID.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(116, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 263
        Me.Label2.Text = "Year:"
        '
        'cboDocType
        '
        Me.cboDocType.AssociateLabel = Nothing
        Me.cboDocType.AssociateLabelAutoSize = false
        Me.cboDocType.AssociateLabelHighlightOnFocus = false
        Me.cboDocType.AssociateLabelPadding = 0
        Me.cboDocType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelPositionLeft
        Me.cboDocType.AssociateLabelText = Nothing
        Me.cboDocType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboDocType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDocType.BackColor = System.Drawing.Color.White
        Me.cboDocType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDocType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocType.DropDownWidth = 200
        Me.cboDocType.Editable = true
        Me.cboDocType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboDocType.FormattingEnabled = true
        Me.cboDocType.GrowOnGotFocus = false
        Me.cboDocType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboDocType.HasAssociateLabel = false
        Me.cboDocType.IsMasterFile = false
        Me.cboDocType.Location = New System.Drawing.Point(479, 19)
        Me.cboDocType.Name = "cboDocType"
        Me.cboDocType.Size = New System.Drawing.Size(66, 22)
        Me.cboDocType.TabIndex = 3
        '
        'cboYear
        '
        Me.cboYear.AssociateLabel = Nothing
        Me.cboYear.AssociateLabelAutoSize = false
        Me.cboYear.AssociateLabelHighlightOnFocus = false
        Me.cboYear.AssociateLabelPadding = 0
        Me.cboYear.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelPositionLeft
        Me.cboYear.AssociateLabelText = Nothing
        Me.cboYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboYear.BackColor = System.Drawing.Color.White
        Me.cboYear.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.DropDownWidth = 50
        Me.cboYear.Editable = true
        Me.cboYear.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboYear.FormattingEnabled = true
        Me.cboYear.GrowOnGotFocus = false
        Me.cboYear.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboYear.HasAssociateLabel = false
        Me.cboYear.IsMasterFile = false
        Me.cboYear.Location = New System.Drawing.Point(158, 19)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(53, 22)
        Me.cboYear.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(383, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 267
        Me.Label4.Text = "Document Type:"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSearch, Me.mnuDisplayFile, Me.mnuImport, Me.mnuURL, Me.mnuDelete, Me.mnuUnDelete, Me.mnuPrintGrid, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSearch
        '
        Me.mnuSearch.Name = "mnuSearch"
        Me.mnuSearch.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuSearch.Size = New System.Drawing.Size(194, 22)
        Me.mnuSearch.Text = "Search"
        '
        'mnuDisplayFile
        '
        Me.mnuDisplayFile.Name = "mnuDisplayFile"
        Me.mnuDisplayFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F11),System.Windows.Forms.Keys)
        Me.mnuDisplayFile.Size = New System.Drawing.Size(194, 22)
        Me.mnuDisplayFile.Text = "Display File"
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuImport.Size = New System.Drawing.Size(194, 22)
        Me.mnuImport.Text = "Upload File"
        '
        'mnuURL
        '
        Me.mnuURL.Name = "mnuURL"
        Me.mnuURL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4),System.Windows.Forms.Keys)
        Me.mnuURL.Size = New System.Drawing.Size(194, 22)
        Me.mnuURL.Text = "Upload URL"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8),System.Windows.Forms.Keys)
        Me.mnuDelete.Size = New System.Drawing.Size(194, 22)
        Me.mnuDelete.Text = "Delete File"
        '
        'mnuPrintGrid
        '
        Me.mnuPrintGrid.Name = "mnuPrintGrid"
        Me.mnuPrintGrid.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11),System.Windows.Forms.Keys)
        Me.mnuPrintGrid.Size = New System.Drawing.Size(194, 22)
        Me.mnuPrintGrid.Text = "Grid Output"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(194, 22)
        Me.mnuPrint.Text = "Print.."
        Me.mnuPrint.ToolTipText = "Print this Form"
        '
        'tsbPrintForm
        '
        Me.tsbPrintForm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintForm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintForm.Name = "tsbPrintForm"
        Me.tsbPrintForm.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintForm.Text = "Print this Form"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(725, 24)
        Me.mnuMain.TabIndex = 28
        Me.mnuMain.Text = "MenuStrip1"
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
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.grdMain)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 189)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(701, 350)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = false
        '
        'grdMain
        '
        Me.grdMain.AllowAddNew = false
        Me.grdMain.AllowUserToAddRows = false
        Me.grdMain.AllowUserToDeleteRows = false
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(250,Byte),Integer), CType(CType(205,Byte),Integer))
        Me.grdMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdMain.AutoTabInReadOnlyCell = false
        Me.grdMain.ChangeCellOnRightClick = false
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.FileView
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMain.Editable = false
        Me.grdMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdMain.FileSaveLocation = ""
        Me.grdMain.GlobalGLDSYSDistrict = Nothing
        Me.grdMain.GridBold = false
        Me.grdMain.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.grdMain.GrowingCombo = false
        Me.grdMain.HeaderBold = false
        Me.grdMain.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.grdMain.ImportAllowFixedLengthFile = false
        Me.grdMain.ImportAppendData = true
        Me.grdMain.ImportBypassRowsWithDuplicateData = false
        Me.grdMain.ImportColumns = CType(0,Short)
        Me.grdMain.ImportFileLocation = Nothing
        Me.grdMain.ImportFixedLengthFileFilter = ""
        Me.grdMain.ImportFixedLengthFileFilterCol = -1
        Me.grdMain.ImportMaximumRows = 10000
        Me.grdMain.ImportProcessEveryAcctLine = false
        Me.grdMain.ImportRemoveHeader = true
        Me.grdMain.ImportReturnFixedLengthFileRow = false
        Me.grdMain.InterceptTabs = true
        Me.grdMain.JustCalculateNoOfPages = false
        Me.grdMain.Location = New System.Drawing.Point(3, 16)
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Persistence = false
        Me.grdMain.PresetNewAccountClassColumnWithWildCards = false
        Me.grdMain.ProcessBackTabKeyPressed = false
        Me.grdMain.RowHeight = 22
        Me.grdMain.Size = New System.Drawing.Size(695, 331)
        Me.grdMain.SmartCombo = false
        Me.grdMain.TabIndex = 0
        Me.grdMain.WordWrap = true
        '
        'tsbPrintGrid
        '
        Me.tsbPrintGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintGrid.Name = "tsbPrintGrid"
        Me.tsbPrintGrid.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintGrid.Text = "Print this Form"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 28)
        Me.tsbClose.Text = "Close"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSearch, Me.tsbClose, Me.tsbImport, Me.tsbURL, Me.tsbDelete, Me.tsbUnDelete, Me.ToolStripSeparator1, Me.tsbDisplayFile, Me.tsbPrintGrid, Me.tsbPrintForm})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(725, 31)
        Me.ToolStrip1.TabIndex = 29
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSearch
        '
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(46, 28)
        Me.tsbSearch.Text = "Search"
        Me.tsbSearch.ToolTipText = "Search [F3]"
        '
        'tsbImport
        '
        Me.tsbImport.Image = CType(resources.GetObject("tsbImport.Image"),System.Drawing.Image)
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(94, 28)
        Me.tsbImport.Text = "Upload File"
        '
        'tsbURL
        '
        Me.tsbURL.Image = CType(resources.GetObject("tsbURL.Image"),System.Drawing.Image)
        Me.tsbURL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbURL.Name = "tsbURL"
        Me.tsbURL.Size = New System.Drawing.Size(97, 28)
        Me.tsbURL.Text = "Upload URL"
        '
        'tsbDelete
        '
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(44, 28)
        Me.tsbDelete.Text = "Delete"
        '
        'tsbDisplayFile
        '
        Me.tsbDisplayFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDisplayFile.Image = CType(resources.GetObject("tsbDisplayFile.Image"),System.Drawing.Image)
        Me.tsbDisplayFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDisplayFile.Name = "tsbDisplayFile"
        Me.tsbDisplayFile.Size = New System.Drawing.Size(28, 28)
        Me.tsbDisplayFile.Text = "ToolStripButton1"
        '
        'tsbUnDelete
        '
        Me.tsbUnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUnDelete.Name = "tsbUnDelete"
        Me.tsbUnDelete.Size = New System.Drawing.Size(58, 28)
        Me.tsbUnDelete.Text = "Undelete"
        '
        'mnuUnDelete
        '
        Me.mnuUnDelete.Name = "mnuUnDelete"
        Me.mnuUnDelete.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift)  _
                    Or System.Windows.Forms.Keys.F8),System.Windows.Forms.Keys)
        Me.mnuUnDelete.Size = New System.Drawing.Size(265, 22)
        Me.mnuUnDelete.Text = "Undelete Attachment"
        '
        'frmViewFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 574)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmViewFiles"
        Me.Text = "frmViewFiles"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.mnuMain.ResumeLayout(false)
        Me.mnuMain.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        CType(Me.grdMain,System.ComponentModel.ISupportInitialize).EndInit
        Me.ToolStrip1.ResumeLayout(false)
        Me.ToolStrip1.PerformLayout
        CType(Me._AttachmentsBindingSource,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintForm As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents tsbPrintGrid As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDistrict As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboYear As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAppID As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboDocType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboFileType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtKey As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents dtpEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtpStart As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _AttachmentsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents mnuDisplayFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDisplayFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbURL As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuURL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbUnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuUnDelete As System.Windows.Forms.ToolStripMenuItem
End Class
