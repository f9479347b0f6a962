Partial Class frmPOCopy
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOCopy))
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.txtEndText = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.txtShipping = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.txtBuyer = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.txtBegText = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.txtSite = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.lblPercent = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblDiscount = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtDiscount = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
        Me.TeltanorLabel41 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbOptionsSep = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.txtShipPercent = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
        Me.lblMisc = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.tsbSave = New System.Windows.Forms.ToolStripButton
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.tsbClose = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton
        Me.cboEnd1 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnVendorLookup = New TELTANORSystem.GUI.Controls.TELTANORCommandButton
        Me.txtMisc = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.grpMain = New System.Windows.Forms.GroupBox
        Me.cboRouting = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.lblRouting = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboCommodity = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel28 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtProg = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel27 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtRoom = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.txtRm = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtFOB = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel26 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtTerms = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel25 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtPOType = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel24 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboPOType = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.cboReleased = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.lblReleased = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboShipLoc = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel22 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel18 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboSite = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.txtSubmittedBy = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel17 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtTax = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel21 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.dtpMiscDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.dtpDelDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboBuyer = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboConfirm = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel19 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtWarehouse = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtControl = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtStores = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboAddressNum = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.dtpRemoteDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtVendor = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblMiscDate = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.tsReturnShip = New System.Windows.Forms.ToolStripButton
        Me.txtShipNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.tsPrevShip = New System.Windows.Forms.ToolStripButton
        Me.tsFirstShip = New System.Windows.Forms.ToolStripButton
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.tsShip = New System.Windows.Forms.ToolStrip
        Me.tsNextShip = New System.Windows.Forms.ToolStripButton
        Me.tsLastShip = New System.Windows.Forms.ToolStripButton
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtRemitAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.txtVenAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.tabMainAdd = New System.Windows.Forms.TabPage
        Me.TabAddresses = New System.Windows.Forms.TabControl
        Me.tabExtraAdd = New System.Windows.Forms.TabPage
        Me.txtAddNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.tsAddAddress = New System.Windows.Forms.ToolStrip
        Me.tsFirstAdd = New System.Windows.Forms.ToolStripButton
        Me.tsPrevAdd = New System.Windows.Forms.ToolStripButton
        Me.tsNextAdd = New System.Windows.Forms.ToolStripButton
        Me.tsLastAdd = New System.Windows.Forms.ToolStripButton
        Me.tsReturnAdd = New System.Windows.Forms.ToolStripButton
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.txtBrowseAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.txtAltAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.tabSiteShip = New System.Windows.Forms.TabPage
        Me.txtBrowseShip = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.tabBegin = New System.Windows.Forms.TabPage
        Me.txtBegID = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.tsBegMess = New System.Windows.Forms.ToolStrip
        Me.tsFirstBeg = New System.Windows.Forms.ToolStripButton
        Me.tsPrevBeg = New System.Windows.Forms.ToolStripButton
        Me.tsNextBeg = New System.Windows.Forms.ToolStripButton
        Me.tsLastBeg = New System.Windows.Forms.ToolStripButton
        Me.tsBeg1 = New System.Windows.Forms.ToolStripButton
        Me.tsBeg2 = New System.Windows.Forms.ToolStripButton
        Me.tsBeg3 = New System.Windows.Forms.ToolStripButton
        Me.tsBeg4 = New System.Windows.Forms.ToolStripButton
        Me.tsBeg5 = New System.Windows.Forms.ToolStripButton
        Me.TeltanorLabel34 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboBeg5 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel33 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboBeg4 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel32 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboBeg3 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel31 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboBeg2 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel30 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboBeg1 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.tabEnd = New System.Windows.Forms.TabPage
        Me.txtEndID = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.tsEndMess = New System.Windows.Forms.ToolStrip
        Me.tsFirstEnd = New System.Windows.Forms.ToolStripButton
        Me.tsPrevEnd = New System.Windows.Forms.ToolStripButton
        Me.tsNextEnd = New System.Windows.Forms.ToolStripButton
        Me.tsLastEnd = New System.Windows.Forms.ToolStripButton
        Me.tsEnd1 = New System.Windows.Forms.ToolStripButton
        Me.tsEnd2 = New System.Windows.Forms.ToolStripButton
        Me.tsEnd3 = New System.Windows.Forms.ToolStripButton
        Me.tsEnd4 = New System.Windows.Forms.ToolStripButton
        Me.tsEnd5 = New System.Windows.Forms.ToolStripButton
        Me.TeltanorLabel35 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboEnd5 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel36 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboEnd4 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel37 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboEnd3 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel38 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboEnd2 = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel39 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.tslCancelled = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssStatus = New System.Windows.Forms.StatusStrip
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslChangeOrder = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslDatePaid = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslPrinted = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslAudit = New System.Windows.Forms.ToolStripStatusLabel
        Me.tmrGridAcctFocus = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET
        Me.txtNewReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.lblNewReq = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.tsShip.SuspendLayout()
        Me.tabMainAdd.SuspendLayout()
        Me.TabAddresses.SuspendLayout()
        Me.tabExtraAdd.SuspendLayout()
        Me.tsAddAddress.SuspendLayout()
        Me.tabSiteShip.SuspendLayout()
        Me.tabBegin.SuspendLayout()
        Me.tsBegMess.SuspendLayout()
        Me.tabEnd.SuspendLayout()
        Me.tsEndMess.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtEndText
        '
        Me.txtEndText.AllowNegativeNumbers = False
        Me.txtEndText.AssociateLabel = Nothing
        Me.txtEndText.AssociateLabelAutoSize = False
        Me.txtEndText.AssociateLabelHighlightOnFocus = False
        Me.txtEndText.AssociateLabelPadding = 0
        Me.txtEndText.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtEndText.AssociateLabelText = Nothing
        Me.txtEndText.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtEndText.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtEndText.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtEndText.ChangeBackColorOnFocus = True
        Me.txtEndText.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtEndText.Editable = False
        Me.txtEndText.EnforceLowerCase = False
        Me.txtEndText.EnforceNormalCase = False
        Me.txtEndText.EnforceUpperCase = False
        Me.txtEndText.HasAssociateLabel = False
        Me.txtEndText.Location = New System.Drawing.Point(355, 37)
        Me.txtEndText.MoneyPrecision = CType(2, Short)
        Me.txtEndText.Multiline = True
        Me.txtEndText.Name = "txtEndText"
        Me.txtEndText.ReadOnly = True
        Me.txtEndText.Size = New System.Drawing.Size(421, 143)
        Me.txtEndText.TabIndex = 84
        Me.txtEndText.TabStop = False
        '
        'txtShipping
        '
        Me.txtShipping.AllowNegativeNumbers = False
        Me.txtShipping.AssociateLabel = Nothing
        Me.txtShipping.AssociateLabelAutoSize = False
        Me.txtShipping.AssociateLabelHighlightOnFocus = False
        Me.txtShipping.AssociateLabelPadding = 0
        Me.txtShipping.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtShipping.AssociateLabelText = Nothing
        Me.txtShipping.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtShipping.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtShipping.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipping.ChangeBackColorOnFocus = True
        Me.txtShipping.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtShipping.Editable = True
        Me.txtShipping.EnforceLowerCase = False
        Me.txtShipping.EnforceNormalCase = False
        Me.txtShipping.EnforceUpperCase = False
        Me.txtShipping.HasAssociateLabel = False
        Me.txtShipping.Location = New System.Drawing.Point(595, 97)
        Me.txtShipping.MaxLength = 4
        Me.txtShipping.MoneyPrecision = CType(2, Short)
        Me.txtShipping.Name = "txtShipping"
        Me.txtShipping.Size = New System.Drawing.Size(38, 20)
        Me.txtShipping.TabIndex = 18
        '
        'txtBuyer
        '
        Me.txtBuyer.AllowNegativeNumbers = False
        Me.txtBuyer.AssociateLabel = Nothing
        Me.txtBuyer.AssociateLabelAutoSize = False
        Me.txtBuyer.AssociateLabelHighlightOnFocus = False
        Me.txtBuyer.AssociateLabelPadding = 0
        Me.txtBuyer.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtBuyer.AssociateLabelText = Nothing
        Me.txtBuyer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBuyer.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBuyer.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBuyer.ChangeBackColorOnFocus = True
        Me.txtBuyer.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtBuyer.Editable = True
        Me.txtBuyer.EnforceLowerCase = False
        Me.txtBuyer.EnforceNormalCase = False
        Me.txtBuyer.EnforceUpperCase = False
        Me.txtBuyer.HasAssociateLabel = False
        Me.txtBuyer.Location = New System.Drawing.Point(99, 177)
        Me.txtBuyer.MaxLength = 4
        Me.txtBuyer.MoneyPrecision = CType(2, Short)
        Me.txtBuyer.Name = "txtBuyer"
        Me.txtBuyer.Size = New System.Drawing.Size(38, 20)
        Me.txtBuyer.TabIndex = 26
        '
        'txtBegText
        '
        Me.txtBegText.AllowNegativeNumbers = False
        Me.txtBegText.AssociateLabel = Nothing
        Me.txtBegText.AssociateLabelAutoSize = False
        Me.txtBegText.AssociateLabelHighlightOnFocus = False
        Me.txtBegText.AssociateLabelPadding = 0
        Me.txtBegText.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtBegText.AssociateLabelText = Nothing
        Me.txtBegText.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBegText.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBegText.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBegText.ChangeBackColorOnFocus = True
        Me.txtBegText.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtBegText.Editable = False
        Me.txtBegText.EnforceLowerCase = False
        Me.txtBegText.EnforceNormalCase = False
        Me.txtBegText.EnforceUpperCase = False
        Me.txtBegText.HasAssociateLabel = False
        Me.txtBegText.Location = New System.Drawing.Point(355, 37)
        Me.txtBegText.MoneyPrecision = CType(2, Short)
        Me.txtBegText.Multiline = True
        Me.txtBegText.Name = "txtBegText"
        Me.txtBegText.ReadOnly = True
        Me.txtBegText.Size = New System.Drawing.Size(421, 143)
        Me.txtBegText.TabIndex = 71
        Me.txtBegText.TabStop = False
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(128, 22)
        Me.mnuExit.Text = "Close"
        '
        'txtSite
        '
        Me.txtSite.AllowNegativeNumbers = False
        Me.txtSite.AssociateLabel = Nothing
        Me.txtSite.AssociateLabelAutoSize = False
        Me.txtSite.AssociateLabelHighlightOnFocus = False
        Me.txtSite.AssociateLabelPadding = 0
        Me.txtSite.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtSite.AssociateLabelText = Nothing
        Me.txtSite.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSite.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSite.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSite.ChangeBackColorOnFocus = True
        Me.txtSite.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtSite.Editable = True
        Me.txtSite.EnforceLowerCase = False
        Me.txtSite.EnforceNormalCase = False
        Me.txtSite.EnforceUpperCase = False
        Me.txtSite.HasAssociateLabel = False
        Me.txtSite.Location = New System.Drawing.Point(52, 152)
        Me.txtSite.MaxLength = 4
        Me.txtSite.MoneyPrecision = CType(2, Short)
        Me.txtSite.Name = "txtSite"
        Me.txtSite.Size = New System.Drawing.Size(38, 20)
        Me.txtSite.TabIndex = 23
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.BorderColor = System.Drawing.Color.Blue
        Me.lblPercent.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPercent.BorderWidth = 1.3!
        Me.lblPercent.Location = New System.Drawing.Point(700, 207)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPercent.Size = New System.Drawing.Size(15, 13)
        Me.lblPercent.TabIndex = 74
        Me.lblPercent.Text = "%"
        Me.lblPercent.WillDrawBorder = True
        '
        'lblDiscount
        '
        Me.lblDiscount.AutoSize = True
        Me.lblDiscount.BorderColor = System.Drawing.Color.Blue
        Me.lblDiscount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDiscount.BorderWidth = 1.3!
        Me.lblDiscount.Location = New System.Drawing.Point(592, 208)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDiscount.Size = New System.Drawing.Size(52, 13)
        Me.lblDiscount.TabIndex = 73
        Me.lblDiscount.Text = "Discount:"
        Me.lblDiscount.WillDrawBorder = True
        '
        'txtDiscount
        '
        Me.txtDiscount.AutoCompleteCustomSource = False
        Me.txtDiscount.AutoCompleteMode = False
        Me.txtDiscount.AutoCompleteSource = False
        Me.txtDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDiscount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDiscount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDiscount.ChangeBackColorOnFocus = True
        Me.txtDiscount.CharacterCasing = False
        Me.txtDiscount.Editable = True
        Me.txtDiscount.FormattedValue = ".0000"
        Me.txtDiscount.GridReturnUnformatted = False
        Me.txtDiscount.HideSelection = False
        Me.txtDiscount.Lines = False
        Me.txtDiscount.Location = New System.Drawing.Point(646, 205)
        Me.txtDiscount.MaxAmount = 100
        Me.txtDiscount.MaxMinErrorChecking = True
        Me.txtDiscount.MinAmount = 0
        Me.txtDiscount.MoneyPrecision = 4
        Me.txtDiscount.Name = "txtDiscount"
        Me.txtDiscount.ScrollBars = False
        Me.txtDiscount.Size = New System.Drawing.Size(48, 20)
        Me.txtDiscount.TabIndex = 33
        Me.txtDiscount.Text = ".0000"
        Me.txtDiscount.UnformattedLength = 7
        Me.txtDiscount.UnformattedValue = "0000000"
        Me.txtDiscount.WordWrap = False
        '
        'TeltanorLabel41
        '
        Me.TeltanorLabel41.AutoSize = True
        Me.TeltanorLabel41.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel41.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel41.BorderWidth = 1.3!
        Me.TeltanorLabel41.Location = New System.Drawing.Point(752, 208)
        Me.TeltanorLabel41.Name = "TeltanorLabel41"
        Me.TeltanorLabel41.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel41.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel41.TabIndex = 70
        Me.TeltanorLabel41.Text = "Shipping %:"
        Me.TeltanorLabel41.WillDrawBorder = True
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(932, 24)
        Me.mnuMain.TabIndex = 74
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSave, Me.tsbOptionsSep, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSave.Size = New System.Drawing.Size(162, 22)
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save this Form"
        '
        'tsbOptionsSep
        '
        Me.tsbOptionsSep.Name = "tsbOptionsSep"
        Me.tsbOptionsSep.Size = New System.Drawing.Size(159, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(162, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'txtShipPercent
        '
        Me.txtShipPercent.AutoCompleteCustomSource = False
        Me.txtShipPercent.AutoCompleteMode = False
        Me.txtShipPercent.AutoCompleteSource = False
        Me.txtShipPercent.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipPercent.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtShipPercent.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipPercent.ChangeBackColorOnFocus = True
        Me.txtShipPercent.CharacterCasing = False
        Me.txtShipPercent.Editable = False
        Me.txtShipPercent.FormattedValue = "0"
        Me.txtShipPercent.GridReturnUnformatted = False
        Me.txtShipPercent.HideSelection = False
        Me.txtShipPercent.Lines = False
        Me.txtShipPercent.Location = New System.Drawing.Point(820, 204)
        Me.txtShipPercent.MaxAmount = 99
        Me.txtShipPercent.MaxMinErrorChecking = True
        Me.txtShipPercent.MinAmount = 0
        Me.txtShipPercent.MoneyPrecision = 0
        Me.txtShipPercent.Name = "txtShipPercent"
        Me.txtShipPercent.ReadOnly = True
        Me.txtShipPercent.ScrollBars = False
        Me.txtShipPercent.Size = New System.Drawing.Size(33, 20)
        Me.txtShipPercent.TabIndex = 34
        Me.txtShipPercent.TabStop = False
        Me.txtShipPercent.Text = "0"
        Me.txtShipPercent.UnformattedLength = 2
        Me.txtShipPercent.UnformattedValue = "00"
        Me.txtShipPercent.WordWrap = False
        '
        'lblMisc
        '
        Me.lblMisc.BorderColor = System.Drawing.Color.Blue
        Me.lblMisc.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblMisc.BorderWidth = 1.3!
        Me.lblMisc.Location = New System.Drawing.Point(731, 181)
        Me.lblMisc.Name = "lblMisc"
        Me.lblMisc.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblMisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMisc.Size = New System.Drawing.Size(84, 13)
        Me.lblMisc.TabIndex = 68
        Me.lblMisc.Text = "XXXXXXXX:"
        Me.lblMisc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMisc.WillDrawBorder = True
        '
        'tsbSave
        '
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(35, 22)
        Me.tsbSave.Text = "Save"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbClose, Me.ToolStripSeparator1, Me.tsbPrintScreen})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(932, 25)
        Me.tsMain.TabIndex = 75
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 22)
        Me.tsbClose.Text = "Close"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'cboEnd1
        '
        Me.cboEnd1.AssociateLabel = Nothing
        Me.cboEnd1.AssociateLabelAutoSize = False
        Me.cboEnd1.AssociateLabelHighlightOnFocus = False
        Me.cboEnd1.AssociateLabelPadding = 0
        Me.cboEnd1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboEnd1.AssociateLabelText = Nothing
        Me.cboEnd1.BackColor = System.Drawing.Color.White
        Me.cboEnd1.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboEnd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd1.Editable = True
        Me.cboEnd1.FormattingEnabled = True
        Me.cboEnd1.GrowOnGotFocus = False
        Me.cboEnd1.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboEnd1.HasAssociateLabel = False
        Me.cboEnd1.IsMasterFile = False
        Me.cboEnd1.Location = New System.Drawing.Point(125, 25)
        Me.cboEnd1.Name = "cboEnd1"
        Me.cboEnd1.Size = New System.Drawing.Size(93, 21)
        Me.cboEnd1.TabIndex = 74
        '
        'btnVendorLookup
        '
        Me.btnVendorLookup.DisabledImage = Nothing
        Me.btnVendorLookup.DisabledImageFileName = Nothing
        Me.btnVendorLookup.EnabledImage = Nothing
        Me.btnVendorLookup.EnabledImageFileName = Nothing
        Me.btnVendorLookup.HighlightColor = System.Drawing.Color.Blue
        Me.btnVendorLookup.HighlightOnMouseHover = True
        Me.btnVendorLookup.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.btnVendorLookup.HighlightRectOffset = 5
        Me.btnVendorLookup.HighlightWidth = 1.0!
        Me.btnVendorLookup.Location = New System.Drawing.Point(98, 43)
        Me.btnVendorLookup.Name = "btnVendorLookup"
        Me.btnVendorLookup.Size = New System.Drawing.Size(24, 24)
        Me.btnVendorLookup.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnVendorLookup, "Vendor Lookup")
        Me.btnVendorLookup.UseVisualStyleBackColor = True
        '
        'txtMisc
        '
        Me.txtMisc.AllowNegativeNumbers = False
        Me.txtMisc.AssociateLabel = Nothing
        Me.txtMisc.AssociateLabelAutoSize = False
        Me.txtMisc.AssociateLabelHighlightOnFocus = False
        Me.txtMisc.AssociateLabelPadding = 0
        Me.txtMisc.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtMisc.AssociateLabelText = Nothing
        Me.txtMisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtMisc.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtMisc.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtMisc.ChangeBackColorOnFocus = True
        Me.txtMisc.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtMisc.Editable = True
        Me.txtMisc.EnforceLowerCase = False
        Me.txtMisc.EnforceNormalCase = False
        Me.txtMisc.EnforceUpperCase = False
        Me.txtMisc.HasAssociateLabel = False
        Me.txtMisc.Location = New System.Drawing.Point(820, 178)
        Me.txtMisc.MaxLength = 4
        Me.txtMisc.MoneyPrecision = CType(2, Short)
        Me.txtMisc.Name = "txtMisc"
        Me.txtMisc.Size = New System.Drawing.Size(60, 20)
        Me.txtMisc.TabIndex = 30
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.txtShipping)
        Me.grpMain.Controls.Add(Me.txtBuyer)
        Me.grpMain.Controls.Add(Me.txtSite)
        Me.grpMain.Controls.Add(Me.lblPercent)
        Me.grpMain.Controls.Add(Me.lblDiscount)
        Me.grpMain.Controls.Add(Me.txtDiscount)
        Me.grpMain.Controls.Add(Me.TeltanorLabel41)
        Me.grpMain.Controls.Add(Me.txtShipPercent)
        Me.grpMain.Controls.Add(Me.lblMisc)
        Me.grpMain.Controls.Add(Me.txtMisc)
        Me.grpMain.Controls.Add(Me.cboRouting)
        Me.grpMain.Controls.Add(Me.lblRouting)
        Me.grpMain.Controls.Add(Me.cboCommodity)
        Me.grpMain.Controls.Add(Me.TeltanorLabel28)
        Me.grpMain.Controls.Add(Me.txtProg)
        Me.grpMain.Controls.Add(Me.TeltanorLabel27)
        Me.grpMain.Controls.Add(Me.txtRoom)
        Me.grpMain.Controls.Add(Me.txtRm)
        Me.grpMain.Controls.Add(Me.txtFOB)
        Me.grpMain.Controls.Add(Me.TeltanorLabel26)
        Me.grpMain.Controls.Add(Me.txtTerms)
        Me.grpMain.Controls.Add(Me.TeltanorLabel25)
        Me.grpMain.Controls.Add(Me.txtPOType)
        Me.grpMain.Controls.Add(Me.TeltanorLabel24)
        Me.grpMain.Controls.Add(Me.cboPOType)
        Me.grpMain.Controls.Add(Me.cboReleased)
        Me.grpMain.Controls.Add(Me.lblReleased)
        Me.grpMain.Controls.Add(Me.cboShipLoc)
        Me.grpMain.Controls.Add(Me.TeltanorLabel22)
        Me.grpMain.Controls.Add(Me.TeltanorLabel18)
        Me.grpMain.Controls.Add(Me.cboSite)
        Me.grpMain.Controls.Add(Me.txtSubmittedBy)
        Me.grpMain.Controls.Add(Me.TeltanorLabel17)
        Me.grpMain.Controls.Add(Me.txtTax)
        Me.grpMain.Controls.Add(Me.TeltanorLabel16)
        Me.grpMain.Controls.Add(Me.TeltanorLabel21)
        Me.grpMain.Controls.Add(Me.dtpMiscDate)
        Me.grpMain.Controls.Add(Me.dtpDelDate)
        Me.grpMain.Controls.Add(Me.TeltanorLabel7)
        Me.grpMain.Controls.Add(Me.cboBuyer)
        Me.grpMain.Controls.Add(Me.TeltanorLabel6)
        Me.grpMain.Controls.Add(Me.cboConfirm)
        Me.grpMain.Controls.Add(Me.TeltanorLabel19)
        Me.grpMain.Controls.Add(Me.txtWarehouse)
        Me.grpMain.Controls.Add(Me.TeltanorLabel14)
        Me.grpMain.Controls.Add(Me.txtControl)
        Me.grpMain.Controls.Add(Me.TeltanorLabel13)
        Me.grpMain.Controls.Add(Me.txtStores)
        Me.grpMain.Controls.Add(Me.TeltanorLabel10)
        Me.grpMain.Controls.Add(Me.txtReqNum)
        Me.grpMain.Controls.Add(Me.TeltanorLabel12)
        Me.grpMain.Controls.Add(Me.cboAddressNum)
        Me.grpMain.Controls.Add(Me.btnVendorLookup)
        Me.grpMain.Controls.Add(Me.dtpRemoteDate)
        Me.grpMain.Controls.Add(Me.txtPONumber)
        Me.grpMain.Controls.Add(Me.TeltanorLabel5)
        Me.grpMain.Controls.Add(Me.TeltanorLabel4)
        Me.grpMain.Controls.Add(Me.txtVendor)
        Me.grpMain.Controls.Add(Me.TeltanorLabel3)
        Me.grpMain.Controls.Add(Me.txtDescription)
        Me.grpMain.Controls.Add(Me.TeltanorLabel2)
        Me.grpMain.Controls.Add(Me.lblPONum)
        Me.grpMain.Controls.Add(Me.lblMiscDate)
        Me.grpMain.Location = New System.Drawing.Point(30, 139)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(886, 232)
        Me.grpMain.TabIndex = 72
        Me.grpMain.TabStop = False
        Me.grpMain.Text = "Requisition"
        '
        'cboRouting
        '
        Me.cboRouting.AssociateLabel = Nothing
        Me.cboRouting.AssociateLabelAutoSize = False
        Me.cboRouting.AssociateLabelHighlightOnFocus = False
        Me.cboRouting.AssociateLabelPadding = 0
        Me.cboRouting.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboRouting.AssociateLabelText = Nothing
        Me.cboRouting.BackColor = System.Drawing.Color.White
        Me.cboRouting.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboRouting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRouting.Editable = True
        Me.cboRouting.FormattingEnabled = True
        Me.cboRouting.GrowOnGotFocus = False
        Me.cboRouting.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboRouting.HasAssociateLabel = False
        Me.cboRouting.IsMasterFile = False
        Me.cboRouting.Location = New System.Drawing.Point(99, 205)
        Me.cboRouting.Name = "cboRouting"
        Me.cboRouting.Size = New System.Drawing.Size(234, 21)
        Me.cboRouting.TabIndex = 31
        '
        'lblRouting
        '
        Me.lblRouting.AutoSize = True
        Me.lblRouting.BorderColor = System.Drawing.Color.Blue
        Me.lblRouting.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblRouting.BorderWidth = 1.3!
        Me.lblRouting.Location = New System.Drawing.Point(14, 208)
        Me.lblRouting.Name = "lblRouting"
        Me.lblRouting.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblRouting.Size = New System.Drawing.Size(79, 13)
        Me.lblRouting.TabIndex = 66
        Me.lblRouting.Text = "Routing Group:"
        Me.lblRouting.WillDrawBorder = True
        '
        'cboCommodity
        '
        Me.cboCommodity.AssociateLabel = Nothing
        Me.cboCommodity.AssociateLabelAutoSize = False
        Me.cboCommodity.AssociateLabelHighlightOnFocus = False
        Me.cboCommodity.AssociateLabelPadding = 0
        Me.cboCommodity.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboCommodity.AssociateLabelText = Nothing
        Me.cboCommodity.BackColor = System.Drawing.Color.White
        Me.cboCommodity.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboCommodity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommodity.Editable = True
        Me.cboCommodity.FormattingEnabled = True
        Me.cboCommodity.GrowOnGotFocus = False
        Me.cboCommodity.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboCommodity.HasAssociateLabel = False
        Me.cboCommodity.IsMasterFile = False
        Me.cboCommodity.Location = New System.Drawing.Point(646, 123)
        Me.cboCommodity.Name = "cboCommodity"
        Me.cboCommodity.Size = New System.Drawing.Size(234, 21)
        Me.cboCommodity.TabIndex = 22
        '
        'TeltanorLabel28
        '
        Me.TeltanorLabel28.AutoSize = True
        Me.TeltanorLabel28.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel28.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel28.BorderWidth = 1.3!
        Me.TeltanorLabel28.Location = New System.Drawing.Point(579, 127)
        Me.TeltanorLabel28.Name = "TeltanorLabel28"
        Me.TeltanorLabel28.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel28.Size = New System.Drawing.Size(61, 13)
        Me.TeltanorLabel28.TabIndex = 64
        Me.TeltanorLabel28.Text = "Commodity:"
        Me.TeltanorLabel28.WillDrawBorder = True
        '
        'txtProg
        '
        Me.txtProg.AllowNegativeNumbers = False
        Me.txtProg.AssociateLabel = Nothing
        Me.txtProg.AssociateLabelAutoSize = False
        Me.txtProg.AssociateLabelHighlightOnFocus = False
        Me.txtProg.AssociateLabelPadding = 0
        Me.txtProg.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtProg.AssociateLabelText = Nothing
        Me.txtProg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtProg.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtProg.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtProg.ChangeBackColorOnFocus = True
        Me.txtProg.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtProg.Editable = True
        Me.txtProg.EnforceLowerCase = False
        Me.txtProg.EnforceNormalCase = False
        Me.txtProg.EnforceUpperCase = False
        Me.txtProg.HasAssociateLabel = False
        Me.txtProg.Location = New System.Drawing.Point(409, 177)
        Me.txtProg.MaxLength = 20
        Me.txtProg.MoneyPrecision = CType(2, Short)
        Me.txtProg.Name = "txtProg"
        Me.txtProg.Size = New System.Drawing.Size(165, 20)
        Me.txtProg.TabIndex = 28
        '
        'TeltanorLabel27
        '
        Me.TeltanorLabel27.AutoSize = True
        Me.TeltanorLabel27.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel27.BorderWidth = 1.3!
        Me.TeltanorLabel27.Location = New System.Drawing.Point(354, 181)
        Me.TeltanorLabel27.Name = "TeltanorLabel27"
        Me.TeltanorLabel27.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.Size = New System.Drawing.Size(49, 13)
        Me.TeltanorLabel27.TabIndex = 63
        Me.TeltanorLabel27.Text = "Program:"
        Me.TeltanorLabel27.WillDrawBorder = True
        '
        'txtRoom
        '
        Me.txtRoom.AllowNegativeNumbers = False
        Me.txtRoom.AssociateLabel = Nothing
        Me.txtRoom.AssociateLabelAutoSize = False
        Me.txtRoom.AssociateLabelHighlightOnFocus = False
        Me.txtRoom.AssociateLabelPadding = 0
        Me.txtRoom.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtRoom.AssociateLabelText = Nothing
        Me.txtRoom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRoom.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRoom.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRoom.ChangeBackColorOnFocus = True
        Me.txtRoom.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtRoom.Editable = True
        Me.txtRoom.EnforceLowerCase = False
        Me.txtRoom.EnforceNormalCase = False
        Me.txtRoom.EnforceUpperCase = False
        Me.txtRoom.HasAssociateLabel = False
        Me.txtRoom.Location = New System.Drawing.Point(409, 205)
        Me.txtRoom.MaxLength = 20
        Me.txtRoom.MoneyPrecision = CType(2, Short)
        Me.txtRoom.Name = "txtRoom"
        Me.txtRoom.Size = New System.Drawing.Size(165, 20)
        Me.txtRoom.TabIndex = 32
        '
        'txtRm
        '
        Me.txtRm.AutoSize = True
        Me.txtRm.BorderColor = System.Drawing.Color.Blue
        Me.txtRm.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.txtRm.BorderWidth = 1.3!
        Me.txtRm.Location = New System.Drawing.Point(365, 208)
        Me.txtRm.Name = "txtRm"
        Me.txtRm.OnFocusForeColor = System.Drawing.Color.Blue
        Me.txtRm.Size = New System.Drawing.Size(38, 13)
        Me.txtRm.TabIndex = 61
        Me.txtRm.Text = "Room:"
        Me.txtRm.WillDrawBorder = True
        '
        'txtFOB
        '
        Me.txtFOB.AllowNegativeNumbers = False
        Me.txtFOB.AssociateLabel = Nothing
        Me.txtFOB.AssociateLabelAutoSize = False
        Me.txtFOB.AssociateLabelHighlightOnFocus = False
        Me.txtFOB.AssociateLabelPadding = 0
        Me.txtFOB.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFOB.AssociateLabelText = Nothing
        Me.txtFOB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFOB.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFOB.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFOB.ChangeBackColorOnFocus = True
        Me.txtFOB.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtFOB.Editable = True
        Me.txtFOB.EnforceLowerCase = False
        Me.txtFOB.EnforceNormalCase = False
        Me.txtFOB.EnforceUpperCase = False
        Me.txtFOB.HasAssociateLabel = False
        Me.txtFOB.Location = New System.Drawing.Point(409, 151)
        Me.txtFOB.MaxLength = 20
        Me.txtFOB.MoneyPrecision = CType(2, Short)
        Me.txtFOB.Name = "txtFOB"
        Me.txtFOB.Size = New System.Drawing.Size(165, 20)
        Me.txtFOB.TabIndex = 25
        '
        'TeltanorLabel26
        '
        Me.TeltanorLabel26.AutoSize = True
        Me.TeltanorLabel26.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel26.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel26.BorderWidth = 1.3!
        Me.TeltanorLabel26.Location = New System.Drawing.Point(372, 155)
        Me.TeltanorLabel26.Name = "TeltanorLabel26"
        Me.TeltanorLabel26.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel26.Size = New System.Drawing.Size(31, 13)
        Me.TeltanorLabel26.TabIndex = 59
        Me.TeltanorLabel26.Text = "FOB:"
        Me.TeltanorLabel26.WillDrawBorder = True
        '
        'txtTerms
        '
        Me.txtTerms.AllowNegativeNumbers = False
        Me.txtTerms.AssociateLabel = Nothing
        Me.txtTerms.AssociateLabelAutoSize = False
        Me.txtTerms.AssociateLabelHighlightOnFocus = False
        Me.txtTerms.AssociateLabelPadding = 0
        Me.txtTerms.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtTerms.AssociateLabelText = Nothing
        Me.txtTerms.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTerms.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTerms.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTerms.ChangeBackColorOnFocus = True
        Me.txtTerms.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtTerms.Editable = True
        Me.txtTerms.EnforceLowerCase = False
        Me.txtTerms.EnforceNormalCase = False
        Me.txtTerms.EnforceUpperCase = False
        Me.txtTerms.HasAssociateLabel = False
        Me.txtTerms.Location = New System.Drawing.Point(409, 124)
        Me.txtTerms.MaxLength = 20
        Me.txtTerms.MoneyPrecision = CType(2, Short)
        Me.txtTerms.Name = "txtTerms"
        Me.txtTerms.Size = New System.Drawing.Size(165, 20)
        Me.txtTerms.TabIndex = 21
        '
        'TeltanorLabel25
        '
        Me.TeltanorLabel25.AutoSize = True
        Me.TeltanorLabel25.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel25.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel25.BorderWidth = 1.3!
        Me.TeltanorLabel25.Location = New System.Drawing.Point(364, 127)
        Me.TeltanorLabel25.Name = "TeltanorLabel25"
        Me.TeltanorLabel25.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel25.Size = New System.Drawing.Size(39, 13)
        Me.TeltanorLabel25.TabIndex = 57
        Me.TeltanorLabel25.Text = "Terms:"
        Me.TeltanorLabel25.WillDrawBorder = True
        '
        'txtPOType
        '
        Me.txtPOType.AllowNegativeNumbers = False
        Me.txtPOType.AssociateLabel = Nothing
        Me.txtPOType.AssociateLabelAutoSize = False
        Me.txtPOType.AssociateLabelHighlightOnFocus = False
        Me.txtPOType.AssociateLabelPadding = 0
        Me.txtPOType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOType.AssociateLabelText = Nothing
        Me.txtPOType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOType.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOType.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOType.ChangeBackColorOnFocus = True
        Me.txtPOType.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtPOType.Editable = True
        Me.txtPOType.EnforceLowerCase = False
        Me.txtPOType.EnforceNormalCase = False
        Me.txtPOType.EnforceUpperCase = False
        Me.txtPOType.HasAssociateLabel = False
        Me.txtPOType.Location = New System.Drawing.Point(99, 71)
        Me.txtPOType.MaxLength = 2
        Me.txtPOType.MoneyPrecision = CType(2, Short)
        Me.txtPOType.Name = "txtPOType"
        Me.txtPOType.Size = New System.Drawing.Size(33, 20)
        Me.txtPOType.TabIndex = 13
        '
        'TeltanorLabel24
        '
        Me.TeltanorLabel24.AutoSize = True
        Me.TeltanorLabel24.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel24.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel24.BorderWidth = 1.3!
        Me.TeltanorLabel24.Location = New System.Drawing.Point(41, 74)
        Me.TeltanorLabel24.Name = "TeltanorLabel24"
        Me.TeltanorLabel24.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel24.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel24.TabIndex = 55
        Me.TeltanorLabel24.Text = "PO Type:"
        Me.TeltanorLabel24.WillDrawBorder = True
        '
        'cboPOType
        '
        Me.cboPOType.AssociateLabel = Nothing
        Me.cboPOType.AssociateLabelAutoSize = False
        Me.cboPOType.AssociateLabelHighlightOnFocus = False
        Me.cboPOType.AssociateLabelPadding = 0
        Me.cboPOType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboPOType.AssociateLabelText = Nothing
        Me.cboPOType.BackColor = System.Drawing.Color.White
        Me.cboPOType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPOType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPOType.Editable = True
        Me.cboPOType.FormattingEnabled = True
        Me.cboPOType.GrowOnGotFocus = False
        Me.cboPOType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboPOType.HasAssociateLabel = False
        Me.cboPOType.IsMasterFile = False
        Me.cboPOType.Location = New System.Drawing.Point(99, 71)
        Me.cboPOType.Name = "cboPOType"
        Me.cboPOType.Size = New System.Drawing.Size(234, 21)
        Me.cboPOType.TabIndex = 12
        '
        'cboReleased
        '
        Me.cboReleased.AssociateLabel = Nothing
        Me.cboReleased.AssociateLabelAutoSize = False
        Me.cboReleased.AssociateLabelHighlightOnFocus = False
        Me.cboReleased.AssociateLabelPadding = 0
        Me.cboReleased.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboReleased.AssociateLabelText = Nothing
        Me.cboReleased.BackColor = System.Drawing.Color.White
        Me.cboReleased.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboReleased.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReleased.Editable = True
        Me.cboReleased.FormattingEnabled = True
        Me.cboReleased.GrowOnGotFocus = False
        Me.cboReleased.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboReleased.HasAssociateLabel = False
        Me.cboReleased.IsMasterFile = False
        Me.cboReleased.Location = New System.Drawing.Point(646, 44)
        Me.cboReleased.Name = "cboReleased"
        Me.cboReleased.Size = New System.Drawing.Size(59, 21)
        Me.cboReleased.TabIndex = 9
        '
        'lblReleased
        '
        Me.lblReleased.AutoSize = True
        Me.lblReleased.BorderColor = System.Drawing.Color.Blue
        Me.lblReleased.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblReleased.BorderWidth = 1.3!
        Me.lblReleased.Location = New System.Drawing.Point(585, 49)
        Me.lblReleased.Name = "lblReleased"
        Me.lblReleased.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblReleased.Size = New System.Drawing.Size(55, 13)
        Me.lblReleased.TabIndex = 51
        Me.lblReleased.Text = "Released:"
        Me.lblReleased.WillDrawBorder = True
        '
        'cboShipLoc
        '
        Me.cboShipLoc.AssociateLabel = Nothing
        Me.cboShipLoc.AssociateLabelAutoSize = False
        Me.cboShipLoc.AssociateLabelHighlightOnFocus = False
        Me.cboShipLoc.AssociateLabelPadding = 0
        Me.cboShipLoc.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboShipLoc.AssociateLabelText = Nothing
        Me.cboShipLoc.BackColor = System.Drawing.Color.White
        Me.cboShipLoc.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboShipLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShipLoc.Editable = True
        Me.cboShipLoc.FormattingEnabled = True
        Me.cboShipLoc.GrowOnGotFocus = False
        Me.cboShipLoc.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboShipLoc.HasAssociateLabel = False
        Me.cboShipLoc.IsMasterFile = False
        Me.cboShipLoc.Location = New System.Drawing.Point(646, 97)
        Me.cboShipLoc.Name = "cboShipLoc"
        Me.cboShipLoc.Size = New System.Drawing.Size(234, 21)
        Me.cboShipLoc.TabIndex = 19
        '
        'TeltanorLabel22
        '
        Me.TeltanorLabel22.AutoSize = True
        Me.TeltanorLabel22.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel22.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel22.BorderWidth = 1.3!
        Me.TeltanorLabel22.Location = New System.Drawing.Point(463, 99)
        Me.TeltanorLabel22.Name = "TeltanorLabel22"
        Me.TeltanorLabel22.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel22.Size = New System.Drawing.Size(15, 13)
        Me.TeltanorLabel22.TabIndex = 49
        Me.TeltanorLabel22.Text = "%"
        Me.TeltanorLabel22.WillDrawBorder = True
        '
        'TeltanorLabel18
        '
        Me.TeltanorLabel18.AutoSize = True
        Me.TeltanorLabel18.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel18.BorderWidth = 1.3!
        Me.TeltanorLabel18.Location = New System.Drawing.Point(364, 100)
        Me.TeltanorLabel18.Name = "TeltanorLabel18"
        Me.TeltanorLabel18.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.Size = New System.Drawing.Size(39, 13)
        Me.TeltanorLabel18.TabIndex = 48
        Me.TeltanorLabel18.Text = "Tax %:"
        Me.TeltanorLabel18.WillDrawBorder = True
        '
        'cboSite
        '
        Me.cboSite.AssociateLabel = Nothing
        Me.cboSite.AssociateLabelAutoSize = False
        Me.cboSite.AssociateLabelHighlightOnFocus = False
        Me.cboSite.AssociateLabelPadding = 0
        Me.cboSite.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboSite.AssociateLabelText = Nothing
        Me.cboSite.BackColor = System.Drawing.Color.White
        Me.cboSite.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboSite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSite.Editable = True
        Me.cboSite.FormattingEnabled = True
        Me.cboSite.GrowOnGotFocus = False
        Me.cboSite.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboSite.HasAssociateLabel = False
        Me.cboSite.IsMasterFile = False
        Me.cboSite.Location = New System.Drawing.Point(99, 151)
        Me.cboSite.Name = "cboSite"
        Me.cboSite.Size = New System.Drawing.Size(234, 21)
        Me.cboSite.TabIndex = 24
        '
        'txtSubmittedBy
        '
        Me.txtSubmittedBy.AllowNegativeNumbers = False
        Me.txtSubmittedBy.AssociateLabel = Nothing
        Me.txtSubmittedBy.AssociateLabelAutoSize = False
        Me.txtSubmittedBy.AssociateLabelHighlightOnFocus = False
        Me.txtSubmittedBy.AssociateLabelPadding = 0
        Me.txtSubmittedBy.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtSubmittedBy.AssociateLabelText = Nothing
        Me.txtSubmittedBy.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSubmittedBy.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSubmittedBy.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSubmittedBy.ChangeBackColorOnFocus = True
        Me.txtSubmittedBy.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtSubmittedBy.Editable = True
        Me.txtSubmittedBy.EnforceLowerCase = False
        Me.txtSubmittedBy.EnforceNormalCase = False
        Me.txtSubmittedBy.EnforceUpperCase = False
        Me.txtSubmittedBy.HasAssociateLabel = False
        Me.txtSubmittedBy.Location = New System.Drawing.Point(99, 126)
        Me.txtSubmittedBy.MaxLength = 30
        Me.txtSubmittedBy.MoneyPrecision = CType(2, Short)
        Me.txtSubmittedBy.Name = "txtSubmittedBy"
        Me.txtSubmittedBy.Size = New System.Drawing.Size(234, 20)
        Me.txtSubmittedBy.TabIndex = 20
        '
        'TeltanorLabel17
        '
        Me.TeltanorLabel17.AutoSize = True
        Me.TeltanorLabel17.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel17.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel17.BorderWidth = 1.3!
        Me.TeltanorLabel17.Location = New System.Drawing.Point(542, 100)
        Me.TeltanorLabel17.Name = "TeltanorLabel17"
        Me.TeltanorLabel17.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel17.Size = New System.Drawing.Size(47, 13)
        Me.TeltanorLabel17.TabIndex = 33
        Me.TeltanorLabel17.Text = "Ship To:"
        Me.TeltanorLabel17.WillDrawBorder = True
        '
        'txtTax
        '
        Me.txtTax.AutoCompleteCustomSource = False
        Me.txtTax.AutoCompleteMode = False
        Me.txtTax.AutoCompleteSource = False
        Me.txtTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTax.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTax.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTax.ChangeBackColorOnFocus = True
        Me.txtTax.CharacterCasing = False
        Me.txtTax.Editable = True
        Me.txtTax.FormattedValue = ".000"
        Me.txtTax.GridReturnUnformatted = False
        Me.txtTax.HideSelection = False
        Me.txtTax.Lines = False
        Me.txtTax.Location = New System.Drawing.Point(409, 97)
        Me.txtTax.MaxAmount = 99.999
        Me.txtTax.MaxMinErrorChecking = True
        Me.txtTax.MinAmount = 0
        Me.txtTax.MoneyPrecision = 3
        Me.txtTax.Name = "txtTax"
        Me.txtTax.ScrollBars = False
        Me.txtTax.Size = New System.Drawing.Size(48, 20)
        Me.txtTax.TabIndex = 17
        Me.txtTax.Text = ".000"
        Me.txtTax.UnformattedLength = 4
        Me.txtTax.UnformattedValue = "0000"
        Me.txtTax.WordWrap = False
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.AutoSize = True
        Me.TeltanorLabel16.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel16.BorderWidth = 1.3!
        Me.TeltanorLabel16.Location = New System.Drawing.Point(581, 74)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.Size = New System.Drawing.Size(59, 13)
        Me.TeltanorLabel16.TabIndex = 31
        Me.TeltanorLabel16.Text = "Confirming:"
        Me.TeltanorLabel16.WillDrawBorder = True
        '
        'TeltanorLabel21
        '
        Me.TeltanorLabel21.AutoSize = True
        Me.TeltanorLabel21.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel21.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel21.BorderWidth = 1.3!
        Me.TeltanorLabel21.Location = New System.Drawing.Point(22, 129)
        Me.TeltanorLabel21.Name = "TeltanorLabel21"
        Me.TeltanorLabel21.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel21.Size = New System.Drawing.Size(71, 13)
        Me.TeltanorLabel21.TabIndex = 46
        Me.TeltanorLabel21.Text = "Submitted by:"
        Me.TeltanorLabel21.WillDrawBorder = True
        '
        'dtpMiscDate
        '
        Me.dtpMiscDate.AssociateLabel = Nothing
        Me.dtpMiscDate.AssociateLabelAutoSize = False
        Me.dtpMiscDate.AssociateLabelHighlightOnFocus = False
        Me.dtpMiscDate.AssociateLabelPadding = 0
        Me.dtpMiscDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.dtpMiscDate.AssociateLabelText = Nothing
        Me.dtpMiscDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpMiscDate.ChangeBackColorOnFocus = True
        Me.dtpMiscDate.CustomFormat = "MM/dd/yyyy"
        Me.dtpMiscDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Original
        Me.dtpMiscDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.dtpMiscDate.Editable = True
        Me.dtpMiscDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMiscDate.HasAssociateLabel = False
        Me.dtpMiscDate.Location = New System.Drawing.Point(646, 178)
        Me.dtpMiscDate.Name = "dtpMiscDate"
        Me.dtpMiscDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpMiscDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Classic
        Me.dtpMiscDate.TabIndex = 29
        Me.dtpMiscDate.TabStop = False
        Me.dtpMiscDate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        '
        'dtpDelDate
        '
        Me.dtpDelDate.AssociateLabel = Nothing
        Me.dtpDelDate.AssociateLabelAutoSize = False
        Me.dtpDelDate.AssociateLabelHighlightOnFocus = False
        Me.dtpDelDate.AssociateLabelPadding = 0
        Me.dtpDelDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.dtpDelDate.AssociateLabelText = Nothing
        Me.dtpDelDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpDelDate.ChangeBackColorOnFocus = True
        Me.dtpDelDate.CustomFormat = "MM/dd/yyyy"
        Me.dtpDelDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Original
        Me.dtpDelDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.dtpDelDate.Editable = True
        Me.dtpDelDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDelDate.HasAssociateLabel = False
        Me.dtpDelDate.Location = New System.Drawing.Point(409, 71)
        Me.dtpDelDate.Name = "dtpDelDate"
        Me.dtpDelDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpDelDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Classic
        Me.dtpDelDate.TabIndex = 14
        Me.dtpDelDate.TabStop = False
        Me.dtpDelDate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(340, 74)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(63, 13)
        Me.TeltanorLabel7.TabIndex = 40
        Me.TeltanorLabel7.Text = "Delivery By:"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'cboBuyer
        '
        Me.cboBuyer.AssociateLabel = Nothing
        Me.cboBuyer.AssociateLabelAutoSize = False
        Me.cboBuyer.AssociateLabelHighlightOnFocus = False
        Me.cboBuyer.AssociateLabelPadding = 0
        Me.cboBuyer.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboBuyer.AssociateLabelText = Nothing
        Me.cboBuyer.BackColor = System.Drawing.Color.White
        Me.cboBuyer.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBuyer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuyer.Editable = True
        Me.cboBuyer.FormattingEnabled = True
        Me.cboBuyer.GrowOnGotFocus = False
        Me.cboBuyer.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboBuyer.HasAssociateLabel = False
        Me.cboBuyer.IsMasterFile = False
        Me.cboBuyer.Location = New System.Drawing.Point(99, 176)
        Me.cboBuyer.Name = "cboBuyer"
        Me.cboBuyer.Size = New System.Drawing.Size(234, 21)
        Me.cboBuyer.TabIndex = 27
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(56, 179)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(37, 13)
        Me.TeltanorLabel6.TabIndex = 37
        Me.TeltanorLabel6.Text = "Buyer:"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'cboConfirm
        '
        Me.cboConfirm.AssociateLabel = Nothing
        Me.cboConfirm.AssociateLabelAutoSize = False
        Me.cboConfirm.AssociateLabelHighlightOnFocus = False
        Me.cboConfirm.AssociateLabelPadding = 0
        Me.cboConfirm.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboConfirm.AssociateLabelText = Nothing
        Me.cboConfirm.BackColor = System.Drawing.Color.White
        Me.cboConfirm.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboConfirm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConfirm.Editable = True
        Me.cboConfirm.FormattingEnabled = True
        Me.cboConfirm.GrowOnGotFocus = False
        Me.cboConfirm.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboConfirm.HasAssociateLabel = False
        Me.cboConfirm.IsMasterFile = False
        Me.cboConfirm.Location = New System.Drawing.Point(646, 72)
        Me.cboConfirm.Name = "cboConfirm"
        Me.cboConfirm.Size = New System.Drawing.Size(234, 21)
        Me.cboConfirm.TabIndex = 15
        '
        'TeltanorLabel19
        '
        Me.TeltanorLabel19.AutoSize = True
        Me.TeltanorLabel19.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel19.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel19.BorderWidth = 1.3!
        Me.TeltanorLabel19.Location = New System.Drawing.Point(18, 154)
        Me.TeltanorLabel19.Name = "TeltanorLabel19"
        Me.TeltanorLabel19.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel19.Size = New System.Drawing.Size(28, 13)
        Me.TeltanorLabel19.TabIndex = 35
        Me.TeltanorLabel19.Text = "Site:"
        Me.TeltanorLabel19.WillDrawBorder = True
        '
        'txtWarehouse
        '
        Me.txtWarehouse.AllowNegativeNumbers = False
        Me.txtWarehouse.AssociateLabel = Nothing
        Me.txtWarehouse.AssociateLabelAutoSize = False
        Me.txtWarehouse.AssociateLabelHighlightOnFocus = False
        Me.txtWarehouse.AssociateLabelPadding = 0
        Me.txtWarehouse.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtWarehouse.AssociateLabelText = Nothing
        Me.txtWarehouse.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtWarehouse.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtWarehouse.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtWarehouse.ChangeBackColorOnFocus = True
        Me.txtWarehouse.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtWarehouse.Editable = False
        Me.txtWarehouse.EnforceLowerCase = False
        Me.txtWarehouse.EnforceNormalCase = False
        Me.txtWarehouse.EnforceUpperCase = False
        Me.txtWarehouse.HasAssociateLabel = False
        Me.txtWarehouse.Location = New System.Drawing.Point(646, 19)
        Me.txtWarehouse.MaxLength = 6
        Me.txtWarehouse.MoneyPrecision = CType(2, Short)
        Me.txtWarehouse.Name = "txtWarehouse"
        Me.txtWarehouse.ReadOnly = True
        Me.txtWarehouse.Size = New System.Drawing.Size(33, 20)
        Me.txtWarehouse.TabIndex = 3
        Me.txtWarehouse.TabStop = False
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.AutoSize = True
        Me.TeltanorLabel14.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel14.BorderWidth = 1.3!
        Me.TeltanorLabel14.Location = New System.Drawing.Point(575, 22)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel14.TabIndex = 27
        Me.TeltanorLabel14.Text = "Warehouse:"
        Me.TeltanorLabel14.WillDrawBorder = True
        '
        'txtControl
        '
        Me.txtControl.AllowNegativeNumbers = False
        Me.txtControl.AssociateLabel = Nothing
        Me.txtControl.AssociateLabelAutoSize = False
        Me.txtControl.AssociateLabelHighlightOnFocus = False
        Me.txtControl.AssociateLabelPadding = 0
        Me.txtControl.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtControl.AssociateLabelText = Nothing
        Me.txtControl.BackColor = System.Drawing.Color.White
        Me.txtControl.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtControl.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtControl.ChangeBackColorOnFocus = True
        Me.txtControl.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtControl.Editable = True
        Me.txtControl.EnforceLowerCase = False
        Me.txtControl.EnforceNormalCase = False
        Me.txtControl.EnforceUpperCase = False
        Me.txtControl.HasAssociateLabel = False
        Me.txtControl.Location = New System.Drawing.Point(409, 20)
        Me.txtControl.MaxLength = 10
        Me.txtControl.MoneyPrecision = CType(2, Short)
        Me.txtControl.Name = "txtControl"
        Me.txtControl.Size = New System.Drawing.Size(78, 20)
        Me.txtControl.TabIndex = 2
        Me.txtControl.TabStop = False
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.AutoSize = True
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(350, 23)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(53, 13)
        Me.TeltanorLabel13.TabIndex = 25
        Me.TeltanorLabel13.Text = "Control #:"
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'txtStores
        '
        Me.txtStores.AllowNegativeNumbers = False
        Me.txtStores.AssociateLabel = Nothing
        Me.txtStores.AssociateLabelAutoSize = False
        Me.txtStores.AssociateLabelHighlightOnFocus = False
        Me.txtStores.AssociateLabelPadding = 0
        Me.txtStores.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtStores.AssociateLabelText = Nothing
        Me.txtStores.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtStores.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtStores.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtStores.ChangeBackColorOnFocus = True
        Me.txtStores.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtStores.Editable = False
        Me.txtStores.EnforceLowerCase = False
        Me.txtStores.EnforceNormalCase = False
        Me.txtStores.EnforceUpperCase = False
        Me.txtStores.HasAssociateLabel = False
        Me.txtStores.Location = New System.Drawing.Point(821, 19)
        Me.txtStores.MaxLength = 6
        Me.txtStores.MoneyPrecision = CType(2, Short)
        Me.txtStores.Name = "txtStores"
        Me.txtStores.ReadOnly = True
        Me.txtStores.Size = New System.Drawing.Size(48, 20)
        Me.txtStores.TabIndex = 4
        Me.txtStores.TabStop = False
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(746, 22)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(69, 13)
        Me.TeltanorLabel10.TabIndex = 23
        Me.TeltanorLabel10.Text = "Stores Order:"
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'txtReqNum
        '
        Me.txtReqNum.AllowNegativeNumbers = False
        Me.txtReqNum.AssociateLabel = Nothing
        Me.txtReqNum.AssociateLabelAutoSize = False
        Me.txtReqNum.AssociateLabelHighlightOnFocus = False
        Me.txtReqNum.AssociateLabelPadding = 0
        Me.txtReqNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtReqNum.AssociateLabelText = Nothing
        Me.txtReqNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNum.ChangeBackColorOnFocus = True
        Me.txtReqNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtReqNum.Editable = True
        Me.txtReqNum.EnforceLowerCase = False
        Me.txtReqNum.EnforceNormalCase = False
        Me.txtReqNum.EnforceUpperCase = False
        Me.txtReqNum.HasAssociateLabel = False
        Me.txtReqNum.Location = New System.Drawing.Point(99, 20)
        Me.txtReqNum.MaxLength = 6
        Me.txtReqNum.MoneyPrecision = CType(2, Short)
        Me.txtReqNum.Name = "txtReqNum"
        Me.txtReqNum.Size = New System.Drawing.Size(48, 20)
        Me.txtReqNum.TabIndex = 0
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(31, 22)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel12.TabIndex = 21
        Me.TeltanorLabel12.Text = "Requisition:"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'cboAddressNum
        '
        Me.cboAddressNum.AssociateLabel = Nothing
        Me.cboAddressNum.AssociateLabelAutoSize = False
        Me.cboAddressNum.AssociateLabelHighlightOnFocus = False
        Me.cboAddressNum.AssociateLabelPadding = 0
        Me.cboAddressNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAddressNum.AssociateLabelText = Nothing
        Me.cboAddressNum.BackColor = System.Drawing.Color.White
        Me.cboAddressNum.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAddressNum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddressNum.Editable = True
        Me.cboAddressNum.FormattingEnabled = True
        Me.cboAddressNum.GrowOnGotFocus = False
        Me.cboAddressNum.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboAddressNum.HasAssociateLabel = False
        Me.cboAddressNum.IsMasterFile = False
        Me.cboAddressNum.Location = New System.Drawing.Point(186, 44)
        Me.cboAddressNum.Name = "cboAddressNum"
        Me.cboAddressNum.Size = New System.Drawing.Size(146, 21)
        Me.cboAddressNum.TabIndex = 7
        '
        'dtpRemoteDate
        '
        Me.dtpRemoteDate.AssociateLabel = Nothing
        Me.dtpRemoteDate.AssociateLabelAutoSize = False
        Me.dtpRemoteDate.AssociateLabelHighlightOnFocus = False
        Me.dtpRemoteDate.AssociateLabelPadding = 0
        Me.dtpRemoteDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.dtpRemoteDate.AssociateLabelText = Nothing
        Me.dtpRemoteDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpRemoteDate.ChangeBackColorOnFocus = True
        Me.dtpRemoteDate.CustomFormat = "MM/dd/yyyy"
        Me.dtpRemoteDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Original
        Me.dtpRemoteDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.dtpRemoteDate.Editable = True
        Me.dtpRemoteDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRemoteDate.HasAssociateLabel = False
        Me.dtpRemoteDate.Location = New System.Drawing.Point(409, 44)
        Me.dtpRemoteDate.Name = "dtpRemoteDate"
        Me.dtpRemoteDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpRemoteDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Classic
        Me.dtpRemoteDate.TabIndex = 8
        Me.dtpRemoteDate.TabStop = False
        Me.dtpRemoteDate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        '
        'txtPONumber
        '
        Me.txtPONumber.AllowNegativeNumbers = False
        Me.txtPONumber.AssociateLabel = Nothing
        Me.txtPONumber.AssociateLabelAutoSize = False
        Me.txtPONumber.AssociateLabelHighlightOnFocus = False
        Me.txtPONumber.AssociateLabelPadding = 0
        Me.txtPONumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPONumber.AssociateLabelText = Nothing
        Me.txtPONumber.BackColor = System.Drawing.Color.White
        Me.txtPONumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPONumber.ChangeBackColorOnFocus = True
        Me.txtPONumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtPONumber.Editable = True
        Me.txtPONumber.EnforceLowerCase = False
        Me.txtPONumber.EnforceNormalCase = False
        Me.txtPONumber.EnforceUpperCase = False
        Me.txtPONumber.HasAssociateLabel = False
        Me.txtPONumber.Location = New System.Drawing.Point(249, 19)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.MoneyPrecision = CType(2, Short)
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(48, 20)
        Me.txtPONumber.TabIndex = 1
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(172, 49)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(12, 13)
        Me.TeltanorLabel5.TabIndex = 12
        Me.TeltanorLabel5.Text = "/"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(14, 47)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(78, 13)
        Me.TeltanorLabel4.TabIndex = 8
        Me.TeltanorLabel4.Text = "Vendor/Addr#:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'txtVendor
        '
        Me.txtVendor.AllowNegativeNumbers = False
        Me.txtVendor.AssociateLabel = Nothing
        Me.txtVendor.AssociateLabelAutoSize = False
        Me.txtVendor.AssociateLabelHighlightOnFocus = False
        Me.txtVendor.AssociateLabelPadding = 0
        Me.txtVendor.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendor.AssociateLabelText = Nothing
        Me.txtVendor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendor.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendor.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendor.ChangeBackColorOnFocus = True
        Me.txtVendor.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtVendor.Editable = True
        Me.txtVendor.EnforceLowerCase = False
        Me.txtVendor.EnforceNormalCase = False
        Me.txtVendor.EnforceUpperCase = False
        Me.txtVendor.HasAssociateLabel = False
        Me.txtVendor.Location = New System.Drawing.Point(125, 45)
        Me.txtVendor.MaxLength = 6
        Me.txtVendor.MoneyPrecision = CType(2, Short)
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.Size = New System.Drawing.Size(47, 20)
        Me.txtVendor.TabIndex = 6
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(370, 47)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(33, 13)
        Me.TeltanorLabel3.TabIndex = 6
        Me.TeltanorLabel3.Text = "Date:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'txtDescription
        '
        Me.txtDescription.AllowNegativeNumbers = False
        Me.txtDescription.AssociateLabel = Nothing
        Me.txtDescription.AssociateLabelAutoSize = False
        Me.txtDescription.AssociateLabelHighlightOnFocus = False
        Me.txtDescription.AssociateLabelPadding = 0
        Me.txtDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtDescription.AssociateLabelText = Nothing
        Me.txtDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDescription.ChangeBackColorOnFocus = True
        Me.txtDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtDescription.Editable = True
        Me.txtDescription.EnforceLowerCase = False
        Me.txtDescription.EnforceNormalCase = False
        Me.txtDescription.EnforceUpperCase = False
        Me.txtDescription.HasAssociateLabel = False
        Me.txtDescription.Location = New System.Drawing.Point(99, 97)
        Me.txtDescription.MaxLength = 30
        Me.txtDescription.MoneyPrecision = CType(2, Short)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(234, 20)
        Me.txtDescription.TabIndex = 16
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(30, 100)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(63, 13)
        Me.TeltanorLabel2.TabIndex = 3
        Me.TeltanorLabel2.Text = "Description:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'lblPONum
        '
        Me.lblPONum.AutoSize = True
        Me.lblPONum.BorderColor = System.Drawing.Color.Blue
        Me.lblPONum.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPONum.BorderWidth = 1.3!
        Me.lblPONum.Location = New System.Drawing.Point(159, 22)
        Me.lblPONum.Name = "lblPONum"
        Me.lblPONum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPONum.Size = New System.Drawing.Size(84, 13)
        Me.lblPONum.TabIndex = 1
        Me.lblPONum.Text = "Purchase Order:"
        Me.lblPONum.WillDrawBorder = True
        '
        'lblMiscDate
        '
        Me.lblMiscDate.BorderColor = System.Drawing.Color.Blue
        Me.lblMiscDate.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblMiscDate.BorderWidth = 1.3!
        Me.lblMiscDate.Location = New System.Drawing.Point(569, 182)
        Me.lblMiscDate.Name = "lblMiscDate"
        Me.lblMiscDate.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblMiscDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMiscDate.Size = New System.Drawing.Size(71, 13)
        Me.lblMiscDate.TabIndex = 42
        Me.lblMiscDate.Text = "Misc Date:"
        Me.lblMiscDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMiscDate.WillDrawBorder = True
        '
        'tsReturnShip
        '
        Me.tsReturnShip.Image = CType(resources.GetObject("tsReturnShip.Image"), System.Drawing.Image)
        Me.tsReturnShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsReturnShip.Name = "tsReturnShip"
        Me.tsReturnShip.Size = New System.Drawing.Size(111, 22)
        Me.tsReturnShip.Text = "Return Location"
        '
        'txtShipNum
        '
        Me.txtShipNum.AllowNegativeNumbers = False
        Me.txtShipNum.AssociateLabel = Nothing
        Me.txtShipNum.AssociateLabelAutoSize = False
        Me.txtShipNum.AssociateLabelHighlightOnFocus = False
        Me.txtShipNum.AssociateLabelPadding = 0
        Me.txtShipNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtShipNum.AssociateLabelText = Nothing
        Me.txtShipNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtShipNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipNum.ChangeBackColorOnFocus = True
        Me.txtShipNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtShipNum.Editable = False
        Me.txtShipNum.EnforceLowerCase = False
        Me.txtShipNum.EnforceNormalCase = False
        Me.txtShipNum.EnforceUpperCase = False
        Me.txtShipNum.HasAssociateLabel = False
        Me.txtShipNum.Location = New System.Drawing.Point(239, 9)
        Me.txtShipNum.MaxLength = 6
        Me.txtShipNum.MoneyPrecision = CType(2, Short)
        Me.txtShipNum.Name = "txtShipNum"
        Me.txtShipNum.ReadOnly = True
        Me.txtShipNum.Size = New System.Drawing.Size(53, 20)
        Me.txtShipNum.TabIndex = 26
        Me.txtShipNum.TabStop = False
        '
        'tsPrevShip
        '
        Me.tsPrevShip.Image = CType(resources.GetObject("tsPrevShip.Image"), System.Drawing.Image)
        Me.tsPrevShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrevShip.Name = "tsPrevShip"
        Me.tsPrevShip.Size = New System.Drawing.Size(72, 22)
        Me.tsPrevShip.Text = "Previous"
        '
        'tsFirstShip
        '
        Me.tsFirstShip.Image = CType(resources.GetObject("tsFirstShip.Image"), System.Drawing.Image)
        Me.tsFirstShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirstShip.Name = "tsFirstShip"
        Me.tsFirstShip.Size = New System.Drawing.Size(49, 22)
        Me.tsFirstShip.Text = "First"
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(472, 21)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(34, 13)
        Me.TeltanorLabel8.TabIndex = 8
        Me.TeltanorLabel8.Text = "Remit"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'tsShip
        '
        Me.tsShip.Dock = System.Windows.Forms.DockStyle.None
        Me.tsShip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstShip, Me.tsPrevShip, Me.tsNextShip, Me.tsLastShip, Me.tsReturnShip})
        Me.tsShip.Location = New System.Drawing.Point(307, 4)
        Me.tsShip.Name = "tsShip"
        Me.tsShip.Size = New System.Drawing.Size(343, 25)
        Me.tsShip.TabIndex = 25
        Me.tsShip.Text = "ToolStrip1"
        Me.tsShip.Visible = False
        '
        'tsNextShip
        '
        Me.tsNextShip.Image = CType(resources.GetObject("tsNextShip.Image"), System.Drawing.Image)
        Me.tsNextShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNextShip.Name = "tsNextShip"
        Me.tsNextShip.Size = New System.Drawing.Size(51, 22)
        Me.tsNextShip.Text = "Next"
        '
        'tsLastShip
        '
        Me.tsLastShip.Image = CType(resources.GetObject("tsLastShip.Image"), System.Drawing.Image)
        Me.tsLastShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLastShip.Name = "tsLastShip"
        Me.tsLastShip.Size = New System.Drawing.Size(48, 22)
        Me.tsLastShip.Text = "Last"
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(62, 21)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(41, 13)
        Me.TeltanorLabel1.TabIndex = 7
        Me.TeltanorLabel1.Text = "Vendor"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'txtRemitAddress
        '
        Me.txtRemitAddress.AllowNegativeNumbers = False
        Me.txtRemitAddress.AssociateLabel = Nothing
        Me.txtRemitAddress.AssociateLabelAutoSize = False
        Me.txtRemitAddress.AssociateLabelHighlightOnFocus = False
        Me.txtRemitAddress.AssociateLabelPadding = 0
        Me.txtRemitAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtRemitAddress.AssociateLabelText = Nothing
        Me.txtRemitAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRemitAddress.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRemitAddress.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRemitAddress.ChangeBackColorOnFocus = True
        Me.txtRemitAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtRemitAddress.Editable = False
        Me.txtRemitAddress.EnforceLowerCase = False
        Me.txtRemitAddress.EnforceNormalCase = False
        Me.txtRemitAddress.EnforceUpperCase = False
        Me.txtRemitAddress.HasAssociateLabel = False
        Me.txtRemitAddress.Location = New System.Drawing.Point(475, 41)
        Me.txtRemitAddress.MoneyPrecision = CType(2, Short)
        Me.txtRemitAddress.Multiline = True
        Me.txtRemitAddress.Name = "txtRemitAddress"
        Me.txtRemitAddress.ReadOnly = True
        Me.txtRemitAddress.Size = New System.Drawing.Size(338, 112)
        Me.txtRemitAddress.TabIndex = 1
        Me.txtRemitAddress.TabStop = False
        '
        'txtVenAddress
        '
        Me.txtVenAddress.AllowNegativeNumbers = False
        Me.txtVenAddress.AssociateLabel = Nothing
        Me.txtVenAddress.AssociateLabelAutoSize = False
        Me.txtVenAddress.AssociateLabelHighlightOnFocus = False
        Me.txtVenAddress.AssociateLabelPadding = 0
        Me.txtVenAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVenAddress.AssociateLabelText = Nothing
        Me.txtVenAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVenAddress.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVenAddress.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVenAddress.ChangeBackColorOnFocus = True
        Me.txtVenAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtVenAddress.Editable = False
        Me.txtVenAddress.EnforceLowerCase = False
        Me.txtVenAddress.EnforceNormalCase = False
        Me.txtVenAddress.EnforceUpperCase = False
        Me.txtVenAddress.HasAssociateLabel = False
        Me.txtVenAddress.Location = New System.Drawing.Point(65, 41)
        Me.txtVenAddress.MoneyPrecision = CType(2, Short)
        Me.txtVenAddress.Multiline = True
        Me.txtVenAddress.Name = "txtVenAddress"
        Me.txtVenAddress.ReadOnly = True
        Me.txtVenAddress.Size = New System.Drawing.Size(338, 112)
        Me.txtVenAddress.TabIndex = 0
        Me.txtVenAddress.TabStop = False
        '
        'tabMainAdd
        '
        Me.tabMainAdd.Controls.Add(Me.TeltanorLabel8)
        Me.tabMainAdd.Controls.Add(Me.TeltanorLabel1)
        Me.tabMainAdd.Controls.Add(Me.txtRemitAddress)
        Me.tabMainAdd.Controls.Add(Me.txtVenAddress)
        Me.tabMainAdd.Location = New System.Drawing.Point(4, 22)
        Me.tabMainAdd.Name = "tabMainAdd"
        Me.tabMainAdd.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMainAdd.Size = New System.Drawing.Size(878, 185)
        Me.tabMainAdd.TabIndex = 0
        Me.tabMainAdd.Text = "Address (00)"
        Me.tabMainAdd.UseVisualStyleBackColor = True
        '
        'TabAddresses
        '
        Me.TabAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabAddresses.Controls.Add(Me.tabMainAdd)
        Me.TabAddresses.Controls.Add(Me.tabExtraAdd)
        Me.TabAddresses.Controls.Add(Me.tabSiteShip)
        Me.TabAddresses.Controls.Add(Me.tabBegin)
        Me.TabAddresses.Controls.Add(Me.tabEnd)
        Me.TabAddresses.Location = New System.Drawing.Point(26, 542)
        Me.TabAddresses.Name = "TabAddresses"
        Me.TabAddresses.SelectedIndex = 0
        Me.TabAddresses.Size = New System.Drawing.Size(886, 211)
        Me.TabAddresses.TabIndex = 73
        '
        'tabExtraAdd
        '
        Me.tabExtraAdd.Controls.Add(Me.txtAddNum)
        Me.tabExtraAdd.Controls.Add(Me.tsAddAddress)
        Me.tabExtraAdd.Controls.Add(Me.TeltanorLabel9)
        Me.tabExtraAdd.Controls.Add(Me.txtBrowseAddress)
        Me.tabExtraAdd.Controls.Add(Me.txtAltAddress)
        Me.tabExtraAdd.Location = New System.Drawing.Point(4, 22)
        Me.tabExtraAdd.Name = "tabExtraAdd"
        Me.tabExtraAdd.Padding = New System.Windows.Forms.Padding(3)
        Me.tabExtraAdd.Size = New System.Drawing.Size(878, 185)
        Me.tabExtraAdd.TabIndex = 1
        Me.tabExtraAdd.Text = "Additional"
        Me.tabExtraAdd.UseVisualStyleBackColor = True
        '
        'txtAddNum
        '
        Me.txtAddNum.AllowNegativeNumbers = False
        Me.txtAddNum.AssociateLabel = Nothing
        Me.txtAddNum.AssociateLabelAutoSize = False
        Me.txtAddNum.AssociateLabelHighlightOnFocus = False
        Me.txtAddNum.AssociateLabelPadding = 0
        Me.txtAddNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtAddNum.AssociateLabelText = Nothing
        Me.txtAddNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAddNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAddNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAddNum.ChangeBackColorOnFocus = True
        Me.txtAddNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtAddNum.Editable = False
        Me.txtAddNum.EnforceLowerCase = False
        Me.txtAddNum.EnforceNormalCase = False
        Me.txtAddNum.EnforceUpperCase = False
        Me.txtAddNum.HasAssociateLabel = False
        Me.txtAddNum.Location = New System.Drawing.Point(445, 8)
        Me.txtAddNum.MaxLength = 6
        Me.txtAddNum.MoneyPrecision = CType(2, Short)
        Me.txtAddNum.Name = "txtAddNum"
        Me.txtAddNum.ReadOnly = True
        Me.txtAddNum.Size = New System.Drawing.Size(26, 20)
        Me.txtAddNum.TabIndex = 23
        Me.txtAddNum.TabStop = False
        '
        'tsAddAddress
        '
        Me.tsAddAddress.Dock = System.Windows.Forms.DockStyle.None
        Me.tsAddAddress.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstAdd, Me.tsPrevAdd, Me.tsNextAdd, Me.tsLastAdd, Me.tsReturnAdd})
        Me.tsAddAddress.Location = New System.Drawing.Point(501, 3)
        Me.tsAddAddress.Name = "tsAddAddress"
        Me.tsAddAddress.Size = New System.Drawing.Size(339, 25)
        Me.tsAddAddress.TabIndex = 18
        Me.tsAddAddress.Text = "ToolStrip1"
        Me.tsAddAddress.Visible = False
        '
        'tsFirstAdd
        '
        Me.tsFirstAdd.Image = CType(resources.GetObject("tsFirstAdd.Image"), System.Drawing.Image)
        Me.tsFirstAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirstAdd.Name = "tsFirstAdd"
        Me.tsFirstAdd.Size = New System.Drawing.Size(49, 22)
        Me.tsFirstAdd.Text = "First"
        '
        'tsPrevAdd
        '
        Me.tsPrevAdd.Image = CType(resources.GetObject("tsPrevAdd.Image"), System.Drawing.Image)
        Me.tsPrevAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrevAdd.Name = "tsPrevAdd"
        Me.tsPrevAdd.Size = New System.Drawing.Size(72, 22)
        Me.tsPrevAdd.Text = "Previous"
        '
        'tsNextAdd
        '
        Me.tsNextAdd.Image = CType(resources.GetObject("tsNextAdd.Image"), System.Drawing.Image)
        Me.tsNextAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNextAdd.Name = "tsNextAdd"
        Me.tsNextAdd.Size = New System.Drawing.Size(51, 22)
        Me.tsNextAdd.Text = "Next"
        '
        'tsLastAdd
        '
        Me.tsLastAdd.Image = CType(resources.GetObject("tsLastAdd.Image"), System.Drawing.Image)
        Me.tsLastAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLastAdd.Name = "tsLastAdd"
        Me.tsLastAdd.Size = New System.Drawing.Size(48, 22)
        Me.tsLastAdd.Text = "Last"
        '
        'tsReturnAdd
        '
        Me.tsReturnAdd.Image = CType(resources.GetObject("tsReturnAdd.Image"), System.Drawing.Image)
        Me.tsReturnAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsReturnAdd.Name = "tsReturnAdd"
        Me.tsReturnAdd.Size = New System.Drawing.Size(107, 22)
        Me.tsReturnAdd.Text = "Return Address"
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(31, 15)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel9.TabIndex = 8
        Me.TeltanorLabel9.Text = "Vendor / Default Remit"
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'txtBrowseAddress
        '
        Me.txtBrowseAddress.AllowNegativeNumbers = False
        Me.txtBrowseAddress.AssociateLabel = Nothing
        Me.txtBrowseAddress.AssociateLabelAutoSize = False
        Me.txtBrowseAddress.AssociateLabelHighlightOnFocus = False
        Me.txtBrowseAddress.AssociateLabelPadding = 0
        Me.txtBrowseAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtBrowseAddress.AssociateLabelText = Nothing
        Me.txtBrowseAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBrowseAddress.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBrowseAddress.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBrowseAddress.ChangeBackColorOnFocus = True
        Me.txtBrowseAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtBrowseAddress.Editable = False
        Me.txtBrowseAddress.EnforceLowerCase = False
        Me.txtBrowseAddress.EnforceNormalCase = False
        Me.txtBrowseAddress.EnforceUpperCase = False
        Me.txtBrowseAddress.HasAssociateLabel = False
        Me.txtBrowseAddress.Location = New System.Drawing.Point(445, 36)
        Me.txtBrowseAddress.MoneyPrecision = CType(2, Short)
        Me.txtBrowseAddress.Multiline = True
        Me.txtBrowseAddress.Name = "txtBrowseAddress"
        Me.txtBrowseAddress.ReadOnly = True
        Me.txtBrowseAddress.Size = New System.Drawing.Size(400, 143)
        Me.txtBrowseAddress.TabIndex = 6
        Me.txtBrowseAddress.TabStop = False
        '
        'txtAltAddress
        '
        Me.txtAltAddress.AllowNegativeNumbers = False
        Me.txtAltAddress.AssociateLabel = Nothing
        Me.txtAltAddress.AssociateLabelAutoSize = False
        Me.txtAltAddress.AssociateLabelHighlightOnFocus = False
        Me.txtAltAddress.AssociateLabelPadding = 0
        Me.txtAltAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtAltAddress.AssociateLabelText = Nothing
        Me.txtAltAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAltAddress.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAltAddress.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAltAddress.ChangeBackColorOnFocus = True
        Me.txtAltAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtAltAddress.Editable = False
        Me.txtAltAddress.EnforceLowerCase = False
        Me.txtAltAddress.EnforceNormalCase = False
        Me.txtAltAddress.EnforceUpperCase = False
        Me.txtAltAddress.HasAssociateLabel = False
        Me.txtAltAddress.Location = New System.Drawing.Point(34, 36)
        Me.txtAltAddress.MoneyPrecision = CType(2, Short)
        Me.txtAltAddress.Multiline = True
        Me.txtAltAddress.Name = "txtAltAddress"
        Me.txtAltAddress.ReadOnly = True
        Me.txtAltAddress.Size = New System.Drawing.Size(338, 112)
        Me.txtAltAddress.TabIndex = 5
        Me.txtAltAddress.TabStop = False
        '
        'tabSiteShip
        '
        Me.tabSiteShip.Controls.Add(Me.txtShipNum)
        Me.tabSiteShip.Controls.Add(Me.txtBrowseShip)
        Me.tabSiteShip.Controls.Add(Me.tsShip)
        Me.tabSiteShip.Location = New System.Drawing.Point(4, 22)
        Me.tabSiteShip.Name = "tabSiteShip"
        Me.tabSiteShip.Size = New System.Drawing.Size(878, 185)
        Me.tabSiteShip.TabIndex = 2
        Me.tabSiteShip.Text = "Shipping"
        Me.tabSiteShip.UseVisualStyleBackColor = True
        '
        'txtBrowseShip
        '
        Me.txtBrowseShip.AllowNegativeNumbers = False
        Me.txtBrowseShip.AssociateLabel = Nothing
        Me.txtBrowseShip.AssociateLabelAutoSize = False
        Me.txtBrowseShip.AssociateLabelHighlightOnFocus = False
        Me.txtBrowseShip.AssociateLabelPadding = 0
        Me.txtBrowseShip.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtBrowseShip.AssociateLabelText = Nothing
        Me.txtBrowseShip.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBrowseShip.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBrowseShip.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBrowseShip.ChangeBackColorOnFocus = True
        Me.txtBrowseShip.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char
        Me.txtBrowseShip.Editable = False
        Me.txtBrowseShip.EnforceLowerCase = False
        Me.txtBrowseShip.EnforceNormalCase = False
        Me.txtBrowseShip.EnforceUpperCase = False
        Me.txtBrowseShip.HasAssociateLabel = False
        Me.txtBrowseShip.Location = New System.Drawing.Point(239, 37)
        Me.txtBrowseShip.MoneyPrecision = CType(2, Short)
        Me.txtBrowseShip.Multiline = True
        Me.txtBrowseShip.Name = "txtBrowseShip"
        Me.txtBrowseShip.ReadOnly = True
        Me.txtBrowseShip.Size = New System.Drawing.Size(400, 143)
        Me.txtBrowseShip.TabIndex = 24
        Me.txtBrowseShip.TabStop = False
        '
        'tabBegin
        '
        Me.tabBegin.Controls.Add(Me.txtBegID)
        Me.tabBegin.Controls.Add(Me.txtBegText)
        Me.tabBegin.Controls.Add(Me.tsBegMess)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel34)
        Me.tabBegin.Controls.Add(Me.cboBeg5)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel33)
        Me.tabBegin.Controls.Add(Me.cboBeg4)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel32)
        Me.tabBegin.Controls.Add(Me.cboBeg3)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel31)
        Me.tabBegin.Controls.Add(Me.cboBeg2)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel30)
        Me.tabBegin.Controls.Add(Me.cboBeg1)
        Me.tabBegin.Location = New System.Drawing.Point(4, 22)
        Me.tabBegin.Name = "tabBegin"
        Me.tabBegin.Size = New System.Drawing.Size(878, 185)
        Me.tabBegin.TabIndex = 3
        Me.tabBegin.Text = "Beg Message"
        Me.tabBegin.UseVisualStyleBackColor = True
        '
        'txtBegID
        '
        Me.txtBegID.AllowNegativeNumbers = False
        Me.txtBegID.AssociateLabel = Nothing
        Me.txtBegID.AssociateLabelAutoSize = False
        Me.txtBegID.AssociateLabelHighlightOnFocus = False
        Me.txtBegID.AssociateLabelPadding = 0
        Me.txtBegID.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtBegID.AssociateLabelText = Nothing
        Me.txtBegID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBegID.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBegID.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBegID.ChangeBackColorOnFocus = True
        Me.txtBegID.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtBegID.Editable = False
        Me.txtBegID.EnforceLowerCase = False
        Me.txtBegID.EnforceNormalCase = False
        Me.txtBegID.EnforceUpperCase = False
        Me.txtBegID.HasAssociateLabel = False
        Me.txtBegID.Location = New System.Drawing.Point(355, 9)
        Me.txtBegID.MaxLength = 6
        Me.txtBegID.MoneyPrecision = CType(2, Short)
        Me.txtBegID.Name = "txtBegID"
        Me.txtBegID.ReadOnly = True
        Me.txtBegID.Size = New System.Drawing.Size(72, 20)
        Me.txtBegID.TabIndex = 73
        Me.txtBegID.TabStop = False
        '
        'tsBegMess
        '
        Me.tsBegMess.Dock = System.Windows.Forms.DockStyle.None
        Me.tsBegMess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstBeg, Me.tsPrevBeg, Me.tsNextBeg, Me.tsLastBeg, Me.tsBeg1, Me.tsBeg2, Me.tsBeg3, Me.tsBeg4, Me.tsBeg5})
        Me.tsBegMess.Location = New System.Drawing.Point(430, 4)
        Me.tsBegMess.Name = "tsBegMess"
        Me.tsBegMess.Size = New System.Drawing.Size(347, 25)
        Me.tsBegMess.TabIndex = 72
        Me.tsBegMess.Text = "ToolStrip1"
        Me.tsBegMess.Visible = False
        '
        'tsFirstBeg
        '
        Me.tsFirstBeg.Image = CType(resources.GetObject("tsFirstBeg.Image"), System.Drawing.Image)
        Me.tsFirstBeg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirstBeg.Name = "tsFirstBeg"
        Me.tsFirstBeg.Size = New System.Drawing.Size(49, 22)
        Me.tsFirstBeg.Text = "First"
        '
        'tsPrevBeg
        '
        Me.tsPrevBeg.Image = CType(resources.GetObject("tsPrevBeg.Image"), System.Drawing.Image)
        Me.tsPrevBeg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrevBeg.Name = "tsPrevBeg"
        Me.tsPrevBeg.Size = New System.Drawing.Size(72, 22)
        Me.tsPrevBeg.Text = "Previous"
        '
        'tsNextBeg
        '
        Me.tsNextBeg.Image = CType(resources.GetObject("tsNextBeg.Image"), System.Drawing.Image)
        Me.tsNextBeg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNextBeg.Name = "tsNextBeg"
        Me.tsNextBeg.Size = New System.Drawing.Size(51, 22)
        Me.tsNextBeg.Text = "Next"
        '
        'tsLastBeg
        '
        Me.tsLastBeg.Image = CType(resources.GetObject("tsLastBeg.Image"), System.Drawing.Image)
        Me.tsLastBeg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLastBeg.Name = "tsLastBeg"
        Me.tsLastBeg.Size = New System.Drawing.Size(48, 22)
        Me.tsLastBeg.Text = "Last"
        '
        'tsBeg1
        '
        Me.tsBeg1.Image = CType(resources.GetObject("tsBeg1.Image"), System.Drawing.Image)
        Me.tsBeg1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg1.Name = "tsBeg1"
        Me.tsBeg1.Size = New System.Drawing.Size(23, 22)
        '
        'tsBeg2
        '
        Me.tsBeg2.Image = CType(resources.GetObject("tsBeg2.Image"), System.Drawing.Image)
        Me.tsBeg2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg2.Name = "tsBeg2"
        Me.tsBeg2.Size = New System.Drawing.Size(23, 22)
        '
        'tsBeg3
        '
        Me.tsBeg3.Image = CType(resources.GetObject("tsBeg3.Image"), System.Drawing.Image)
        Me.tsBeg3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg3.Name = "tsBeg3"
        Me.tsBeg3.Size = New System.Drawing.Size(23, 22)
        '
        'tsBeg4
        '
        Me.tsBeg4.Image = CType(resources.GetObject("tsBeg4.Image"), System.Drawing.Image)
        Me.tsBeg4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg4.Name = "tsBeg4"
        Me.tsBeg4.Size = New System.Drawing.Size(23, 22)
        '
        'tsBeg5
        '
        Me.tsBeg5.Image = CType(resources.GetObject("tsBeg5.Image"), System.Drawing.Image)
        Me.tsBeg5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg5.Name = "tsBeg5"
        Me.tsBeg5.Size = New System.Drawing.Size(23, 22)
        '
        'TeltanorLabel34
        '
        Me.TeltanorLabel34.AutoSize = True
        Me.TeltanorLabel34.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel34.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel34.BorderWidth = 1.3!
        Me.TeltanorLabel34.Location = New System.Drawing.Point(103, 136)
        Me.TeltanorLabel34.Name = "TeltanorLabel34"
        Me.TeltanorLabel34.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel34.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel34.TabIndex = 70
        Me.TeltanorLabel34.Text = "5:"
        Me.TeltanorLabel34.WillDrawBorder = True
        '
        'cboBeg5
        '
        Me.cboBeg5.AssociateLabel = Nothing
        Me.cboBeg5.AssociateLabelAutoSize = False
        Me.cboBeg5.AssociateLabelHighlightOnFocus = False
        Me.cboBeg5.AssociateLabelPadding = 0
        Me.cboBeg5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboBeg5.AssociateLabelText = Nothing
        Me.cboBeg5.BackColor = System.Drawing.Color.White
        Me.cboBeg5.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBeg5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg5.Editable = True
        Me.cboBeg5.FormattingEnabled = True
        Me.cboBeg5.GrowOnGotFocus = False
        Me.cboBeg5.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboBeg5.HasAssociateLabel = False
        Me.cboBeg5.IsMasterFile = False
        Me.cboBeg5.Location = New System.Drawing.Point(125, 133)
        Me.cboBeg5.Name = "cboBeg5"
        Me.cboBeg5.Size = New System.Drawing.Size(93, 21)
        Me.cboBeg5.TabIndex = 69
        '
        'TeltanorLabel33
        '
        Me.TeltanorLabel33.AutoSize = True
        Me.TeltanorLabel33.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel33.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel33.BorderWidth = 1.3!
        Me.TeltanorLabel33.Location = New System.Drawing.Point(103, 109)
        Me.TeltanorLabel33.Name = "TeltanorLabel33"
        Me.TeltanorLabel33.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel33.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel33.TabIndex = 68
        Me.TeltanorLabel33.Text = "4:"
        Me.TeltanorLabel33.WillDrawBorder = True
        '
        'cboBeg4
        '
        Me.cboBeg4.AssociateLabel = Nothing
        Me.cboBeg4.AssociateLabelAutoSize = False
        Me.cboBeg4.AssociateLabelHighlightOnFocus = False
        Me.cboBeg4.AssociateLabelPadding = 0
        Me.cboBeg4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboBeg4.AssociateLabelText = Nothing
        Me.cboBeg4.BackColor = System.Drawing.Color.White
        Me.cboBeg4.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBeg4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg4.Editable = True
        Me.cboBeg4.FormattingEnabled = True
        Me.cboBeg4.GrowOnGotFocus = False
        Me.cboBeg4.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboBeg4.HasAssociateLabel = False
        Me.cboBeg4.IsMasterFile = False
        Me.cboBeg4.Location = New System.Drawing.Point(125, 106)
        Me.cboBeg4.Name = "cboBeg4"
        Me.cboBeg4.Size = New System.Drawing.Size(93, 21)
        Me.cboBeg4.TabIndex = 67
        '
        'TeltanorLabel32
        '
        Me.TeltanorLabel32.AutoSize = True
        Me.TeltanorLabel32.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel32.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel32.BorderWidth = 1.3!
        Me.TeltanorLabel32.Location = New System.Drawing.Point(103, 82)
        Me.TeltanorLabel32.Name = "TeltanorLabel32"
        Me.TeltanorLabel32.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel32.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel32.TabIndex = 66
        Me.TeltanorLabel32.Text = "3:"
        Me.TeltanorLabel32.WillDrawBorder = True
        '
        'cboBeg3
        '
        Me.cboBeg3.AssociateLabel = Nothing
        Me.cboBeg3.AssociateLabelAutoSize = False
        Me.cboBeg3.AssociateLabelHighlightOnFocus = False
        Me.cboBeg3.AssociateLabelPadding = 0
        Me.cboBeg3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboBeg3.AssociateLabelText = Nothing
        Me.cboBeg3.BackColor = System.Drawing.Color.White
        Me.cboBeg3.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBeg3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg3.Editable = True
        Me.cboBeg3.FormattingEnabled = True
        Me.cboBeg3.GrowOnGotFocus = False
        Me.cboBeg3.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboBeg3.HasAssociateLabel = False
        Me.cboBeg3.IsMasterFile = False
        Me.cboBeg3.Location = New System.Drawing.Point(125, 79)
        Me.cboBeg3.Name = "cboBeg3"
        Me.cboBeg3.Size = New System.Drawing.Size(93, 21)
        Me.cboBeg3.TabIndex = 65
        '
        'TeltanorLabel31
        '
        Me.TeltanorLabel31.AutoSize = True
        Me.TeltanorLabel31.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel31.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel31.BorderWidth = 1.3!
        Me.TeltanorLabel31.Location = New System.Drawing.Point(103, 55)
        Me.TeltanorLabel31.Name = "TeltanorLabel31"
        Me.TeltanorLabel31.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel31.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel31.TabIndex = 64
        Me.TeltanorLabel31.Text = "2:"
        Me.TeltanorLabel31.WillDrawBorder = True
        '
        'cboBeg2
        '
        Me.cboBeg2.AssociateLabel = Nothing
        Me.cboBeg2.AssociateLabelAutoSize = False
        Me.cboBeg2.AssociateLabelHighlightOnFocus = False
        Me.cboBeg2.AssociateLabelPadding = 0
        Me.cboBeg2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboBeg2.AssociateLabelText = Nothing
        Me.cboBeg2.BackColor = System.Drawing.Color.White
        Me.cboBeg2.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBeg2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg2.Editable = True
        Me.cboBeg2.FormattingEnabled = True
        Me.cboBeg2.GrowOnGotFocus = False
        Me.cboBeg2.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboBeg2.HasAssociateLabel = False
        Me.cboBeg2.IsMasterFile = False
        Me.cboBeg2.Location = New System.Drawing.Point(125, 52)
        Me.cboBeg2.Name = "cboBeg2"
        Me.cboBeg2.Size = New System.Drawing.Size(93, 21)
        Me.cboBeg2.TabIndex = 63
        '
        'TeltanorLabel30
        '
        Me.TeltanorLabel30.AutoSize = True
        Me.TeltanorLabel30.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel30.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel30.BorderWidth = 1.3!
        Me.TeltanorLabel30.Location = New System.Drawing.Point(103, 28)
        Me.TeltanorLabel30.Name = "TeltanorLabel30"
        Me.TeltanorLabel30.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel30.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel30.TabIndex = 62
        Me.TeltanorLabel30.Text = "1:"
        Me.TeltanorLabel30.WillDrawBorder = True
        '
        'cboBeg1
        '
        Me.cboBeg1.AssociateLabel = Nothing
        Me.cboBeg1.AssociateLabelAutoSize = False
        Me.cboBeg1.AssociateLabelHighlightOnFocus = False
        Me.cboBeg1.AssociateLabelPadding = 0
        Me.cboBeg1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboBeg1.AssociateLabelText = Nothing
        Me.cboBeg1.BackColor = System.Drawing.Color.White
        Me.cboBeg1.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBeg1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg1.Editable = True
        Me.cboBeg1.FormattingEnabled = True
        Me.cboBeg1.GrowOnGotFocus = False
        Me.cboBeg1.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboBeg1.HasAssociateLabel = False
        Me.cboBeg1.IsMasterFile = False
        Me.cboBeg1.Location = New System.Drawing.Point(125, 25)
        Me.cboBeg1.Name = "cboBeg1"
        Me.cboBeg1.Size = New System.Drawing.Size(93, 21)
        Me.cboBeg1.TabIndex = 27
        '
        'tabEnd
        '
        Me.tabEnd.Controls.Add(Me.txtEndID)
        Me.tabEnd.Controls.Add(Me.txtEndText)
        Me.tabEnd.Controls.Add(Me.tsEndMess)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel35)
        Me.tabEnd.Controls.Add(Me.cboEnd5)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel36)
        Me.tabEnd.Controls.Add(Me.cboEnd4)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel37)
        Me.tabEnd.Controls.Add(Me.cboEnd3)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel38)
        Me.tabEnd.Controls.Add(Me.cboEnd2)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel39)
        Me.tabEnd.Controls.Add(Me.cboEnd1)
        Me.tabEnd.Location = New System.Drawing.Point(4, 22)
        Me.tabEnd.Name = "tabEnd"
        Me.tabEnd.Size = New System.Drawing.Size(878, 185)
        Me.tabEnd.TabIndex = 4
        Me.tabEnd.Text = "End Message"
        Me.tabEnd.UseVisualStyleBackColor = True
        '
        'txtEndID
        '
        Me.txtEndID.AllowNegativeNumbers = False
        Me.txtEndID.AssociateLabel = Nothing
        Me.txtEndID.AssociateLabelAutoSize = False
        Me.txtEndID.AssociateLabelHighlightOnFocus = False
        Me.txtEndID.AssociateLabelPadding = 0
        Me.txtEndID.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtEndID.AssociateLabelText = Nothing
        Me.txtEndID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtEndID.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtEndID.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtEndID.ChangeBackColorOnFocus = True
        Me.txtEndID.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtEndID.Editable = False
        Me.txtEndID.EnforceLowerCase = False
        Me.txtEndID.EnforceNormalCase = False
        Me.txtEndID.EnforceUpperCase = False
        Me.txtEndID.HasAssociateLabel = False
        Me.txtEndID.Location = New System.Drawing.Point(355, 9)
        Me.txtEndID.MaxLength = 6
        Me.txtEndID.MoneyPrecision = CType(2, Short)
        Me.txtEndID.Name = "txtEndID"
        Me.txtEndID.ReadOnly = True
        Me.txtEndID.Size = New System.Drawing.Size(72, 20)
        Me.txtEndID.TabIndex = 86
        Me.txtEndID.TabStop = False
        '
        'tsEndMess
        '
        Me.tsEndMess.Dock = System.Windows.Forms.DockStyle.None
        Me.tsEndMess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstEnd, Me.tsPrevEnd, Me.tsNextEnd, Me.tsLastEnd, Me.tsEnd1, Me.tsEnd2, Me.tsEnd3, Me.tsEnd4, Me.tsEnd5})
        Me.tsEndMess.Location = New System.Drawing.Point(430, 4)
        Me.tsEndMess.Name = "tsEndMess"
        Me.tsEndMess.Size = New System.Drawing.Size(347, 25)
        Me.tsEndMess.TabIndex = 85
        Me.tsEndMess.Text = "ToolStrip1"
        Me.tsEndMess.Visible = False
        '
        'tsFirstEnd
        '
        Me.tsFirstEnd.Image = CType(resources.GetObject("tsFirstEnd.Image"), System.Drawing.Image)
        Me.tsFirstEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirstEnd.Name = "tsFirstEnd"
        Me.tsFirstEnd.Size = New System.Drawing.Size(49, 22)
        Me.tsFirstEnd.Text = "First"
        '
        'tsPrevEnd
        '
        Me.tsPrevEnd.Image = CType(resources.GetObject("tsPrevEnd.Image"), System.Drawing.Image)
        Me.tsPrevEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrevEnd.Name = "tsPrevEnd"
        Me.tsPrevEnd.Size = New System.Drawing.Size(72, 22)
        Me.tsPrevEnd.Text = "Previous"
        '
        'tsNextEnd
        '
        Me.tsNextEnd.Image = CType(resources.GetObject("tsNextEnd.Image"), System.Drawing.Image)
        Me.tsNextEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNextEnd.Name = "tsNextEnd"
        Me.tsNextEnd.Size = New System.Drawing.Size(51, 22)
        Me.tsNextEnd.Text = "Next"
        '
        'tsLastEnd
        '
        Me.tsLastEnd.Image = CType(resources.GetObject("tsLastEnd.Image"), System.Drawing.Image)
        Me.tsLastEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLastEnd.Name = "tsLastEnd"
        Me.tsLastEnd.Size = New System.Drawing.Size(48, 22)
        Me.tsLastEnd.Text = "Last"
        '
        'tsEnd1
        '
        Me.tsEnd1.Image = CType(resources.GetObject("tsEnd1.Image"), System.Drawing.Image)
        Me.tsEnd1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd1.Name = "tsEnd1"
        Me.tsEnd1.Size = New System.Drawing.Size(23, 22)
        '
        'tsEnd2
        '
        Me.tsEnd2.Image = CType(resources.GetObject("tsEnd2.Image"), System.Drawing.Image)
        Me.tsEnd2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd2.Name = "tsEnd2"
        Me.tsEnd2.Size = New System.Drawing.Size(23, 22)
        '
        'tsEnd3
        '
        Me.tsEnd3.Image = CType(resources.GetObject("tsEnd3.Image"), System.Drawing.Image)
        Me.tsEnd3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd3.Name = "tsEnd3"
        Me.tsEnd3.Size = New System.Drawing.Size(23, 22)
        '
        'tsEnd4
        '
        Me.tsEnd4.Image = CType(resources.GetObject("tsEnd4.Image"), System.Drawing.Image)
        Me.tsEnd4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd4.Name = "tsEnd4"
        Me.tsEnd4.Size = New System.Drawing.Size(23, 22)
        '
        'tsEnd5
        '
        Me.tsEnd5.Image = CType(resources.GetObject("tsEnd5.Image"), System.Drawing.Image)
        Me.tsEnd5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd5.Name = "tsEnd5"
        Me.tsEnd5.Size = New System.Drawing.Size(23, 22)
        '
        'TeltanorLabel35
        '
        Me.TeltanorLabel35.AutoSize = True
        Me.TeltanorLabel35.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel35.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel35.BorderWidth = 1.3!
        Me.TeltanorLabel35.Location = New System.Drawing.Point(103, 136)
        Me.TeltanorLabel35.Name = "TeltanorLabel35"
        Me.TeltanorLabel35.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel35.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel35.TabIndex = 83
        Me.TeltanorLabel35.Text = "5:"
        Me.TeltanorLabel35.WillDrawBorder = True
        '
        'cboEnd5
        '
        Me.cboEnd5.AssociateLabel = Nothing
        Me.cboEnd5.AssociateLabelAutoSize = False
        Me.cboEnd5.AssociateLabelHighlightOnFocus = False
        Me.cboEnd5.AssociateLabelPadding = 0
        Me.cboEnd5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboEnd5.AssociateLabelText = Nothing
        Me.cboEnd5.BackColor = System.Drawing.Color.White
        Me.cboEnd5.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboEnd5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd5.Editable = True
        Me.cboEnd5.FormattingEnabled = True
        Me.cboEnd5.GrowOnGotFocus = False
        Me.cboEnd5.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboEnd5.HasAssociateLabel = False
        Me.cboEnd5.IsMasterFile = False
        Me.cboEnd5.Location = New System.Drawing.Point(125, 133)
        Me.cboEnd5.Name = "cboEnd5"
        Me.cboEnd5.Size = New System.Drawing.Size(93, 21)
        Me.cboEnd5.TabIndex = 82
        '
        'TeltanorLabel36
        '
        Me.TeltanorLabel36.AutoSize = True
        Me.TeltanorLabel36.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel36.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel36.BorderWidth = 1.3!
        Me.TeltanorLabel36.Location = New System.Drawing.Point(103, 109)
        Me.TeltanorLabel36.Name = "TeltanorLabel36"
        Me.TeltanorLabel36.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel36.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel36.TabIndex = 81
        Me.TeltanorLabel36.Text = "4:"
        Me.TeltanorLabel36.WillDrawBorder = True
        '
        'cboEnd4
        '
        Me.cboEnd4.AssociateLabel = Nothing
        Me.cboEnd4.AssociateLabelAutoSize = False
        Me.cboEnd4.AssociateLabelHighlightOnFocus = False
        Me.cboEnd4.AssociateLabelPadding = 0
        Me.cboEnd4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboEnd4.AssociateLabelText = Nothing
        Me.cboEnd4.BackColor = System.Drawing.Color.White
        Me.cboEnd4.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboEnd4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd4.Editable = True
        Me.cboEnd4.FormattingEnabled = True
        Me.cboEnd4.GrowOnGotFocus = False
        Me.cboEnd4.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboEnd4.HasAssociateLabel = False
        Me.cboEnd4.IsMasterFile = False
        Me.cboEnd4.Location = New System.Drawing.Point(125, 106)
        Me.cboEnd4.Name = "cboEnd4"
        Me.cboEnd4.Size = New System.Drawing.Size(93, 21)
        Me.cboEnd4.TabIndex = 80
        '
        'TeltanorLabel37
        '
        Me.TeltanorLabel37.AutoSize = True
        Me.TeltanorLabel37.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel37.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel37.BorderWidth = 1.3!
        Me.TeltanorLabel37.Location = New System.Drawing.Point(103, 82)
        Me.TeltanorLabel37.Name = "TeltanorLabel37"
        Me.TeltanorLabel37.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel37.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel37.TabIndex = 79
        Me.TeltanorLabel37.Text = "3:"
        Me.TeltanorLabel37.WillDrawBorder = True
        '
        'cboEnd3
        '
        Me.cboEnd3.AssociateLabel = Nothing
        Me.cboEnd3.AssociateLabelAutoSize = False
        Me.cboEnd3.AssociateLabelHighlightOnFocus = False
        Me.cboEnd3.AssociateLabelPadding = 0
        Me.cboEnd3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboEnd3.AssociateLabelText = Nothing
        Me.cboEnd3.BackColor = System.Drawing.Color.White
        Me.cboEnd3.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboEnd3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd3.Editable = True
        Me.cboEnd3.FormattingEnabled = True
        Me.cboEnd3.GrowOnGotFocus = False
        Me.cboEnd3.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboEnd3.HasAssociateLabel = False
        Me.cboEnd3.IsMasterFile = False
        Me.cboEnd3.Location = New System.Drawing.Point(125, 79)
        Me.cboEnd3.Name = "cboEnd3"
        Me.cboEnd3.Size = New System.Drawing.Size(93, 21)
        Me.cboEnd3.TabIndex = 78
        '
        'TeltanorLabel38
        '
        Me.TeltanorLabel38.AutoSize = True
        Me.TeltanorLabel38.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel38.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel38.BorderWidth = 1.3!
        Me.TeltanorLabel38.Location = New System.Drawing.Point(103, 55)
        Me.TeltanorLabel38.Name = "TeltanorLabel38"
        Me.TeltanorLabel38.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel38.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel38.TabIndex = 77
        Me.TeltanorLabel38.Text = "2:"
        Me.TeltanorLabel38.WillDrawBorder = True
        '
        'cboEnd2
        '
        Me.cboEnd2.AssociateLabel = Nothing
        Me.cboEnd2.AssociateLabelAutoSize = False
        Me.cboEnd2.AssociateLabelHighlightOnFocus = False
        Me.cboEnd2.AssociateLabelPadding = 0
        Me.cboEnd2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboEnd2.AssociateLabelText = Nothing
        Me.cboEnd2.BackColor = System.Drawing.Color.White
        Me.cboEnd2.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboEnd2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd2.Editable = True
        Me.cboEnd2.FormattingEnabled = True
        Me.cboEnd2.GrowOnGotFocus = False
        Me.cboEnd2.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.cboEnd2.HasAssociateLabel = False
        Me.cboEnd2.IsMasterFile = False
        Me.cboEnd2.Location = New System.Drawing.Point(125, 52)
        Me.cboEnd2.Name = "cboEnd2"
        Me.cboEnd2.Size = New System.Drawing.Size(93, 21)
        Me.cboEnd2.TabIndex = 76
        '
        'TeltanorLabel39
        '
        Me.TeltanorLabel39.AutoSize = True
        Me.TeltanorLabel39.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel39.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel39.BorderWidth = 1.3!
        Me.TeltanorLabel39.Location = New System.Drawing.Point(103, 28)
        Me.TeltanorLabel39.Name = "TeltanorLabel39"
        Me.TeltanorLabel39.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel39.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel39.TabIndex = 75
        Me.TeltanorLabel39.Text = "1:"
        Me.TeltanorLabel39.WillDrawBorder = True
        '
        'tslCancelled
        '
        Me.tslCancelled.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tslCancelled.ForeColor = System.Drawing.Color.Blue
        Me.tslCancelled.IsLink = True
        Me.tslCancelled.Name = "tslCancelled"
        Me.tslCancelled.Size = New System.Drawing.Size(127, 17)
        Me.tslCancelled.Text = "Cancelled Requisition"
        '
        'ssStatus
        '
        Me.ssStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus, Me.tslCancelled, Me.tslChangeOrder, Me.tslDatePaid, Me.tslPrinted, Me.tslAudit})
        Me.ssStatus.Location = New System.Drawing.Point(0, 49)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(932, 22)
        Me.ssStatus.TabIndex = 76
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(479, 17)
        Me.tslStatus.Spring = True
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslChangeOrder
        '
        Me.tslChangeOrder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tslChangeOrder.ForeColor = System.Drawing.Color.Blue
        Me.tslChangeOrder.IsLink = True
        Me.tslChangeOrder.Name = "tslChangeOrder"
        Me.tslChangeOrder.Size = New System.Drawing.Size(87, 17)
        Me.tslChangeOrder.Text = "Change Order:"
        '
        'tslDatePaid
        '
        Me.tslDatePaid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tslDatePaid.ForeColor = System.Drawing.Color.Blue
        Me.tslDatePaid.IsLink = True
        Me.tslDatePaid.Name = "tslDatePaid"
        Me.tslDatePaid.Size = New System.Drawing.Size(64, 17)
        Me.tslDatePaid.Text = "Date Paid:"
        '
        'tslPrinted
        '
        Me.tslPrinted.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tslPrinted.ForeColor = System.Drawing.Color.Blue
        Me.tslPrinted.IsLink = True
        Me.tslPrinted.Name = "tslPrinted"
        Me.tslPrinted.Size = New System.Drawing.Size(81, 17)
        Me.tslPrinted.Text = "Date Printed:"
        '
        'tslAudit
        '
        Me.tslAudit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tslAudit.ForeColor = System.Drawing.Color.Blue
        Me.tslAudit.Image = CType(resources.GetObject("tslAudit.Image"), System.Drawing.Image)
        Me.tslAudit.IsLink = True
        Me.tslAudit.Name = "tslAudit"
        Me.tslAudit.Size = New System.Drawing.Size(79, 17)
        Me.tslAudit.Text = "Audit Info"
        '
        'tmrGridAcctFocus
        '
        Me.tmrGridAcctFocus.Interval = 250
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.grdMain)
        Me.GroupBox1.Location = New System.Drawing.Point(31, 374)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Size = New System.Drawing.Size(881, 159)
        Me.GroupBox1.TabIndex = 77
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "&Accounts"
        '
        'grdMain
        '
        Me.grdMain.AllowAddNew = False
        Me.grdMain.AllowUserToAddRows = False
        Me.grdMain.AllowUserToDeleteRows = False
        Me.grdMain.AllowUserToOrderColumns = True
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdMain.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1
        Me.grdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMain.AutoTabInReadOnlyCell = False
        Me.grdMain.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdMain.ChangeCellOnRightClick = False
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2
        Me.grdMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.AllTypes
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        dataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.DefaultCellStyle = dataGridViewCellStyle3
        Me.grdMain.Editable = False
        Me.grdMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdMain.FileSaveLocation = ""
        Me.grdMain.GlobalGLDSYSDistrict = Nothing
        Me.grdMain.GridBold = False
        Me.grdMain.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.GrowingCombo = False
        Me.grdMain.HeaderBold = False
        Me.grdMain.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.ImportAppendData = True
        Me.grdMain.ImportBypassRowsWithDuplicateData = False
        Me.grdMain.ImportColumns = 0
        Me.grdMain.ImportFileLocation = Nothing
        Me.grdMain.ImportMaximumRows = 10000
        Me.grdMain.ImportProcessEveryAcctLine = False
        Me.grdMain.ImportRemoveHeader = True
        Me.grdMain.InterceptTabs = True
        Me.grdMain.JustCalculateNoOfPages = False
        Me.grdMain.Location = New System.Drawing.Point(0, 16)
        Me.grdMain.MultiSelect = False
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Persistence = False
        Me.grdMain.PresetNewAccountClassColumnWithWildCards = False
        Me.grdMain.ProcessBackTabKeyPressed = False
        dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.RowHeadersDefaultCellStyle = dataGridViewCellStyle4
        Me.grdMain.RowHeight = 22
        Me.grdMain.Size = New System.Drawing.Size(875, 140)
        Me.grdMain.SmartCombo = False
        Me.grdMain.TabIndex = 0
        Me.grdMain.WordWrap = True
        '
        'txtNewReqNum
        '
        Me.txtNewReqNum.AllowNegativeNumbers = False
        Me.txtNewReqNum.AssociateLabel = Nothing
        Me.txtNewReqNum.AssociateLabelAutoSize = False
        Me.txtNewReqNum.AssociateLabelHighlightOnFocus = False
        Me.txtNewReqNum.AssociateLabelPadding = 0
        Me.txtNewReqNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtNewReqNum.AssociateLabelText = Nothing
        Me.txtNewReqNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNewReqNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNewReqNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtNewReqNum.ChangeBackColorOnFocus = True
        Me.txtNewReqNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Int
        Me.txtNewReqNum.Editable = True
        Me.txtNewReqNum.EnforceLowerCase = False
        Me.txtNewReqNum.EnforceNormalCase = False
        Me.txtNewReqNum.EnforceUpperCase = False
        Me.txtNewReqNum.HasAssociateLabel = False
        Me.txtNewReqNum.Location = New System.Drawing.Point(476, 113)
        Me.txtNewReqNum.MaxLength = 6
        Me.txtNewReqNum.MoneyPrecision = CType(2, Short)
        Me.txtNewReqNum.Name = "txtNewReqNum"
        Me.txtNewReqNum.Size = New System.Drawing.Size(48, 20)
        Me.txtNewReqNum.TabIndex = 78
        '
        'lblNewReq
        '
        Me.lblNewReq.AutoSize = True
        Me.lblNewReq.BorderColor = System.Drawing.Color.Blue
        Me.lblNewReq.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblNewReq.BorderWidth = 1.3!
        Me.lblNewReq.Location = New System.Drawing.Point(293, 116)
        Me.lblNewReq.Name = "lblNewReq"
        Me.lblNewReq.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblNewReq.Size = New System.Drawing.Size(177, 13)
        Me.lblNewReq.TabIndex = 79
        Me.lblNewReq.Text = "New Requisition Number To Assign:"
        Me.lblNewReq.WillDrawBorder = True
        '
        'frmPOCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(932, 793)
        Me.Controls.Add(Me.txtNewReqNum)
        Me.Controls.Add(Me.lblNewReq)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.grpMain)
        Me.Controls.Add(Me.TabAddresses)
        Me.Name = "frmPOCopy"
        Me.Text = "frmPOCopy"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.tsShip.ResumeLayout(False)
        Me.tsShip.PerformLayout()
        Me.tabMainAdd.ResumeLayout(False)
        Me.tabMainAdd.PerformLayout()
        Me.TabAddresses.ResumeLayout(False)
        Me.tabExtraAdd.ResumeLayout(False)
        Me.tabExtraAdd.PerformLayout()
        Me.tsAddAddress.ResumeLayout(False)
        Me.tsAddAddress.PerformLayout()
        Me.tabSiteShip.ResumeLayout(False)
        Me.tabSiteShip.PerformLayout()
        Me.tabBegin.ResumeLayout(False)
        Me.tabBegin.PerformLayout()
        Me.tsBegMess.ResumeLayout(False)
        Me.tsBegMess.PerformLayout()
        Me.tabEnd.ResumeLayout(False)
        Me.tabEnd.PerformLayout()
        Me.tsEndMess.ResumeLayout(False)
        Me.tsEndMess.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
