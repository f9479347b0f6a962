Partial Class frmListWaiting
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListWaiting))
        Me.TeltanorLabel45 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo12 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom12 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel46 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo11 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom11 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboFieldName12 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName11 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel44 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo10 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom10 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel42 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel43 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo9 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom9 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom8 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeTo8 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel41 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel40 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo7 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton()
        Me.txtRangeFrom7 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel39 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo6 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbClear = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.txtRangeFrom6 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.TeltanorLabel38 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo5 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom5 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel37 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo4 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom4 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel36 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo3 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom3 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel35 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo2 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom2 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel34 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRangeTo1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRangeFrom1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel33 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboFieldName10 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName9 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName8 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName7 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName6 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grbAcctSelect = New System.Windows.Forms.GroupBox()
        Me.cboAccount10 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount9 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount8 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount7 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount6 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount5 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount4 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount3 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount2 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount1 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grbAddSelect = New System.Windows.Forms.GroupBox()
        Me.cboFieldName5 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName4 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName3 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName2 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFieldName1 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.tpAccounts = New System.Windows.Forms.TabPage()
        Me.mnuSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabSearch = New System.Windows.Forms.TabControl()
        Me.tab1 = New System.Windows.Forms.TabPage()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboWaiting = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboUser = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboOriginator = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboQueue = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtVenName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboMyReqs = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtVenNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboSite = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboYear = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblFY = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel28 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpReqTo = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel23 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel18 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel20 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpCutoff = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel27 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpReqFrom = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.bgrMasterFiles = New System.ComponentModel.BackgroundWorker()
        Me.tsMain.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grbAcctSelect.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.grbAddSelect.SuspendLayout()
        Me.tpAccounts.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.tabSearch.SuspendLayout()
        Me.tab1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TeltanorLabel45
        '
        Me.TeltanorLabel45.AutoSize = True
        Me.TeltanorLabel45.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel45.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel45.BorderWidth = 1.3!
        Me.TeltanorLabel45.Location = New System.Drawing.Point(496, 331)
        Me.TeltanorLabel45.Name = "TeltanorLabel45"
        Me.TeltanorLabel45.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel45.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel45.TabIndex = 126
        Me.TeltanorLabel45.Text = "-"
        Me.TeltanorLabel45.WillDrawBorder = True
        '
        'txtRangeTo12
        '
        Me.txtRangeTo12.AllowNegativeNumbers = False
        Me.txtRangeTo12.AssociateLabel = Nothing
        Me.txtRangeTo12.AssociateLabelAutoSize = False
        Me.txtRangeTo12.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo12.AssociateLabelPadding = 0
        Me.txtRangeTo12.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo12.AssociateLabelText = Nothing
        Me.txtRangeTo12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo12.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo12.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo12.ChangeBackColorOnFocus = True
        Me.txtRangeTo12.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo12.Editable = True
        Me.txtRangeTo12.EnforceLowerCase = False
        Me.txtRangeTo12.EnforceNormalCase = False
        Me.txtRangeTo12.EnforceUpperCase = False
        Me.txtRangeTo12.HasAssociateLabel = False
        Me.txtRangeTo12.Location = New System.Drawing.Point(512, 328)
        Me.txtRangeTo12.MaxLength = 8
        Me.txtRangeTo12.MoneyPrecision = 0
        Me.txtRangeTo12.Name = "txtRangeTo12"
        Me.txtRangeTo12.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo12.TabIndex = 114
        '
        'txtRangeFrom12
        '
        Me.txtRangeFrom12.AllowNegativeNumbers = False
        Me.txtRangeFrom12.AssociateLabel = Nothing
        Me.txtRangeFrom12.AssociateLabelAutoSize = False
        Me.txtRangeFrom12.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom12.AssociateLabelPadding = 0
        Me.txtRangeFrom12.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom12.AssociateLabelText = Nothing
        Me.txtRangeFrom12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom12.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom12.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom12.ChangeBackColorOnFocus = True
        Me.txtRangeFrom12.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom12.Editable = True
        Me.txtRangeFrom12.EnforceLowerCase = False
        Me.txtRangeFrom12.EnforceNormalCase = False
        Me.txtRangeFrom12.EnforceUpperCase = False
        Me.txtRangeFrom12.HasAssociateLabel = False
        Me.txtRangeFrom12.Location = New System.Drawing.Point(444, 328)
        Me.txtRangeFrom12.MaxLength = 8
        Me.txtRangeFrom12.MoneyPrecision = 0
        Me.txtRangeFrom12.Name = "txtRangeFrom12"
        Me.txtRangeFrom12.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom12.TabIndex = 113
        '
        'TeltanorLabel46
        '
        Me.TeltanorLabel46.AutoSize = True
        Me.TeltanorLabel46.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel46.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel46.BorderWidth = 1.3!
        Me.TeltanorLabel46.Location = New System.Drawing.Point(496, 304)
        Me.TeltanorLabel46.Name = "TeltanorLabel46"
        Me.TeltanorLabel46.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel46.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel46.TabIndex = 125
        Me.TeltanorLabel46.Text = "-"
        Me.TeltanorLabel46.WillDrawBorder = True
        '
        'txtRangeTo11
        '
        Me.txtRangeTo11.AllowNegativeNumbers = False
        Me.txtRangeTo11.AssociateLabel = Nothing
        Me.txtRangeTo11.AssociateLabelAutoSize = False
        Me.txtRangeTo11.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo11.AssociateLabelPadding = 0
        Me.txtRangeTo11.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo11.AssociateLabelText = Nothing
        Me.txtRangeTo11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo11.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo11.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo11.ChangeBackColorOnFocus = True
        Me.txtRangeTo11.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo11.Editable = True
        Me.txtRangeTo11.EnforceLowerCase = False
        Me.txtRangeTo11.EnforceNormalCase = False
        Me.txtRangeTo11.EnforceUpperCase = False
        Me.txtRangeTo11.HasAssociateLabel = False
        Me.txtRangeTo11.Location = New System.Drawing.Point(512, 301)
        Me.txtRangeTo11.MaxLength = 8
        Me.txtRangeTo11.MoneyPrecision = 0
        Me.txtRangeTo11.Name = "txtRangeTo11"
        Me.txtRangeTo11.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo11.TabIndex = 111
        '
        'txtRangeFrom11
        '
        Me.txtRangeFrom11.AllowNegativeNumbers = False
        Me.txtRangeFrom11.AssociateLabel = Nothing
        Me.txtRangeFrom11.AssociateLabelAutoSize = False
        Me.txtRangeFrom11.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom11.AssociateLabelPadding = 0
        Me.txtRangeFrom11.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom11.AssociateLabelText = Nothing
        Me.txtRangeFrom11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom11.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom11.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom11.ChangeBackColorOnFocus = True
        Me.txtRangeFrom11.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom11.Editable = True
        Me.txtRangeFrom11.EnforceLowerCase = False
        Me.txtRangeFrom11.EnforceNormalCase = False
        Me.txtRangeFrom11.EnforceUpperCase = False
        Me.txtRangeFrom11.HasAssociateLabel = False
        Me.txtRangeFrom11.Location = New System.Drawing.Point(444, 301)
        Me.txtRangeFrom11.MaxLength = 8
        Me.txtRangeFrom11.MoneyPrecision = 0
        Me.txtRangeFrom11.Name = "txtRangeFrom11"
        Me.txtRangeFrom11.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom11.TabIndex = 109
        '
        'cboFieldName12
        '
        Me.cboFieldName12.AssociateLabel = Nothing
        Me.cboFieldName12.AssociateLabelAutoSize = False
        Me.cboFieldName12.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName12.AssociateLabelPadding = 0
        Me.cboFieldName12.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName12.AssociateLabelText = Nothing
        Me.cboFieldName12.BackColor = System.Drawing.Color.White
        Me.cboFieldName12.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName12.Editable = True
        Me.cboFieldName12.FormattingEnabled = True
        Me.cboFieldName12.GrowOnGotFocus = False
        Me.cboFieldName12.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName12.HasAssociateLabel = False
        Me.cboFieldName12.IsMasterFile = False
        Me.cboFieldName12.Location = New System.Drawing.Point(185, 327)
        Me.cboFieldName12.Name = "cboFieldName12"
        Me.cboFieldName12.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName12.TabIndex = 112
        '
        'cboFieldName11
        '
        Me.cboFieldName11.AssociateLabel = Nothing
        Me.cboFieldName11.AssociateLabelAutoSize = False
        Me.cboFieldName11.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName11.AssociateLabelPadding = 0
        Me.cboFieldName11.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName11.AssociateLabelText = Nothing
        Me.cboFieldName11.BackColor = System.Drawing.Color.White
        Me.cboFieldName11.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName11.Editable = True
        Me.cboFieldName11.FormattingEnabled = True
        Me.cboFieldName11.GrowOnGotFocus = False
        Me.cboFieldName11.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName11.HasAssociateLabel = False
        Me.cboFieldName11.IsMasterFile = False
        Me.cboFieldName11.Location = New System.Drawing.Point(185, 300)
        Me.cboFieldName11.Name = "cboFieldName11"
        Me.cboFieldName11.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName11.TabIndex = 108
        '
        'TeltanorLabel44
        '
        Me.TeltanorLabel44.AutoSize = True
        Me.TeltanorLabel44.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel44.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel44.BorderWidth = 1.3!
        Me.TeltanorLabel44.Location = New System.Drawing.Point(484, 12)
        Me.TeltanorLabel44.Name = "TeltanorLabel44"
        Me.TeltanorLabel44.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel44.Size = New System.Drawing.Size(39, 13)
        Me.TeltanorLabel44.TabIndex = 124
        Me.TeltanorLabel44.Text = "Range"
        Me.TeltanorLabel44.WillDrawBorder = True
        '
        'txtRangeTo10
        '
        Me.txtRangeTo10.AllowNegativeNumbers = False
        Me.txtRangeTo10.AssociateLabel = Nothing
        Me.txtRangeTo10.AssociateLabelAutoSize = False
        Me.txtRangeTo10.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo10.AssociateLabelPadding = 0
        Me.txtRangeTo10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo10.AssociateLabelText = Nothing
        Me.txtRangeTo10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo10.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo10.ChangeBackColorOnFocus = True
        Me.txtRangeTo10.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo10.Editable = True
        Me.txtRangeTo10.EnforceLowerCase = False
        Me.txtRangeTo10.EnforceNormalCase = False
        Me.txtRangeTo10.EnforceUpperCase = False
        Me.txtRangeTo10.HasAssociateLabel = False
        Me.txtRangeTo10.Location = New System.Drawing.Point(512, 274)
        Me.txtRangeTo10.MaxLength = 8
        Me.txtRangeTo10.MoneyPrecision = 0
        Me.txtRangeTo10.Name = "txtRangeTo10"
        Me.txtRangeTo10.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo10.TabIndex = 107
        '
        'txtRangeFrom10
        '
        Me.txtRangeFrom10.AllowNegativeNumbers = False
        Me.txtRangeFrom10.AssociateLabel = Nothing
        Me.txtRangeFrom10.AssociateLabelAutoSize = False
        Me.txtRangeFrom10.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom10.AssociateLabelPadding = 0
        Me.txtRangeFrom10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom10.AssociateLabelText = Nothing
        Me.txtRangeFrom10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom10.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom10.ChangeBackColorOnFocus = True
        Me.txtRangeFrom10.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom10.Editable = True
        Me.txtRangeFrom10.EnforceLowerCase = False
        Me.txtRangeFrom10.EnforceNormalCase = False
        Me.txtRangeFrom10.EnforceUpperCase = False
        Me.txtRangeFrom10.HasAssociateLabel = False
        Me.txtRangeFrom10.Location = New System.Drawing.Point(444, 274)
        Me.txtRangeFrom10.MaxLength = 8
        Me.txtRangeFrom10.MoneyPrecision = 0
        Me.txtRangeFrom10.Name = "txtRangeFrom10"
        Me.txtRangeFrom10.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom10.TabIndex = 106
        '
        'TeltanorLabel42
        '
        Me.TeltanorLabel42.AutoSize = True
        Me.TeltanorLabel42.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel42.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel42.BorderWidth = 1.3!
        Me.TeltanorLabel42.Location = New System.Drawing.Point(496, 250)
        Me.TeltanorLabel42.Name = "TeltanorLabel42"
        Me.TeltanorLabel42.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel42.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel42.TabIndex = 122
        Me.TeltanorLabel42.Text = "-"
        Me.TeltanorLabel42.WillDrawBorder = True
        '
        'TeltanorLabel43
        '
        Me.TeltanorLabel43.AutoSize = True
        Me.TeltanorLabel43.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel43.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel43.BorderWidth = 1.3!
        Me.TeltanorLabel43.Location = New System.Drawing.Point(496, 277)
        Me.TeltanorLabel43.Name = "TeltanorLabel43"
        Me.TeltanorLabel43.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel43.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel43.TabIndex = 123
        Me.TeltanorLabel43.Text = "-"
        Me.TeltanorLabel43.WillDrawBorder = True
        '
        'txtRangeTo9
        '
        Me.txtRangeTo9.AllowNegativeNumbers = False
        Me.txtRangeTo9.AssociateLabel = Nothing
        Me.txtRangeTo9.AssociateLabelAutoSize = False
        Me.txtRangeTo9.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo9.AssociateLabelPadding = 0
        Me.txtRangeTo9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo9.AssociateLabelText = Nothing
        Me.txtRangeTo9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo9.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo9.ChangeBackColorOnFocus = True
        Me.txtRangeTo9.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo9.Editable = True
        Me.txtRangeTo9.EnforceLowerCase = False
        Me.txtRangeTo9.EnforceNormalCase = False
        Me.txtRangeTo9.EnforceUpperCase = False
        Me.txtRangeTo9.HasAssociateLabel = False
        Me.txtRangeTo9.Location = New System.Drawing.Point(512, 247)
        Me.txtRangeTo9.MaxLength = 8
        Me.txtRangeTo9.MoneyPrecision = 0
        Me.txtRangeTo9.Name = "txtRangeTo9"
        Me.txtRangeTo9.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo9.TabIndex = 104
        '
        'txtRangeFrom9
        '
        Me.txtRangeFrom9.AllowNegativeNumbers = False
        Me.txtRangeFrom9.AssociateLabel = Nothing
        Me.txtRangeFrom9.AssociateLabelAutoSize = False
        Me.txtRangeFrom9.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom9.AssociateLabelPadding = 0
        Me.txtRangeFrom9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom9.AssociateLabelText = Nothing
        Me.txtRangeFrom9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom9.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom9.ChangeBackColorOnFocus = True
        Me.txtRangeFrom9.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom9.Editable = True
        Me.txtRangeFrom9.EnforceLowerCase = False
        Me.txtRangeFrom9.EnforceNormalCase = False
        Me.txtRangeFrom9.EnforceUpperCase = False
        Me.txtRangeFrom9.HasAssociateLabel = False
        Me.txtRangeFrom9.Location = New System.Drawing.Point(444, 247)
        Me.txtRangeFrom9.MaxLength = 8
        Me.txtRangeFrom9.MoneyPrecision = 0
        Me.txtRangeFrom9.Name = "txtRangeFrom9"
        Me.txtRangeFrom9.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom9.TabIndex = 103
        '
        'txtRangeFrom8
        '
        Me.txtRangeFrom8.AllowNegativeNumbers = False
        Me.txtRangeFrom8.AssociateLabel = Nothing
        Me.txtRangeFrom8.AssociateLabelAutoSize = False
        Me.txtRangeFrom8.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom8.AssociateLabelPadding = 0
        Me.txtRangeFrom8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom8.AssociateLabelText = Nothing
        Me.txtRangeFrom8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom8.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom8.ChangeBackColorOnFocus = True
        Me.txtRangeFrom8.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom8.Editable = True
        Me.txtRangeFrom8.EnforceLowerCase = False
        Me.txtRangeFrom8.EnforceNormalCase = False
        Me.txtRangeFrom8.EnforceUpperCase = False
        Me.txtRangeFrom8.HasAssociateLabel = False
        Me.txtRangeFrom8.Location = New System.Drawing.Point(444, 220)
        Me.txtRangeFrom8.MaxLength = 8
        Me.txtRangeFrom8.MoneyPrecision = 0
        Me.txtRangeFrom8.Name = "txtRangeFrom8"
        Me.txtRangeFrom8.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom8.TabIndex = 100
        '
        'txtRangeTo8
        '
        Me.txtRangeTo8.AllowNegativeNumbers = False
        Me.txtRangeTo8.AssociateLabel = Nothing
        Me.txtRangeTo8.AssociateLabelAutoSize = False
        Me.txtRangeTo8.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo8.AssociateLabelPadding = 0
        Me.txtRangeTo8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo8.AssociateLabelText = Nothing
        Me.txtRangeTo8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo8.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo8.ChangeBackColorOnFocus = True
        Me.txtRangeTo8.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo8.Editable = True
        Me.txtRangeTo8.EnforceLowerCase = False
        Me.txtRangeTo8.EnforceNormalCase = False
        Me.txtRangeTo8.EnforceUpperCase = False
        Me.txtRangeTo8.HasAssociateLabel = False
        Me.txtRangeTo8.Location = New System.Drawing.Point(512, 220)
        Me.txtRangeTo8.MaxLength = 8
        Me.txtRangeTo8.MoneyPrecision = 0
        Me.txtRangeTo8.Name = "txtRangeTo8"
        Me.txtRangeTo8.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo8.TabIndex = 101
        '
        'TeltanorLabel41
        '
        Me.TeltanorLabel41.AutoSize = True
        Me.TeltanorLabel41.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel41.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel41.BorderWidth = 1.3!
        Me.TeltanorLabel41.Location = New System.Drawing.Point(496, 223)
        Me.TeltanorLabel41.Name = "TeltanorLabel41"
        Me.TeltanorLabel41.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel41.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel41.TabIndex = 121
        Me.TeltanorLabel41.Text = "-"
        Me.TeltanorLabel41.WillDrawBorder = True
        '
        'TeltanorLabel40
        '
        Me.TeltanorLabel40.AutoSize = True
        Me.TeltanorLabel40.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel40.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel40.BorderWidth = 1.3!
        Me.TeltanorLabel40.Location = New System.Drawing.Point(496, 196)
        Me.TeltanorLabel40.Name = "TeltanorLabel40"
        Me.TeltanorLabel40.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel40.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel40.TabIndex = 120
        Me.TeltanorLabel40.Text = "-"
        Me.TeltanorLabel40.WillDrawBorder = True
        '
        'txtRangeTo7
        '
        Me.txtRangeTo7.AllowNegativeNumbers = False
        Me.txtRangeTo7.AssociateLabel = Nothing
        Me.txtRangeTo7.AssociateLabelAutoSize = False
        Me.txtRangeTo7.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo7.AssociateLabelPadding = 0
        Me.txtRangeTo7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo7.AssociateLabelText = Nothing
        Me.txtRangeTo7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo7.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo7.ChangeBackColorOnFocus = True
        Me.txtRangeTo7.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo7.Editable = True
        Me.txtRangeTo7.EnforceLowerCase = False
        Me.txtRangeTo7.EnforceNormalCase = False
        Me.txtRangeTo7.EnforceUpperCase = False
        Me.txtRangeTo7.HasAssociateLabel = False
        Me.txtRangeTo7.Location = New System.Drawing.Point(512, 193)
        Me.txtRangeTo7.MaxLength = 8
        Me.txtRangeTo7.MoneyPrecision = 0
        Me.txtRangeTo7.Name = "txtRangeTo7"
        Me.txtRangeTo7.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo7.TabIndex = 98
        '
        'tsbSearch
        '
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(46, 28)
        Me.tsbSearch.Text = "Search"
        '
        'txtRangeFrom7
        '
        Me.txtRangeFrom7.AllowNegativeNumbers = False
        Me.txtRangeFrom7.AssociateLabel = Nothing
        Me.txtRangeFrom7.AssociateLabelAutoSize = False
        Me.txtRangeFrom7.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom7.AssociateLabelPadding = 0
        Me.txtRangeFrom7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom7.AssociateLabelText = Nothing
        Me.txtRangeFrom7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom7.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom7.ChangeBackColorOnFocus = True
        Me.txtRangeFrom7.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom7.Editable = True
        Me.txtRangeFrom7.EnforceLowerCase = False
        Me.txtRangeFrom7.EnforceNormalCase = False
        Me.txtRangeFrom7.EnforceUpperCase = False
        Me.txtRangeFrom7.HasAssociateLabel = False
        Me.txtRangeFrom7.Location = New System.Drawing.Point(444, 193)
        Me.txtRangeFrom7.MaxLength = 8
        Me.txtRangeFrom7.MoneyPrecision = 0
        Me.txtRangeFrom7.Name = "txtRangeFrom7"
        Me.txtRangeFrom7.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom7.TabIndex = 97
        '
        'TeltanorLabel39
        '
        Me.TeltanorLabel39.AutoSize = True
        Me.TeltanorLabel39.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel39.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel39.BorderWidth = 1.3!
        Me.TeltanorLabel39.Location = New System.Drawing.Point(496, 169)
        Me.TeltanorLabel39.Name = "TeltanorLabel39"
        Me.TeltanorLabel39.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel39.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel39.TabIndex = 119
        Me.TeltanorLabel39.Text = "-"
        Me.TeltanorLabel39.WillDrawBorder = True
        '
        'txtRangeTo6
        '
        Me.txtRangeTo6.AllowNegativeNumbers = False
        Me.txtRangeTo6.AssociateLabel = Nothing
        Me.txtRangeTo6.AssociateLabelAutoSize = False
        Me.txtRangeTo6.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo6.AssociateLabelPadding = 0
        Me.txtRangeTo6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo6.AssociateLabelText = Nothing
        Me.txtRangeTo6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo6.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo6.ChangeBackColorOnFocus = True
        Me.txtRangeTo6.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo6.Editable = True
        Me.txtRangeTo6.EnforceLowerCase = False
        Me.txtRangeTo6.EnforceNormalCase = False
        Me.txtRangeTo6.EnforceUpperCase = False
        Me.txtRangeTo6.HasAssociateLabel = False
        Me.txtRangeTo6.Location = New System.Drawing.Point(512, 166)
        Me.txtRangeTo6.MaxLength = 8
        Me.txtRangeTo6.MoneyPrecision = 0
        Me.txtRangeTo6.Name = "txtRangeTo6"
        Me.txtRangeTo6.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo6.TabIndex = 95
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSearch, Me.tsbClear, Me.tsbClose, Me.ToolStripSeparator4, Me.tsbPrintScreen})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(869, 31)
        Me.tsMain.TabIndex = 33
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbClear
        '
        Me.tsbClear.Image = CType(resources.GetObject("tsbClear.Image"), System.Drawing.Image)
        Me.tsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClear.Name = "tsbClear"
        Me.tsbClear.Size = New System.Drawing.Size(95, 28)
        Me.tsbClear.Text = "Clear Fields"
        '
        'tsbClose
        '
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(64, 28)
        Me.tsbClose.Text = "Close"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'txtRangeFrom6
        '
        Me.txtRangeFrom6.AllowNegativeNumbers = False
        Me.txtRangeFrom6.AssociateLabel = Nothing
        Me.txtRangeFrom6.AssociateLabelAutoSize = False
        Me.txtRangeFrom6.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom6.AssociateLabelPadding = 0
        Me.txtRangeFrom6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom6.AssociateLabelText = Nothing
        Me.txtRangeFrom6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom6.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom6.ChangeBackColorOnFocus = True
        Me.txtRangeFrom6.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom6.Editable = True
        Me.txtRangeFrom6.EnforceLowerCase = False
        Me.txtRangeFrom6.EnforceNormalCase = False
        Me.txtRangeFrom6.EnforceUpperCase = False
        Me.txtRangeFrom6.HasAssociateLabel = False
        Me.txtRangeFrom6.Location = New System.Drawing.Point(444, 166)
        Me.txtRangeFrom6.MaxLength = 8
        Me.txtRangeFrom6.MoneyPrecision = 0
        Me.txtRangeFrom6.Name = "txtRangeFrom6"
        Me.txtRangeFrom6.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom6.TabIndex = 94
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(128, 22)
        Me.mnuExit.Text = "Close"
        '
        'TeltanorLabel38
        '
        Me.TeltanorLabel38.AutoSize = True
        Me.TeltanorLabel38.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel38.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel38.BorderWidth = 1.3!
        Me.TeltanorLabel38.Location = New System.Drawing.Point(496, 142)
        Me.TeltanorLabel38.Name = "TeltanorLabel38"
        Me.TeltanorLabel38.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel38.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel38.TabIndex = 118
        Me.TeltanorLabel38.Text = "-"
        Me.TeltanorLabel38.WillDrawBorder = True
        '
        'txtRangeTo5
        '
        Me.txtRangeTo5.AllowNegativeNumbers = False
        Me.txtRangeTo5.AssociateLabel = Nothing
        Me.txtRangeTo5.AssociateLabelAutoSize = False
        Me.txtRangeTo5.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo5.AssociateLabelPadding = 0
        Me.txtRangeTo5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo5.AssociateLabelText = Nothing
        Me.txtRangeTo5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo5.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo5.ChangeBackColorOnFocus = True
        Me.txtRangeTo5.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo5.Editable = True
        Me.txtRangeTo5.EnforceLowerCase = False
        Me.txtRangeTo5.EnforceNormalCase = False
        Me.txtRangeTo5.EnforceUpperCase = False
        Me.txtRangeTo5.HasAssociateLabel = False
        Me.txtRangeTo5.Location = New System.Drawing.Point(512, 139)
        Me.txtRangeTo5.MaxLength = 8
        Me.txtRangeTo5.MoneyPrecision = 0
        Me.txtRangeTo5.Name = "txtRangeTo5"
        Me.txtRangeTo5.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo5.TabIndex = 92
        '
        'txtRangeFrom5
        '
        Me.txtRangeFrom5.AllowNegativeNumbers = False
        Me.txtRangeFrom5.AssociateLabel = Nothing
        Me.txtRangeFrom5.AssociateLabelAutoSize = False
        Me.txtRangeFrom5.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom5.AssociateLabelPadding = 0
        Me.txtRangeFrom5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom5.AssociateLabelText = Nothing
        Me.txtRangeFrom5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom5.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom5.ChangeBackColorOnFocus = True
        Me.txtRangeFrom5.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom5.Editable = True
        Me.txtRangeFrom5.EnforceLowerCase = False
        Me.txtRangeFrom5.EnforceNormalCase = False
        Me.txtRangeFrom5.EnforceUpperCase = False
        Me.txtRangeFrom5.HasAssociateLabel = False
        Me.txtRangeFrom5.Location = New System.Drawing.Point(444, 139)
        Me.txtRangeFrom5.MaxLength = 8
        Me.txtRangeFrom5.MoneyPrecision = 0
        Me.txtRangeFrom5.Name = "txtRangeFrom5"
        Me.txtRangeFrom5.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom5.TabIndex = 91
        '
        'TeltanorLabel37
        '
        Me.TeltanorLabel37.AutoSize = True
        Me.TeltanorLabel37.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel37.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel37.BorderWidth = 1.3!
        Me.TeltanorLabel37.Location = New System.Drawing.Point(496, 115)
        Me.TeltanorLabel37.Name = "TeltanorLabel37"
        Me.TeltanorLabel37.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel37.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel37.TabIndex = 117
        Me.TeltanorLabel37.Text = "-"
        Me.TeltanorLabel37.WillDrawBorder = True
        '
        'txtRangeTo4
        '
        Me.txtRangeTo4.AllowNegativeNumbers = False
        Me.txtRangeTo4.AssociateLabel = Nothing
        Me.txtRangeTo4.AssociateLabelAutoSize = False
        Me.txtRangeTo4.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo4.AssociateLabelPadding = 0
        Me.txtRangeTo4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo4.AssociateLabelText = Nothing
        Me.txtRangeTo4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo4.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo4.ChangeBackColorOnFocus = True
        Me.txtRangeTo4.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo4.Editable = True
        Me.txtRangeTo4.EnforceLowerCase = False
        Me.txtRangeTo4.EnforceNormalCase = False
        Me.txtRangeTo4.EnforceUpperCase = False
        Me.txtRangeTo4.HasAssociateLabel = False
        Me.txtRangeTo4.Location = New System.Drawing.Point(512, 112)
        Me.txtRangeTo4.MaxLength = 8
        Me.txtRangeTo4.MoneyPrecision = 0
        Me.txtRangeTo4.Name = "txtRangeTo4"
        Me.txtRangeTo4.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo4.TabIndex = 89
        '
        'txtRangeFrom4
        '
        Me.txtRangeFrom4.AllowNegativeNumbers = False
        Me.txtRangeFrom4.AssociateLabel = Nothing
        Me.txtRangeFrom4.AssociateLabelAutoSize = False
        Me.txtRangeFrom4.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom4.AssociateLabelPadding = 0
        Me.txtRangeFrom4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom4.AssociateLabelText = Nothing
        Me.txtRangeFrom4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom4.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom4.ChangeBackColorOnFocus = True
        Me.txtRangeFrom4.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom4.Editable = True
        Me.txtRangeFrom4.EnforceLowerCase = False
        Me.txtRangeFrom4.EnforceNormalCase = False
        Me.txtRangeFrom4.EnforceUpperCase = False
        Me.txtRangeFrom4.HasAssociateLabel = False
        Me.txtRangeFrom4.Location = New System.Drawing.Point(444, 112)
        Me.txtRangeFrom4.MaxLength = 8
        Me.txtRangeFrom4.MoneyPrecision = 0
        Me.txtRangeFrom4.Name = "txtRangeFrom4"
        Me.txtRangeFrom4.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom4.TabIndex = 88
        '
        'TeltanorLabel36
        '
        Me.TeltanorLabel36.AutoSize = True
        Me.TeltanorLabel36.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel36.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel36.BorderWidth = 1.3!
        Me.TeltanorLabel36.Location = New System.Drawing.Point(496, 88)
        Me.TeltanorLabel36.Name = "TeltanorLabel36"
        Me.TeltanorLabel36.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel36.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel36.TabIndex = 116
        Me.TeltanorLabel36.Text = "-"
        Me.TeltanorLabel36.WillDrawBorder = True
        '
        'txtRangeTo3
        '
        Me.txtRangeTo3.AllowNegativeNumbers = False
        Me.txtRangeTo3.AssociateLabel = Nothing
        Me.txtRangeTo3.AssociateLabelAutoSize = False
        Me.txtRangeTo3.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo3.AssociateLabelPadding = 0
        Me.txtRangeTo3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo3.AssociateLabelText = Nothing
        Me.txtRangeTo3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo3.ChangeBackColorOnFocus = True
        Me.txtRangeTo3.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo3.Editable = True
        Me.txtRangeTo3.EnforceLowerCase = False
        Me.txtRangeTo3.EnforceNormalCase = False
        Me.txtRangeTo3.EnforceUpperCase = False
        Me.txtRangeTo3.HasAssociateLabel = False
        Me.txtRangeTo3.Location = New System.Drawing.Point(512, 85)
        Me.txtRangeTo3.MaxLength = 8
        Me.txtRangeTo3.MoneyPrecision = 0
        Me.txtRangeTo3.Name = "txtRangeTo3"
        Me.txtRangeTo3.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo3.TabIndex = 86
        '
        'txtRangeFrom3
        '
        Me.txtRangeFrom3.AllowNegativeNumbers = False
        Me.txtRangeFrom3.AssociateLabel = Nothing
        Me.txtRangeFrom3.AssociateLabelAutoSize = False
        Me.txtRangeFrom3.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom3.AssociateLabelPadding = 0
        Me.txtRangeFrom3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom3.AssociateLabelText = Nothing
        Me.txtRangeFrom3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom3.ChangeBackColorOnFocus = True
        Me.txtRangeFrom3.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom3.Editable = True
        Me.txtRangeFrom3.EnforceLowerCase = False
        Me.txtRangeFrom3.EnforceNormalCase = False
        Me.txtRangeFrom3.EnforceUpperCase = False
        Me.txtRangeFrom3.HasAssociateLabel = False
        Me.txtRangeFrom3.Location = New System.Drawing.Point(444, 85)
        Me.txtRangeFrom3.MaxLength = 8
        Me.txtRangeFrom3.MoneyPrecision = 0
        Me.txtRangeFrom3.Name = "txtRangeFrom3"
        Me.txtRangeFrom3.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom3.TabIndex = 85
        '
        'TeltanorLabel35
        '
        Me.TeltanorLabel35.AutoSize = True
        Me.TeltanorLabel35.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel35.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel35.BorderWidth = 1.3!
        Me.TeltanorLabel35.Location = New System.Drawing.Point(496, 60)
        Me.TeltanorLabel35.Name = "TeltanorLabel35"
        Me.TeltanorLabel35.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel35.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel35.TabIndex = 115
        Me.TeltanorLabel35.Text = "-"
        Me.TeltanorLabel35.WillDrawBorder = True
        '
        'txtRangeTo2
        '
        Me.txtRangeTo2.AllowNegativeNumbers = False
        Me.txtRangeTo2.AssociateLabel = Nothing
        Me.txtRangeTo2.AssociateLabelAutoSize = False
        Me.txtRangeTo2.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo2.AssociateLabelPadding = 0
        Me.txtRangeTo2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo2.AssociateLabelText = Nothing
        Me.txtRangeTo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo2.ChangeBackColorOnFocus = True
        Me.txtRangeTo2.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo2.Editable = True
        Me.txtRangeTo2.EnforceLowerCase = False
        Me.txtRangeTo2.EnforceNormalCase = False
        Me.txtRangeTo2.EnforceUpperCase = False
        Me.txtRangeTo2.HasAssociateLabel = False
        Me.txtRangeTo2.Location = New System.Drawing.Point(512, 57)
        Me.txtRangeTo2.MaxLength = 8
        Me.txtRangeTo2.MoneyPrecision = 0
        Me.txtRangeTo2.Name = "txtRangeTo2"
        Me.txtRangeTo2.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo2.TabIndex = 83
        '
        'txtRangeFrom2
        '
        Me.txtRangeFrom2.AllowNegativeNumbers = False
        Me.txtRangeFrom2.AssociateLabel = Nothing
        Me.txtRangeFrom2.AssociateLabelAutoSize = False
        Me.txtRangeFrom2.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom2.AssociateLabelPadding = 0
        Me.txtRangeFrom2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom2.AssociateLabelText = Nothing
        Me.txtRangeFrom2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom2.ChangeBackColorOnFocus = True
        Me.txtRangeFrom2.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom2.Editable = True
        Me.txtRangeFrom2.EnforceLowerCase = False
        Me.txtRangeFrom2.EnforceNormalCase = False
        Me.txtRangeFrom2.EnforceUpperCase = False
        Me.txtRangeFrom2.HasAssociateLabel = False
        Me.txtRangeFrom2.Location = New System.Drawing.Point(444, 57)
        Me.txtRangeFrom2.MaxLength = 8
        Me.txtRangeFrom2.MoneyPrecision = 0
        Me.txtRangeFrom2.Name = "txtRangeFrom2"
        Me.txtRangeFrom2.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom2.TabIndex = 82
        '
        'TeltanorLabel34
        '
        Me.TeltanorLabel34.AutoSize = True
        Me.TeltanorLabel34.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel34.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel34.BorderWidth = 1.3!
        Me.TeltanorLabel34.Location = New System.Drawing.Point(496, 34)
        Me.TeltanorLabel34.Name = "TeltanorLabel34"
        Me.TeltanorLabel34.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel34.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel34.TabIndex = 79
        Me.TeltanorLabel34.Text = "-"
        Me.TeltanorLabel34.WillDrawBorder = True
        '
        'txtRangeTo1
        '
        Me.txtRangeTo1.AllowNegativeNumbers = False
        Me.txtRangeTo1.AssociateLabel = Nothing
        Me.txtRangeTo1.AssociateLabelAutoSize = False
        Me.txtRangeTo1.AssociateLabelHighlightOnFocus = False
        Me.txtRangeTo1.AssociateLabelPadding = 0
        Me.txtRangeTo1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeTo1.AssociateLabelText = Nothing
        Me.txtRangeTo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeTo1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeTo1.ChangeBackColorOnFocus = True
        Me.txtRangeTo1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeTo1.Editable = True
        Me.txtRangeTo1.EnforceLowerCase = False
        Me.txtRangeTo1.EnforceNormalCase = False
        Me.txtRangeTo1.EnforceUpperCase = False
        Me.txtRangeTo1.HasAssociateLabel = False
        Me.txtRangeTo1.Location = New System.Drawing.Point(512, 31)
        Me.txtRangeTo1.MaxLength = 8
        Me.txtRangeTo1.MoneyPrecision = 0
        Me.txtRangeTo1.Name = "txtRangeTo1"
        Me.txtRangeTo1.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeTo1.TabIndex = 80
        '
        'txtRangeFrom1
        '
        Me.txtRangeFrom1.AllowNegativeNumbers = False
        Me.txtRangeFrom1.AssociateLabel = Nothing
        Me.txtRangeFrom1.AssociateLabelAutoSize = False
        Me.txtRangeFrom1.AssociateLabelHighlightOnFocus = False
        Me.txtRangeFrom1.AssociateLabelPadding = 0
        Me.txtRangeFrom1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtRangeFrom1.AssociateLabelText = Nothing
        Me.txtRangeFrom1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRangeFrom1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRangeFrom1.ChangeBackColorOnFocus = True
        Me.txtRangeFrom1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtRangeFrom1.Editable = True
        Me.txtRangeFrom1.EnforceLowerCase = False
        Me.txtRangeFrom1.EnforceNormalCase = False
        Me.txtRangeFrom1.EnforceUpperCase = False
        Me.txtRangeFrom1.HasAssociateLabel = False
        Me.txtRangeFrom1.Location = New System.Drawing.Point(444, 31)
        Me.txtRangeFrom1.MaxLength = 8
        Me.txtRangeFrom1.MoneyPrecision = 0
        Me.txtRangeFrom1.Name = "txtRangeFrom1"
        Me.txtRangeFrom1.Size = New System.Drawing.Size(46, 20)
        Me.txtRangeFrom1.TabIndex = 78
        '
        'TeltanorLabel33
        '
        Me.TeltanorLabel33.AutoSize = True
        Me.TeltanorLabel33.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel33.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel33.BorderWidth = 1.3!
        Me.TeltanorLabel33.Location = New System.Drawing.Point(247, 12)
        Me.TeltanorLabel33.Name = "TeltanorLabel33"
        Me.TeltanorLabel33.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel33.Size = New System.Drawing.Size(60, 13)
        Me.TeltanorLabel33.TabIndex = 110
        Me.TeltanorLabel33.Text = "Field Name"
        Me.TeltanorLabel33.WillDrawBorder = True
        '
        'cboFieldName10
        '
        Me.cboFieldName10.AssociateLabel = Nothing
        Me.cboFieldName10.AssociateLabelAutoSize = False
        Me.cboFieldName10.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName10.AssociateLabelPadding = 0
        Me.cboFieldName10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName10.AssociateLabelText = Nothing
        Me.cboFieldName10.BackColor = System.Drawing.Color.White
        Me.cboFieldName10.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName10.Editable = True
        Me.cboFieldName10.FormattingEnabled = True
        Me.cboFieldName10.GrowOnGotFocus = False
        Me.cboFieldName10.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName10.HasAssociateLabel = False
        Me.cboFieldName10.IsMasterFile = False
        Me.cboFieldName10.Location = New System.Drawing.Point(185, 273)
        Me.cboFieldName10.Name = "cboFieldName10"
        Me.cboFieldName10.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName10.TabIndex = 105
        '
        'cboFieldName9
        '
        Me.cboFieldName9.AssociateLabel = Nothing
        Me.cboFieldName9.AssociateLabelAutoSize = False
        Me.cboFieldName9.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName9.AssociateLabelPadding = 0
        Me.cboFieldName9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName9.AssociateLabelText = Nothing
        Me.cboFieldName9.BackColor = System.Drawing.Color.White
        Me.cboFieldName9.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName9.Editable = True
        Me.cboFieldName9.FormattingEnabled = True
        Me.cboFieldName9.GrowOnGotFocus = False
        Me.cboFieldName9.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName9.HasAssociateLabel = False
        Me.cboFieldName9.IsMasterFile = False
        Me.cboFieldName9.Location = New System.Drawing.Point(185, 246)
        Me.cboFieldName9.Name = "cboFieldName9"
        Me.cboFieldName9.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName9.TabIndex = 102
        '
        'cboFieldName8
        '
        Me.cboFieldName8.AssociateLabel = Nothing
        Me.cboFieldName8.AssociateLabelAutoSize = False
        Me.cboFieldName8.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName8.AssociateLabelPadding = 0
        Me.cboFieldName8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName8.AssociateLabelText = Nothing
        Me.cboFieldName8.BackColor = System.Drawing.Color.White
        Me.cboFieldName8.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName8.Editable = True
        Me.cboFieldName8.FormattingEnabled = True
        Me.cboFieldName8.GrowOnGotFocus = False
        Me.cboFieldName8.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName8.HasAssociateLabel = False
        Me.cboFieldName8.IsMasterFile = False
        Me.cboFieldName8.Location = New System.Drawing.Point(185, 219)
        Me.cboFieldName8.Name = "cboFieldName8"
        Me.cboFieldName8.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName8.TabIndex = 99
        '
        'cboFieldName7
        '
        Me.cboFieldName7.AssociateLabel = Nothing
        Me.cboFieldName7.AssociateLabelAutoSize = False
        Me.cboFieldName7.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName7.AssociateLabelPadding = 0
        Me.cboFieldName7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName7.AssociateLabelText = Nothing
        Me.cboFieldName7.BackColor = System.Drawing.Color.White
        Me.cboFieldName7.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName7.Editable = True
        Me.cboFieldName7.FormattingEnabled = True
        Me.cboFieldName7.GrowOnGotFocus = False
        Me.cboFieldName7.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName7.HasAssociateLabel = False
        Me.cboFieldName7.IsMasterFile = False
        Me.cboFieldName7.Location = New System.Drawing.Point(185, 192)
        Me.cboFieldName7.Name = "cboFieldName7"
        Me.cboFieldName7.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName7.TabIndex = 96
        '
        'cboFieldName6
        '
        Me.cboFieldName6.AssociateLabel = Nothing
        Me.cboFieldName6.AssociateLabelAutoSize = False
        Me.cboFieldName6.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName6.AssociateLabelPadding = 0
        Me.cboFieldName6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName6.AssociateLabelText = Nothing
        Me.cboFieldName6.BackColor = System.Drawing.Color.White
        Me.cboFieldName6.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName6.Editable = True
        Me.cboFieldName6.FormattingEnabled = True
        Me.cboFieldName6.GrowOnGotFocus = False
        Me.cboFieldName6.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName6.HasAssociateLabel = False
        Me.cboFieldName6.IsMasterFile = False
        Me.cboFieldName6.Location = New System.Drawing.Point(185, 165)
        Me.cboFieldName6.Name = "cboFieldName6"
        Me.cboFieldName6.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName6.TabIndex = 93
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(171, 6)
        '
        'mnuClear
        '
        Me.mnuClear.Name = "mnuClear"
        Me.mnuClear.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuClear.Size = New System.Drawing.Size(174, 22)
        Me.mnuClear.Text = "&Clear Fields"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(174, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(22, 23)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(781, 404)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grbAcctSelect)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(773, 378)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Account Selection"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grbAcctSelect
        '
        Me.grbAcctSelect.Controls.Add(Me.cboAccount10)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount9)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount8)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount7)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount6)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount5)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount4)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount3)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount2)
        Me.grbAcctSelect.Controls.Add(Me.cboAccount1)
        Me.grbAcctSelect.Location = New System.Drawing.Point(10, 6)
        Me.grbAcctSelect.Name = "grbAcctSelect"
        Me.grbAcctSelect.Size = New System.Drawing.Size(747, 366)
        Me.grbAcctSelect.TabIndex = 0
        Me.grbAcctSelect.TabStop = False
        '
        'cboAccount10
        '
        Me.cboAccount10.AcctTitle = "Set Fields"
        Me.cboAccount10.AllowDropList = False
        Me.cboAccount10.AllowLookUp = False
        Me.cboAccount10.AllowPseudo = True
        Me.cboAccount10.AllowQuestionMark = True
        Me.cboAccount10.AllowQuestionMarksHistory = False
        Me.cboAccount10.AssociateLabelAutoSize = False
        Me.cboAccount10.AssociateLabelHighlightOnFocus = True
        Me.cboAccount10.AssociateLabelPadding = 5
        Me.cboAccount10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount10.AssociateLabelText = "Set Fields"
        Me.cboAccount10.BackColor = System.Drawing.Color.White
        Me.cboAccount10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount10.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount10.ChangeBackColorOnFocus = True
        Me.cboAccount10.ClipText = ""
        Me.cboAccount10.DataName = "Account"
        Me.cboAccount10.Editable = True
        Me.cboAccount10.FldCount = 0
        Me.cboAccount10.FldPresetAllFields = ""
        Me.cboAccount10.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount10.FormattedText = ""
        Me.cboAccount10.FormattingEnabled = True
        Me.cboAccount10.GrowOnGotFocus = False
        Me.cboAccount10.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount10.HasAssociateLabel = True
        Me.cboAccount10.IsMasterFile = False
        Me.cboAccount10.Location = New System.Drawing.Point(196, 301)
        Me.cboAccount10.Name = "cboAccount10"
        Me.cboAccount10.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount10.PseudoMode = False
        Me.cboAccount10.SelLength = 0
        Me.cboAccount10.SelStart = 0
        Me.cboAccount10.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount10.TabIndex = 60
        '
        'cboAccount9
        '
        Me.cboAccount9.AcctTitle = "Set Fields"
        Me.cboAccount9.AllowDropList = False
        Me.cboAccount9.AllowLookUp = False
        Me.cboAccount9.AllowPseudo = True
        Me.cboAccount9.AllowQuestionMark = True
        Me.cboAccount9.AllowQuestionMarksHistory = False
        Me.cboAccount9.AssociateLabelAutoSize = False
        Me.cboAccount9.AssociateLabelHighlightOnFocus = True
        Me.cboAccount9.AssociateLabelPadding = 5
        Me.cboAccount9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount9.AssociateLabelText = "Set Fields"
        Me.cboAccount9.BackColor = System.Drawing.Color.White
        Me.cboAccount9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount9.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount9.ChangeBackColorOnFocus = True
        Me.cboAccount9.ClipText = ""
        Me.cboAccount9.DataName = "Account"
        Me.cboAccount9.Editable = True
        Me.cboAccount9.FldCount = 0
        Me.cboAccount9.FldPresetAllFields = ""
        Me.cboAccount9.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount9.FormattedText = ""
        Me.cboAccount9.FormattingEnabled = True
        Me.cboAccount9.GrowOnGotFocus = False
        Me.cboAccount9.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount9.HasAssociateLabel = True
        Me.cboAccount9.IsMasterFile = False
        Me.cboAccount9.Location = New System.Drawing.Point(196, 273)
        Me.cboAccount9.Name = "cboAccount9"
        Me.cboAccount9.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount9.PseudoMode = False
        Me.cboAccount9.SelLength = 0
        Me.cboAccount9.SelStart = 0
        Me.cboAccount9.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount9.TabIndex = 59
        '
        'cboAccount8
        '
        Me.cboAccount8.AcctTitle = "Set Fields"
        Me.cboAccount8.AllowDropList = False
        Me.cboAccount8.AllowLookUp = False
        Me.cboAccount8.AllowPseudo = True
        Me.cboAccount8.AllowQuestionMark = True
        Me.cboAccount8.AllowQuestionMarksHistory = False
        Me.cboAccount8.AssociateLabelAutoSize = False
        Me.cboAccount8.AssociateLabelHighlightOnFocus = True
        Me.cboAccount8.AssociateLabelPadding = 5
        Me.cboAccount8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount8.AssociateLabelText = "Set Fields"
        Me.cboAccount8.BackColor = System.Drawing.Color.White
        Me.cboAccount8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount8.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount8.ChangeBackColorOnFocus = True
        Me.cboAccount8.ClipText = ""
        Me.cboAccount8.DataName = "Account"
        Me.cboAccount8.Editable = True
        Me.cboAccount8.FldCount = 0
        Me.cboAccount8.FldPresetAllFields = ""
        Me.cboAccount8.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount8.FormattedText = ""
        Me.cboAccount8.FormattingEnabled = True
        Me.cboAccount8.GrowOnGotFocus = False
        Me.cboAccount8.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount8.HasAssociateLabel = True
        Me.cboAccount8.IsMasterFile = False
        Me.cboAccount8.Location = New System.Drawing.Point(196, 245)
        Me.cboAccount8.Name = "cboAccount8"
        Me.cboAccount8.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount8.PseudoMode = False
        Me.cboAccount8.SelLength = 0
        Me.cboAccount8.SelStart = 0
        Me.cboAccount8.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount8.TabIndex = 58
        '
        'cboAccount7
        '
        Me.cboAccount7.AcctTitle = "Set Fields"
        Me.cboAccount7.AllowDropList = False
        Me.cboAccount7.AllowLookUp = False
        Me.cboAccount7.AllowPseudo = True
        Me.cboAccount7.AllowQuestionMark = True
        Me.cboAccount7.AllowQuestionMarksHistory = False
        Me.cboAccount7.AssociateLabelAutoSize = False
        Me.cboAccount7.AssociateLabelHighlightOnFocus = True
        Me.cboAccount7.AssociateLabelPadding = 5
        Me.cboAccount7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount7.AssociateLabelText = "Set Fields"
        Me.cboAccount7.BackColor = System.Drawing.Color.White
        Me.cboAccount7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount7.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount7.ChangeBackColorOnFocus = True
        Me.cboAccount7.ClipText = ""
        Me.cboAccount7.DataName = "Account"
        Me.cboAccount7.Editable = True
        Me.cboAccount7.FldCount = 0
        Me.cboAccount7.FldPresetAllFields = ""
        Me.cboAccount7.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount7.FormattedText = ""
        Me.cboAccount7.FormattingEnabled = True
        Me.cboAccount7.GrowOnGotFocus = False
        Me.cboAccount7.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount7.HasAssociateLabel = True
        Me.cboAccount7.IsMasterFile = False
        Me.cboAccount7.Location = New System.Drawing.Point(196, 217)
        Me.cboAccount7.Name = "cboAccount7"
        Me.cboAccount7.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount7.PseudoMode = False
        Me.cboAccount7.SelLength = 0
        Me.cboAccount7.SelStart = 0
        Me.cboAccount7.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount7.TabIndex = 57
        '
        'cboAccount6
        '
        Me.cboAccount6.AcctTitle = "Set Fields"
        Me.cboAccount6.AllowDropList = False
        Me.cboAccount6.AllowLookUp = False
        Me.cboAccount6.AllowPseudo = True
        Me.cboAccount6.AllowQuestionMark = True
        Me.cboAccount6.AllowQuestionMarksHistory = False
        Me.cboAccount6.AssociateLabelAutoSize = False
        Me.cboAccount6.AssociateLabelHighlightOnFocus = True
        Me.cboAccount6.AssociateLabelPadding = 5
        Me.cboAccount6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount6.AssociateLabelText = "Set Fields"
        Me.cboAccount6.BackColor = System.Drawing.Color.White
        Me.cboAccount6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount6.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount6.ChangeBackColorOnFocus = True
        Me.cboAccount6.ClipText = ""
        Me.cboAccount6.DataName = "Account"
        Me.cboAccount6.Editable = True
        Me.cboAccount6.FldCount = 0
        Me.cboAccount6.FldPresetAllFields = ""
        Me.cboAccount6.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount6.FormattedText = ""
        Me.cboAccount6.FormattingEnabled = True
        Me.cboAccount6.GrowOnGotFocus = False
        Me.cboAccount6.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount6.HasAssociateLabel = True
        Me.cboAccount6.IsMasterFile = False
        Me.cboAccount6.Location = New System.Drawing.Point(196, 189)
        Me.cboAccount6.Name = "cboAccount6"
        Me.cboAccount6.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount6.PseudoMode = False
        Me.cboAccount6.SelLength = 0
        Me.cboAccount6.SelStart = 0
        Me.cboAccount6.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount6.TabIndex = 56
        '
        'cboAccount5
        '
        Me.cboAccount5.AcctTitle = "Set Fields"
        Me.cboAccount5.AllowDropList = False
        Me.cboAccount5.AllowLookUp = False
        Me.cboAccount5.AllowPseudo = True
        Me.cboAccount5.AllowQuestionMark = True
        Me.cboAccount5.AllowQuestionMarksHistory = False
        Me.cboAccount5.AssociateLabelAutoSize = False
        Me.cboAccount5.AssociateLabelHighlightOnFocus = True
        Me.cboAccount5.AssociateLabelPadding = 5
        Me.cboAccount5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount5.AssociateLabelText = "Set Fields"
        Me.cboAccount5.BackColor = System.Drawing.Color.White
        Me.cboAccount5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount5.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount5.ChangeBackColorOnFocus = True
        Me.cboAccount5.ClipText = ""
        Me.cboAccount5.DataName = "Account"
        Me.cboAccount5.Editable = True
        Me.cboAccount5.FldCount = 0
        Me.cboAccount5.FldPresetAllFields = ""
        Me.cboAccount5.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount5.FormattedText = ""
        Me.cboAccount5.FormattingEnabled = True
        Me.cboAccount5.GrowOnGotFocus = False
        Me.cboAccount5.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount5.HasAssociateLabel = True
        Me.cboAccount5.IsMasterFile = False
        Me.cboAccount5.Location = New System.Drawing.Point(196, 161)
        Me.cboAccount5.Name = "cboAccount5"
        Me.cboAccount5.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount5.PseudoMode = False
        Me.cboAccount5.SelLength = 0
        Me.cboAccount5.SelStart = 0
        Me.cboAccount5.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount5.TabIndex = 55
        '
        'cboAccount4
        '
        Me.cboAccount4.AcctTitle = "Set Fields"
        Me.cboAccount4.AllowDropList = False
        Me.cboAccount4.AllowLookUp = False
        Me.cboAccount4.AllowPseudo = True
        Me.cboAccount4.AllowQuestionMark = True
        Me.cboAccount4.AllowQuestionMarksHistory = False
        Me.cboAccount4.AssociateLabelAutoSize = False
        Me.cboAccount4.AssociateLabelHighlightOnFocus = True
        Me.cboAccount4.AssociateLabelPadding = 5
        Me.cboAccount4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount4.AssociateLabelText = "Set Fields"
        Me.cboAccount4.BackColor = System.Drawing.Color.White
        Me.cboAccount4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount4.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount4.ChangeBackColorOnFocus = True
        Me.cboAccount4.ClipText = ""
        Me.cboAccount4.DataName = "Account"
        Me.cboAccount4.Editable = True
        Me.cboAccount4.FldCount = 0
        Me.cboAccount4.FldPresetAllFields = ""
        Me.cboAccount4.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount4.FormattedText = ""
        Me.cboAccount4.FormattingEnabled = True
        Me.cboAccount4.GrowOnGotFocus = False
        Me.cboAccount4.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount4.HasAssociateLabel = True
        Me.cboAccount4.IsMasterFile = False
        Me.cboAccount4.Location = New System.Drawing.Point(196, 133)
        Me.cboAccount4.Name = "cboAccount4"
        Me.cboAccount4.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount4.PseudoMode = False
        Me.cboAccount4.SelLength = 0
        Me.cboAccount4.SelStart = 0
        Me.cboAccount4.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount4.TabIndex = 54
        '
        'cboAccount3
        '
        Me.cboAccount3.AcctTitle = "Set Fields"
        Me.cboAccount3.AllowDropList = False
        Me.cboAccount3.AllowLookUp = False
        Me.cboAccount3.AllowPseudo = True
        Me.cboAccount3.AllowQuestionMark = True
        Me.cboAccount3.AllowQuestionMarksHistory = False
        Me.cboAccount3.AssociateLabelAutoSize = False
        Me.cboAccount3.AssociateLabelHighlightOnFocus = True
        Me.cboAccount3.AssociateLabelPadding = 5
        Me.cboAccount3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount3.AssociateLabelText = "Set Fields"
        Me.cboAccount3.BackColor = System.Drawing.Color.White
        Me.cboAccount3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount3.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount3.ChangeBackColorOnFocus = True
        Me.cboAccount3.ClipText = ""
        Me.cboAccount3.DataName = "Account"
        Me.cboAccount3.Editable = True
        Me.cboAccount3.FldCount = 0
        Me.cboAccount3.FldPresetAllFields = ""
        Me.cboAccount3.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount3.FormattedText = ""
        Me.cboAccount3.FormattingEnabled = True
        Me.cboAccount3.GrowOnGotFocus = False
        Me.cboAccount3.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount3.HasAssociateLabel = True
        Me.cboAccount3.IsMasterFile = False
        Me.cboAccount3.Location = New System.Drawing.Point(196, 105)
        Me.cboAccount3.Name = "cboAccount3"
        Me.cboAccount3.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount3.PseudoMode = False
        Me.cboAccount3.SelLength = 0
        Me.cboAccount3.SelStart = 0
        Me.cboAccount3.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount3.TabIndex = 53
        '
        'cboAccount2
        '
        Me.cboAccount2.AcctTitle = "Set Fields"
        Me.cboAccount2.AllowDropList = False
        Me.cboAccount2.AllowLookUp = False
        Me.cboAccount2.AllowPseudo = True
        Me.cboAccount2.AllowQuestionMark = True
        Me.cboAccount2.AllowQuestionMarksHistory = False
        Me.cboAccount2.AssociateLabelAutoSize = False
        Me.cboAccount2.AssociateLabelHighlightOnFocus = True
        Me.cboAccount2.AssociateLabelPadding = 5
        Me.cboAccount2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount2.AssociateLabelText = "Set Fields"
        Me.cboAccount2.BackColor = System.Drawing.Color.White
        Me.cboAccount2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount2.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount2.ChangeBackColorOnFocus = True
        Me.cboAccount2.ClipText = ""
        Me.cboAccount2.DataName = "Account"
        Me.cboAccount2.Editable = True
        Me.cboAccount2.FldCount = 0
        Me.cboAccount2.FldPresetAllFields = ""
        Me.cboAccount2.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount2.FormattedText = ""
        Me.cboAccount2.FormattingEnabled = True
        Me.cboAccount2.GrowOnGotFocus = False
        Me.cboAccount2.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount2.HasAssociateLabel = True
        Me.cboAccount2.IsMasterFile = False
        Me.cboAccount2.Location = New System.Drawing.Point(196, 77)
        Me.cboAccount2.Name = "cboAccount2"
        Me.cboAccount2.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount2.PseudoMode = False
        Me.cboAccount2.SelLength = 0
        Me.cboAccount2.SelStart = 0
        Me.cboAccount2.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount2.TabIndex = 52
        '
        'cboAccount1
        '
        Me.cboAccount1.AcctTitle = "Set Fields"
        Me.cboAccount1.AllowDropList = False
        Me.cboAccount1.AllowLookUp = False
        Me.cboAccount1.AllowPseudo = True
        Me.cboAccount1.AllowQuestionMark = True
        Me.cboAccount1.AllowQuestionMarksHistory = False
        Me.cboAccount1.AssociateLabelAutoSize = False
        Me.cboAccount1.AssociateLabelHighlightOnFocus = True
        Me.cboAccount1.AssociateLabelPadding = 5
        Me.cboAccount1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAccount1.AssociateLabelText = "Set Fields"
        Me.cboAccount1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount1.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount1.ChangeBackColorOnFocus = True
        Me.cboAccount1.ClipText = ""
        Me.cboAccount1.DataName = "Account"
        Me.cboAccount1.Editable = True
        Me.cboAccount1.FldCount = 0
        Me.cboAccount1.FldPresetAllFields = ""
        Me.cboAccount1.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount1.FormattedText = ""
        Me.cboAccount1.FormattingEnabled = True
        Me.cboAccount1.GrowOnGotFocus = False
        Me.cboAccount1.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAccount1.HasAssociateLabel = True
        Me.cboAccount1.IsMasterFile = False
        Me.cboAccount1.Location = New System.Drawing.Point(196, 49)
        Me.cboAccount1.Name = "cboAccount1"
        Me.cboAccount1.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount1.PseudoMode = False
        Me.cboAccount1.SelLength = 0
        Me.cboAccount1.SelStart = 0
        Me.cboAccount1.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount1.TabIndex = 51
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grbAddSelect)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(773, 378)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Additional Selection"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grbAddSelect
        '
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel45)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo12)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom12)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel46)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo11)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom11)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName12)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName11)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel44)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel43)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo10)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom10)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel42)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo9)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom9)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel41)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo8)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom8)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel40)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo7)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom7)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel39)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo6)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom6)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel38)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo5)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom5)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel37)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo4)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom4)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel36)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo3)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom3)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel35)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo2)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom2)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel34)
        Me.grbAddSelect.Controls.Add(Me.txtRangeTo1)
        Me.grbAddSelect.Controls.Add(Me.txtRangeFrom1)
        Me.grbAddSelect.Controls.Add(Me.TeltanorLabel33)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName10)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName9)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName8)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName7)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName6)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName5)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName4)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName3)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName2)
        Me.grbAddSelect.Controls.Add(Me.cboFieldName1)
        Me.grbAddSelect.Location = New System.Drawing.Point(11, 9)
        Me.grbAddSelect.Name = "grbAddSelect"
        Me.grbAddSelect.Size = New System.Drawing.Size(743, 360)
        Me.grbAddSelect.TabIndex = 0
        Me.grbAddSelect.TabStop = False
        '
        'cboFieldName5
        '
        Me.cboFieldName5.AssociateLabel = Nothing
        Me.cboFieldName5.AssociateLabelAutoSize = False
        Me.cboFieldName5.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName5.AssociateLabelPadding = 0
        Me.cboFieldName5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName5.AssociateLabelText = Nothing
        Me.cboFieldName5.BackColor = System.Drawing.Color.White
        Me.cboFieldName5.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName5.Editable = True
        Me.cboFieldName5.FormattingEnabled = True
        Me.cboFieldName5.GrowOnGotFocus = False
        Me.cboFieldName5.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName5.HasAssociateLabel = False
        Me.cboFieldName5.IsMasterFile = False
        Me.cboFieldName5.Location = New System.Drawing.Point(185, 138)
        Me.cboFieldName5.Name = "cboFieldName5"
        Me.cboFieldName5.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName5.TabIndex = 90
        '
        'cboFieldName4
        '
        Me.cboFieldName4.AssociateLabel = Nothing
        Me.cboFieldName4.AssociateLabelAutoSize = False
        Me.cboFieldName4.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName4.AssociateLabelPadding = 0
        Me.cboFieldName4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName4.AssociateLabelText = Nothing
        Me.cboFieldName4.BackColor = System.Drawing.Color.White
        Me.cboFieldName4.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName4.Editable = True
        Me.cboFieldName4.FormattingEnabled = True
        Me.cboFieldName4.GrowOnGotFocus = False
        Me.cboFieldName4.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName4.HasAssociateLabel = False
        Me.cboFieldName4.IsMasterFile = False
        Me.cboFieldName4.Location = New System.Drawing.Point(185, 111)
        Me.cboFieldName4.Name = "cboFieldName4"
        Me.cboFieldName4.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName4.TabIndex = 87
        '
        'cboFieldName3
        '
        Me.cboFieldName3.AssociateLabel = Nothing
        Me.cboFieldName3.AssociateLabelAutoSize = False
        Me.cboFieldName3.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName3.AssociateLabelPadding = 0
        Me.cboFieldName3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName3.AssociateLabelText = Nothing
        Me.cboFieldName3.BackColor = System.Drawing.Color.White
        Me.cboFieldName3.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName3.Editable = True
        Me.cboFieldName3.FormattingEnabled = True
        Me.cboFieldName3.GrowOnGotFocus = False
        Me.cboFieldName3.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName3.HasAssociateLabel = False
        Me.cboFieldName3.IsMasterFile = False
        Me.cboFieldName3.Location = New System.Drawing.Point(185, 84)
        Me.cboFieldName3.Name = "cboFieldName3"
        Me.cboFieldName3.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName3.TabIndex = 84
        '
        'cboFieldName2
        '
        Me.cboFieldName2.AssociateLabel = Nothing
        Me.cboFieldName2.AssociateLabelAutoSize = False
        Me.cboFieldName2.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName2.AssociateLabelPadding = 0
        Me.cboFieldName2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName2.AssociateLabelText = Nothing
        Me.cboFieldName2.BackColor = System.Drawing.Color.White
        Me.cboFieldName2.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName2.Editable = True
        Me.cboFieldName2.FormattingEnabled = True
        Me.cboFieldName2.GrowOnGotFocus = False
        Me.cboFieldName2.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName2.HasAssociateLabel = False
        Me.cboFieldName2.IsMasterFile = False
        Me.cboFieldName2.Location = New System.Drawing.Point(185, 57)
        Me.cboFieldName2.Name = "cboFieldName2"
        Me.cboFieldName2.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName2.TabIndex = 81
        '
        'cboFieldName1
        '
        Me.cboFieldName1.AssociateLabel = Nothing
        Me.cboFieldName1.AssociateLabelAutoSize = False
        Me.cboFieldName1.AssociateLabelHighlightOnFocus = False
        Me.cboFieldName1.AssociateLabelPadding = 0
        Me.cboFieldName1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboFieldName1.AssociateLabelText = Nothing
        Me.cboFieldName1.BackColor = System.Drawing.Color.White
        Me.cboFieldName1.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFieldName1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldName1.Editable = True
        Me.cboFieldName1.FormattingEnabled = True
        Me.cboFieldName1.GrowOnGotFocus = False
        Me.cboFieldName1.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFieldName1.HasAssociateLabel = False
        Me.cboFieldName1.IsMasterFile = False
        Me.cboFieldName1.Location = New System.Drawing.Point(185, 30)
        Me.cboFieldName1.Name = "cboFieldName1"
        Me.cboFieldName1.Size = New System.Drawing.Size(182, 21)
        Me.cboFieldName1.TabIndex = 77
        '
        'tpAccounts
        '
        Me.tpAccounts.Controls.Add(Me.TabControl1)
        Me.tpAccounts.Location = New System.Drawing.Point(4, 22)
        Me.tpAccounts.Name = "tpAccounts"
        Me.tpAccounts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAccounts.Size = New System.Drawing.Size(828, 451)
        Me.tpAccounts.TabIndex = 1
        Me.tpAccounts.Text = "Accounts"
        Me.tpAccounts.UseVisualStyleBackColor = True
        '
        'mnuSearch
        '
        Me.mnuSearch.Name = "mnuSearch"
        Me.mnuSearch.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuSearch.Size = New System.Drawing.Size(174, 22)
        Me.mnuSearch.Text = "&Search"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSearch, Me.mnuClear, Me.ToolStripSeparator1, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(869, 24)
        Me.mnuMain.TabIndex = 32
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'tabSearch
        '
        Me.tabSearch.Controls.Add(Me.tab1)
        Me.tabSearch.Controls.Add(Me.tpAccounts)
        Me.tabSearch.Location = New System.Drawing.Point(12, 85)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.SelectedIndex = 0
        Me.tabSearch.Size = New System.Drawing.Size(836, 477)
        Me.tabSearch.TabIndex = 31
        '
        'tab1
        '
        Me.tab1.Controls.Add(Me.TeltanorLabel6)
        Me.tab1.Controls.Add(Me.cboWaiting)
        Me.tab1.Controls.Add(Me.TeltanorLabel5)
        Me.tab1.Controls.Add(Me.cboUser)
        Me.tab1.Controls.Add(Me.TeltanorLabel4)
        Me.tab1.Controls.Add(Me.cboOriginator)
        Me.tab1.Controls.Add(Me.TeltanorLabel3)
        Me.tab1.Controls.Add(Me.cboQueue)
        Me.tab1.Controls.Add(Me.txtVenName)
        Me.tab1.Controls.Add(Me.TeltanorLabel2)
        Me.tab1.Controls.Add(Me.cboMyReqs)
        Me.tab1.Controls.Add(Me.TeltanorLabel1)
        Me.tab1.Controls.Add(Me.txtVenNum)
        Me.tab1.Controls.Add(Me.cboSite)
        Me.tab1.Controls.Add(Me.cboYear)
        Me.tab1.Controls.Add(Me.lblFY)
        Me.tab1.Controls.Add(Me.TeltanorLabel28)
        Me.tab1.Controls.Add(Me.dtpReqTo)
        Me.tab1.Controls.Add(Me.TeltanorLabel23)
        Me.tab1.Controls.Add(Me.TeltanorLabel18)
        Me.tab1.Controls.Add(Me.cboType)
        Me.tab1.Controls.Add(Me.TeltanorLabel13)
        Me.tab1.Controls.Add(Me.TeltanorLabel20)
        Me.tab1.Controls.Add(Me.dtpCutoff)
        Me.tab1.Controls.Add(Me.TeltanorLabel27)
        Me.tab1.Controls.Add(Me.dtpReqFrom)
        Me.tab1.Location = New System.Drawing.Point(4, 22)
        Me.tab1.Name = "tab1"
        Me.tab1.Padding = New System.Windows.Forms.Padding(3)
        Me.tab1.Size = New System.Drawing.Size(828, 451)
        Me.tab1.TabIndex = 0
        Me.tab1.Text = "General Information"
        Me.tab1.UseVisualStyleBackColor = True
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(191, 369)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(89, 13)
        Me.TeltanorLabel6.TabIndex = 112
        Me.TeltanorLabel6.Text = "Requisition Type:"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'cboWaiting
        '
        Me.cboWaiting.AssociateLabel = Nothing
        Me.cboWaiting.AssociateLabelAutoSize = False
        Me.cboWaiting.AssociateLabelHighlightOnFocus = False
        Me.cboWaiting.AssociateLabelPadding = 0
        Me.cboWaiting.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboWaiting.AssociateLabelText = Nothing
        Me.cboWaiting.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboWaiting.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboWaiting.BackColor = System.Drawing.Color.White
        Me.cboWaiting.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboWaiting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWaiting.Editable = True
        Me.cboWaiting.FormattingEnabled = True
        Me.cboWaiting.GrowOnGotFocus = False
        Me.cboWaiting.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboWaiting.HasAssociateLabel = False
        Me.cboWaiting.IsMasterFile = False
        Me.cboWaiting.Location = New System.Drawing.Point(286, 366)
        Me.cboWaiting.Name = "cboWaiting"
        Me.cboWaiting.Size = New System.Drawing.Size(257, 21)
        Me.cboWaiting.TabIndex = 12
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(203, 342)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(77, 13)
        Me.TeltanorLabel5.TabIndex = 110
        Me.TeltanorLabel5.Text = "Approval User:"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'cboUser
        '
        Me.cboUser.AssociateLabel = Nothing
        Me.cboUser.AssociateLabelAutoSize = False
        Me.cboUser.AssociateLabelHighlightOnFocus = False
        Me.cboUser.AssociateLabelPadding = 0
        Me.cboUser.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboUser.AssociateLabelText = Nothing
        Me.cboUser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboUser.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboUser.BackColor = System.Drawing.Color.White
        Me.cboUser.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUser.Editable = True
        Me.cboUser.FormattingEnabled = True
        Me.cboUser.GrowOnGotFocus = False
        Me.cboUser.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboUser.HasAssociateLabel = False
        Me.cboUser.IsMasterFile = False
        Me.cboUser.Location = New System.Drawing.Point(286, 339)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(257, 21)
        Me.cboUser.TabIndex = 11
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(225, 288)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(55, 13)
        Me.TeltanorLabel4.TabIndex = 108
        Me.TeltanorLabel4.Text = "Originator:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'cboOriginator
        '
        Me.cboOriginator.AssociateLabel = Nothing
        Me.cboOriginator.AssociateLabelAutoSize = False
        Me.cboOriginator.AssociateLabelHighlightOnFocus = False
        Me.cboOriginator.AssociateLabelPadding = 0
        Me.cboOriginator.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboOriginator.AssociateLabelText = Nothing
        Me.cboOriginator.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboOriginator.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboOriginator.BackColor = System.Drawing.Color.White
        Me.cboOriginator.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboOriginator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOriginator.Editable = True
        Me.cboOriginator.FormattingEnabled = True
        Me.cboOriginator.GrowOnGotFocus = False
        Me.cboOriginator.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboOriginator.HasAssociateLabel = False
        Me.cboOriginator.IsMasterFile = False
        Me.cboOriginator.Location = New System.Drawing.Point(286, 285)
        Me.cboOriginator.Name = "cboOriginator"
        Me.cboOriginator.Size = New System.Drawing.Size(257, 21)
        Me.cboOriginator.TabIndex = 9
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(193, 315)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(87, 13)
        Me.TeltanorLabel3.TabIndex = 106
        Me.TeltanorLabel3.Text = "Approval Queue:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'cboQueue
        '
        Me.cboQueue.AssociateLabel = Nothing
        Me.cboQueue.AssociateLabelAutoSize = False
        Me.cboQueue.AssociateLabelHighlightOnFocus = False
        Me.cboQueue.AssociateLabelPadding = 0
        Me.cboQueue.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboQueue.AssociateLabelText = Nothing
        Me.cboQueue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboQueue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboQueue.BackColor = System.Drawing.Color.White
        Me.cboQueue.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboQueue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQueue.Editable = True
        Me.cboQueue.FormattingEnabled = True
        Me.cboQueue.GrowOnGotFocus = False
        Me.cboQueue.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboQueue.HasAssociateLabel = False
        Me.cboQueue.IsMasterFile = False
        Me.cboQueue.Location = New System.Drawing.Point(286, 312)
        Me.cboQueue.Name = "cboQueue"
        Me.cboQueue.Size = New System.Drawing.Size(257, 21)
        Me.cboQueue.TabIndex = 10
        '
        'txtVenName
        '
        Me.txtVenName.AllowNegativeNumbers = False
        Me.txtVenName.AssociateLabel = Nothing
        Me.txtVenName.AssociateLabelAutoSize = False
        Me.txtVenName.AssociateLabelHighlightOnFocus = False
        Me.txtVenName.AssociateLabelPadding = 0
        Me.txtVenName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtVenName.AssociateLabelText = Nothing
        Me.txtVenName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVenName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVenName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVenName.ChangeBackColorOnFocus = True
        Me.txtVenName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtVenName.Editable = False
        Me.txtVenName.EnforceLowerCase = False
        Me.txtVenName.EnforceNormalCase = False
        Me.txtVenName.EnforceUpperCase = False
        Me.txtVenName.HasAssociateLabel = False
        Me.txtVenName.Location = New System.Drawing.Point(350, 232)
        Me.txtVenName.MaxLength = 6
        Me.txtVenName.MoneyPrecision = 0
        Me.txtVenName.Name = "txtVenName"
        Me.txtVenName.ReadOnly = True
        Me.txtVenName.Size = New System.Drawing.Size(277, 20)
        Me.txtVenName.TabIndex = 7
        Me.txtVenName.TabStop = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel2.Location = New System.Drawing.Point(389, 209)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(330, 13)
        Me.TeltanorLabel2.TabIndex = 65
        Me.TeltanorLabel2.Text = "(All waiting requisitions up to and including this date will be displayed)"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'cboMyReqs
        '
        Me.cboMyReqs.AssociateLabel = Nothing
        Me.cboMyReqs.AssociateLabelAutoSize = False
        Me.cboMyReqs.AssociateLabelHighlightOnFocus = False
        Me.cboMyReqs.AssociateLabelPadding = 0
        Me.cboMyReqs.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboMyReqs.AssociateLabelText = Nothing
        Me.cboMyReqs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboMyReqs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMyReqs.BackColor = System.Drawing.Color.White
        Me.cboMyReqs.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboMyReqs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMyReqs.Editable = True
        Me.cboMyReqs.FormattingEnabled = True
        Me.cboMyReqs.GrowOnGotFocus = False
        Me.cboMyReqs.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboMyReqs.HasAssociateLabel = False
        Me.cboMyReqs.IsMasterFile = False
        Me.cboMyReqs.Location = New System.Drawing.Point(286, 97)
        Me.cboMyReqs.Name = "cboMyReqs"
        Me.cboMyReqs.Size = New System.Drawing.Size(48, 21)
        Me.cboMyReqs.TabIndex = 0
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(172, 100)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(108, 13)
        Me.TeltanorLabel1.TabIndex = 23
        Me.TeltanorLabel1.Text = "My Requisitions Only:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'txtVenNum
        '
        Me.txtVenNum.AllowNegativeNumbers = False
        Me.txtVenNum.AssociateLabel = Nothing
        Me.txtVenNum.AssociateLabelAutoSize = False
        Me.txtVenNum.AssociateLabelHighlightOnFocus = False
        Me.txtVenNum.AssociateLabelPadding = 0
        Me.txtVenNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.txtVenNum.AssociateLabelText = Nothing
        Me.txtVenNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVenNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVenNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVenNum.ChangeBackColorOnFocus = True
        Me.txtVenNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtVenNum.Editable = True
        Me.txtVenNum.EnforceLowerCase = False
        Me.txtVenNum.EnforceNormalCase = False
        Me.txtVenNum.EnforceUpperCase = False
        Me.txtVenNum.HasAssociateLabel = False
        Me.txtVenNum.Location = New System.Drawing.Point(286, 232)
        Me.txtVenNum.MaxLength = 6
        Me.txtVenNum.MoneyPrecision = 0
        Me.txtVenNum.Name = "txtVenNum"
        Me.txtVenNum.Size = New System.Drawing.Size(58, 20)
        Me.txtVenNum.TabIndex = 6
        '
        'cboSite
        '
        Me.cboSite.AssociateLabel = Nothing
        Me.cboSite.AssociateLabelAutoSize = False
        Me.cboSite.AssociateLabelHighlightOnFocus = False
        Me.cboSite.AssociateLabelPadding = 0
        Me.cboSite.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboSite.AssociateLabelText = Nothing
        Me.cboSite.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboSite.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSite.BackColor = System.Drawing.Color.White
        Me.cboSite.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboSite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSite.Editable = True
        Me.cboSite.FormattingEnabled = True
        Me.cboSite.GrowOnGotFocus = False
        Me.cboSite.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboSite.HasAssociateLabel = False
        Me.cboSite.IsMasterFile = False
        Me.cboSite.Location = New System.Drawing.Point(286, 124)
        Me.cboSite.Name = "cboSite"
        Me.cboSite.Size = New System.Drawing.Size(257, 21)
        Me.cboSite.TabIndex = 1
        '
        'cboYear
        '
        Me.cboYear.AssociateLabel = Nothing
        Me.cboYear.AssociateLabelAutoSize = False
        Me.cboYear.AssociateLabelHighlightOnFocus = False
        Me.cboYear.AssociateLabelPadding = 0
        Me.cboYear.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboYear.AssociateLabelText = Nothing
        Me.cboYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboYear.BackColor = System.Drawing.Color.White
        Me.cboYear.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.Editable = True
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.GrowOnGotFocus = False
        Me.cboYear.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboYear.HasAssociateLabel = False
        Me.cboYear.IsMasterFile = False
        Me.cboYear.Location = New System.Drawing.Point(286, 151)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(58, 21)
        Me.cboYear.TabIndex = 2
        '
        'lblFY
        '
        Me.lblFY.AutoSize = True
        Me.lblFY.BorderColor = System.Drawing.Color.Blue
        Me.lblFY.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblFY.BorderWidth = 1.3!
        Me.lblFY.Location = New System.Drawing.Point(248, 154)
        Me.lblFY.Name = "lblFY"
        Me.lblFY.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblFY.Size = New System.Drawing.Size(32, 13)
        Me.lblFY.TabIndex = 64
        Me.lblFY.Text = "Year:"
        Me.lblFY.WillDrawBorder = True
        '
        'TeltanorLabel28
        '
        Me.TeltanorLabel28.AutoSize = True
        Me.TeltanorLabel28.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel28.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel28.BorderWidth = 1.3!
        Me.TeltanorLabel28.Location = New System.Drawing.Point(252, 127)
        Me.TeltanorLabel28.Name = "TeltanorLabel28"
        Me.TeltanorLabel28.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel28.Size = New System.Drawing.Size(28, 13)
        Me.TeltanorLabel28.TabIndex = 35
        Me.TeltanorLabel28.Text = "Site:"
        Me.TeltanorLabel28.WillDrawBorder = True
        '
        'dtpReqTo
        '
        Me.dtpReqTo.AssociateLabel = Nothing
        Me.dtpReqTo.AssociateLabelAutoSize = False
        Me.dtpReqTo.AssociateLabelHighlightOnFocus = False
        Me.dtpReqTo.AssociateLabelPadding = 0
        Me.dtpReqTo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.dtpReqTo.AssociateLabelText = Nothing
        Me.dtpReqTo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpReqTo.ChangeBackColorOnFocus = True
        Me.dtpReqTo.CustomFormat = "MM/dd/yyyy"
        Me.dtpReqTo.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.LeaveAsIs
        Me.dtpReqTo.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.dtfShortDate
        Me.dtpReqTo.Editable = True
        Me.dtpReqTo.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpReqTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpReqTo.HasAssociateLabel = False
        Me.dtpReqTo.Location = New System.Drawing.Point(405, 178)
        Me.dtpReqTo.Name = "dtpReqTo"
        Me.dtpReqTo.Size = New System.Drawing.Size(97, 21)
        Me.dtpReqTo.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Full
        Me.dtpReqTo.TabIndex = 4
        Me.dtpReqTo.TabStop = False
        Me.dtpReqTo.Value = New Date(2007, 4, 6, 0, 0, 0, 0)
        '
        'TeltanorLabel23
        '
        Me.TeltanorLabel23.AutoSize = True
        Me.TeltanorLabel23.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel23.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel23.BorderWidth = 1.3!
        Me.TeltanorLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel23.Location = New System.Drawing.Point(187, 182)
        Me.TeltanorLabel23.Name = "TeltanorLabel23"
        Me.TeltanorLabel23.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel23.Size = New System.Drawing.Size(93, 13)
        Me.TeltanorLabel23.TabIndex = 38
        Me.TeltanorLabel23.Text = "Requisition Dates:"
        Me.TeltanorLabel23.WillDrawBorder = True
        '
        'TeltanorLabel18
        '
        Me.TeltanorLabel18.AutoSize = True
        Me.TeltanorLabel18.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel18.BorderWidth = 1.3!
        Me.TeltanorLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel18.Location = New System.Drawing.Point(177, 209)
        Me.TeltanorLabel18.Name = "TeltanorLabel18"
        Me.TeltanorLabel18.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.Size = New System.Drawing.Size(103, 13)
        Me.TeltanorLabel18.TabIndex = 60
        Me.TeltanorLabel18.Text = "Waiting Cutoff Date:"
        Me.TeltanorLabel18.WillDrawBorder = True
        '
        'cboType
        '
        Me.cboType.AssociateLabel = Nothing
        Me.cboType.AssociateLabelAutoSize = False
        Me.cboType.AssociateLabelHighlightOnFocus = False
        Me.cboType.AssociateLabelPadding = 0
        Me.cboType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.cboType.AssociateLabelText = Nothing
        Me.cboType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboType.BackColor = System.Drawing.Color.White
        Me.cboType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Editable = True
        Me.cboType.FormattingEnabled = True
        Me.cboType.GrowOnGotFocus = False
        Me.cboType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboType.HasAssociateLabel = False
        Me.cboType.IsMasterFile = False
        Me.cboType.Location = New System.Drawing.Point(286, 258)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(257, 21)
        Me.cboType.TabIndex = 8
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.AutoSize = True
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(389, 182)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel13.TabIndex = 53
        Me.TeltanorLabel13.Text = "-"
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'TeltanorLabel20
        '
        Me.TeltanorLabel20.AutoSize = True
        Me.TeltanorLabel20.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel20.BorderWidth = 1.3!
        Me.TeltanorLabel20.Location = New System.Drawing.Point(228, 261)
        Me.TeltanorLabel20.Name = "TeltanorLabel20"
        Me.TeltanorLabel20.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel20.TabIndex = 23
        Me.TeltanorLabel20.Text = "PO Type:"
        Me.TeltanorLabel20.WillDrawBorder = True
        '
        'dtpCutoff
        '
        Me.dtpCutoff.AssociateLabel = Nothing
        Me.dtpCutoff.AssociateLabelAutoSize = False
        Me.dtpCutoff.AssociateLabelHighlightOnFocus = False
        Me.dtpCutoff.AssociateLabelPadding = 0
        Me.dtpCutoff.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.dtpCutoff.AssociateLabelText = Nothing
        Me.dtpCutoff.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpCutoff.ChangeBackColorOnFocus = True
        Me.dtpCutoff.CustomFormat = "MM/dd/yyyy"
        Me.dtpCutoff.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.LeaveAsIs
        Me.dtpCutoff.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.dtfShortDate
        Me.dtpCutoff.Editable = True
        Me.dtpCutoff.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpCutoff.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCutoff.HasAssociateLabel = False
        Me.dtpCutoff.Location = New System.Drawing.Point(286, 205)
        Me.dtpCutoff.Name = "dtpCutoff"
        Me.dtpCutoff.Size = New System.Drawing.Size(97, 21)
        Me.dtpCutoff.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Full
        Me.dtpCutoff.TabIndex = 5
        Me.dtpCutoff.TabStop = False
        Me.dtpCutoff.Value = New Date(2007, 4, 6, 0, 0, 0, 0)
        '
        'TeltanorLabel27
        '
        Me.TeltanorLabel27.AutoSize = True
        Me.TeltanorLabel27.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel27.BorderWidth = 1.3!
        Me.TeltanorLabel27.Location = New System.Drawing.Point(196, 235)
        Me.TeltanorLabel27.Name = "TeltanorLabel27"
        Me.TeltanorLabel27.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.Size = New System.Drawing.Size(84, 13)
        Me.TeltanorLabel27.TabIndex = 29
        Me.TeltanorLabel27.Text = "Vendor Number:"
        Me.TeltanorLabel27.WillDrawBorder = True
        '
        'dtpReqFrom
        '
        Me.dtpReqFrom.AssociateLabel = Nothing
        Me.dtpReqFrom.AssociateLabelAutoSize = False
        Me.dtpReqFrom.AssociateLabelHighlightOnFocus = False
        Me.dtpReqFrom.AssociateLabelPadding = 0
        Me.dtpReqFrom.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Without
        Me.dtpReqFrom.AssociateLabelText = Nothing
        Me.dtpReqFrom.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpReqFrom.ChangeBackColorOnFocus = True
        Me.dtpReqFrom.CustomFormat = "MM/dd/yyyy"
        Me.dtpReqFrom.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.LeaveAsIs
        Me.dtpReqFrom.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.dtfShortDate
        Me.dtpReqFrom.Editable = True
        Me.dtpReqFrom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpReqFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpReqFrom.HasAssociateLabel = False
        Me.dtpReqFrom.Location = New System.Drawing.Point(286, 178)
        Me.dtpReqFrom.Name = "dtpReqFrom"
        Me.dtpReqFrom.Size = New System.Drawing.Size(97, 21)
        Me.dtpReqFrom.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Full
        Me.dtpReqFrom.TabIndex = 3
        Me.dtpReqFrom.TabStop = False
        Me.dtpReqFrom.Value = New Date(2007, 4, 6, 0, 0, 0, 0)
        '
        'frmListWaiting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(869, 602)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.tabSearch)
        Me.Name = "frmListWaiting"
        Me.Text = "frmListWaiting"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.grbAcctSelect.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.grbAddSelect.ResumeLayout(False)
        Me.grbAddSelect.PerformLayout()
        Me.tpAccounts.ResumeLayout(False)
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tabSearch.ResumeLayout(False)
        Me.tab1.ResumeLayout(False)
        Me.tab1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
