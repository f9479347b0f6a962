Partial Class frmChangeDelete
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnuPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtTotalTax = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.mnuFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.mnuLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtItem = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.mnuDeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDescSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSmall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLarge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.cboPrint = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDesc = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.grpItem = New System.Windows.Forms.GroupBox()
        Me.lblDescription = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblLinesRemaining = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.pnlItems = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.cboSplit = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtQuantity = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtUnit = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel18 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboFA = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtTotalCost = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.txtStockNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboTax = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtUnitCost = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.pnlDiscount = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.lblDiscountAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDiscountAmount = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.cboDiscountFlag = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblPercent = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblDiscountFlag = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblDiscount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDiscountPercent = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.txtSubTotal = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.txtRate = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.txtSubTax = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel22 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearAll = New System.Windows.Forms.ToolStripButton()
        Me.txtGrandTotal = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.grdItems = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.grpItems = New System.Windows.Forms.GroupBox()
        Me.grpGrid = New System.Windows.Forms.GroupBox()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.tsbDatePaid = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbChangeOrder = New System.Windows.Forms.ToolStripSplitButton()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsbPrinted = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbAudit = New System.Windows.Forms.ToolStripSplitButton()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.grpItem.SuspendLayout()
        Me.pnlItems.SuspendLayout()
        Me.pnlDiscount.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        CType(Me.grdItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpItems.SuspendLayout()
        Me.grpGrid.SuspendLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPrevious
        '
        Me.mnuPrevious.AutoToolTip = True
        Me.mnuPrevious.Name = "mnuPrevious"
        Me.mnuPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuPrevious.Size = New System.Drawing.Size(194, 22)
        Me.mnuPrevious.Text = "Previous"
        '
        'txtTotalTax
        '
        Me.txtTotalTax.AllowNegativeNumbers = True
        Me.txtTotalTax.AutoCompleteCustomSource = False
        Me.txtTotalTax.AutoCompleteMode = False
        Me.txtTotalTax.AutoCompleteSource = False
        Me.txtTotalTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalTax.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTotalTax.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalTax.ChangeBackColorOnFocus = True
        Me.txtTotalTax.CharacterCasing = False
        Me.txtTotalTax.DisplayCommas = True
        Me.txtTotalTax.Editable = False
        Me.txtTotalTax.FormattedValue = "0.00"
        Me.txtTotalTax.GridReturnUnformatted = False
        Me.txtTotalTax.HideSelection = False
        Me.txtTotalTax.Lines = False
        Me.txtTotalTax.Location = New System.Drawing.Point(610, 106)
        Me.txtTotalTax.MaxAmount = 999999999.99R
        Me.txtTotalTax.MaxMinErrorChecking = True
        Me.txtTotalTax.MinAmount = 0.0R
        Me.txtTotalTax.Name = "txtTotalTax"
        Me.txtTotalTax.ReadOnly = True
        Me.txtTotalTax.ScrollBars = False
        Me.txtTotalTax.Size = New System.Drawing.Size(91, 20)
        Me.txtTotalTax.TabIndex = 120
        Me.txtTotalTax.TabStop = False
        Me.txtTotalTax.Text = "0.00"
        Me.txtTotalTax.UnformattedLength = 4
        Me.txtTotalTax.UnformattedValue = "0000"
        Me.txtTotalTax.WordWrap = False
        '
        'mnuFirst
        '
        Me.mnuFirst.Name = "mnuFirst"
        Me.mnuFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuFirst.Size = New System.Drawing.Size(194, 22)
        Me.mnuFirst.Text = "First"
        Me.mnuFirst.ToolTipText = "First Employee"
        '
        'mnuNext
        '
        Me.mnuNext.AutoToolTip = True
        Me.mnuNext.Name = "mnuNext"
        Me.mnuNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuNext.Size = New System.Drawing.Size(194, 22)
        Me.mnuNext.Text = "Next"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(191, 6)
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(158, 7)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(27, 13)
        Me.TeltanorLabel1.TabIndex = 35
        Me.TeltanorLabel1.Text = "Split"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'mnuLast
        '
        Me.mnuLast.AutoToolTip = True
        Me.mnuLast.Name = "mnuLast"
        Me.mnuLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuLast.Size = New System.Drawing.Size(194, 22)
        Me.mnuLast.Text = "Last"
        '
        'lblPONum
        '
        Me.lblPONum.AutoSize = True
        Me.lblPONum.BorderColor = System.Drawing.Color.Blue
        Me.lblPONum.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPONum.BorderWidth = 1.3!
        Me.lblPONum.Location = New System.Drawing.Point(13, 7)
        Me.lblPONum.Name = "lblPONum"
        Me.lblPONum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPONum.Size = New System.Drawing.Size(27, 13)
        Me.lblPONum.TabIndex = 2
        Me.lblPONum.Text = "Item"
        Me.lblPONum.WillDrawBorder = True
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(194, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'txtItem
        '
        Me.txtItem.AllowNegativeNumbers = False
        Me.txtItem.AssociateLabel = Nothing
        Me.txtItem.AssociateLabelAutoSize = False
        Me.txtItem.AssociateLabelHighlightOnFocus = False
        Me.txtItem.AssociateLabelPadding = 0
        Me.txtItem.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.txtItem.AssociateLabelText = Nothing
        Me.txtItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtItem.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtItem.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtItem.ChangeBackColorOnFocus = True
        Me.txtItem.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharactersAllowed
        Me.txtItem.Editable = False
        Me.txtItem.EnforceLowerCase = False
        Me.txtItem.EnforceNormalCase = False
        Me.txtItem.EnforceUpperCase = False
        Me.txtItem.HasAssociateLabel = False
        Me.txtItem.Location = New System.Drawing.Point(13, 25)
        Me.txtItem.MaxLength = 6
        Me.txtItem.MoneyPrecision = 2
        Me.txtItem.Name = "txtItem"
        Me.txtItem.ReadOnly = True
        Me.txtItem.Size = New System.Drawing.Size(39, 20)
        Me.txtItem.StripTabsAndNewlinesFromClipboardText = False
        Me.txtItem.StripTabsFromClipboardText = True
        Me.txtItem.TabIndex = 0
        Me.txtItem.TabStop = False
        '
        'mnuDeleteItem
        '
        Me.mnuDeleteItem.Name = "mnuDeleteItem"
        Me.mnuDeleteItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuDeleteItem.Size = New System.Drawing.Size(194, 22)
        Me.mnuDeleteItem.Text = "Delete Item"
        '
        'mnuGridOutput
        '
        Me.mnuGridOutput.Name = "mnuGridOutput"
        Me.mnuGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuGridOutput.Size = New System.Drawing.Size(194, 22)
        Me.mnuGridOutput.Text = "Grid Output"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSave.Size = New System.Drawing.Size(194, 22)
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save this Form"
        '
        'mnuDescSize
        '
        Me.mnuDescSize.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSmall, Me.mnuMedium, Me.mnuLarge})
        Me.mnuDescSize.Name = "mnuDescSize"
        Me.mnuDescSize.Size = New System.Drawing.Size(194, 22)
        Me.mnuDescSize.Text = "Description Size"
        '
        'mnuSmall
        '
        Me.mnuSmall.Name = "mnuSmall"
        Me.mnuSmall.Size = New System.Drawing.Size(119, 22)
        Me.mnuSmall.Text = "Small"
        '
        'mnuMedium
        '
        Me.mnuMedium.Name = "mnuMedium"
        Me.mnuMedium.Size = New System.Drawing.Size(119, 22)
        Me.mnuMedium.Text = "Medium"
        '
        'mnuLarge
        '
        Me.mnuLarge.Name = "mnuLarge"
        Me.mnuLarge.Size = New System.Drawing.Size(119, 22)
        Me.mnuLarge.Text = "Large"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSave, Me.mnuDeleteItem, Me.mnuDeleteAll, Me.mnuClearAll, Me.mnuDescSize, Me.ToolStripSeparator8, Me.mnuGridOutput, Me.mnuPrint, Me.ToolStripSeparator7, Me.mnuFirst, Me.mnuPrevious, Me.mnuNext, Me.mnuLast})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuDeleteAll
        '
        Me.mnuDeleteAll.Name = "mnuDeleteAll"
        Me.mnuDeleteAll.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuDeleteAll.Size = New System.Drawing.Size(194, 22)
        Me.mnuDeleteAll.Text = "Delete All"
        '
        'mnuClearAll
        '
        Me.mnuClearAll.Name = "mnuClearAll"
        Me.mnuClearAll.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuClearAll.Size = New System.Drawing.Size(194, 22)
        Me.mnuClearAll.Text = "Clear All"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(191, 6)
        '
        'cboPrint
        '
        Me.cboPrint.AssociateLabel = Nothing
        Me.cboPrint.AssociateLabelAutoSize = False
        Me.cboPrint.AssociateLabelHighlightOnFocus = False
        Me.cboPrint.AssociateLabelPadding = 0
        Me.cboPrint.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.cboPrint.AssociateLabelText = Nothing
        Me.cboPrint.BackColor = System.Drawing.Color.White
        Me.cboPrint.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPrint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrint.Editable = True
        Me.cboPrint.FormattingEnabled = True
        Me.cboPrint.GrowOnGotFocus = False
        Me.cboPrint.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboPrint.HasAssociateLabel = False
        Me.cboPrint.IsMasterFile = False
        Me.cboPrint.Location = New System.Drawing.Point(63, 25)
        Me.cboPrint.Name = "cboPrint"
        Me.cboPrint.Size = New System.Drawing.Size(87, 21)
        Me.cboPrint.TabIndex = 1
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.AutoSize = True
        Me.TeltanorLabel16.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel16.BorderWidth = 1.3!
        Me.TeltanorLabel16.Location = New System.Drawing.Point(60, 7)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.Size = New System.Drawing.Size(28, 13)
        Me.TeltanorLabel16.TabIndex = 33
        Me.TeltanorLabel16.Text = "Print"
        Me.TeltanorLabel16.WillDrawBorder = True
        '
        'txtDesc
        '
        Me.txtDesc.AllowNegativeNumbers = False
        Me.txtDesc.AssociateLabel = Nothing
        Me.txtDesc.AssociateLabelAutoSize = False
        Me.txtDesc.AssociateLabelHighlightOnFocus = False
        Me.txtDesc.AssociateLabelPadding = 0
        Me.txtDesc.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.txtDesc.AssociateLabelText = Nothing
        Me.txtDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDesc.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDesc.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDesc.ChangeBackColorOnFocus = True
        Me.txtDesc.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.PrintableCharactersOnly
        Me.txtDesc.Editable = True
        Me.txtDesc.EnforceLowerCase = False
        Me.txtDesc.EnforceNormalCase = False
        Me.txtDesc.EnforceUpperCase = False
        Me.txtDesc.Font = New System.Drawing.Font("Courier New", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesc.HasAssociateLabel = False
        Me.txtDesc.Location = New System.Drawing.Point(13, 131)
        Me.txtDesc.MoneyPrecision = 2
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(811, 167)
        Me.txtDesc.StripTabsAndNewlinesFromClipboardText = False
        Me.txtDesc.StripTabsFromClipboardText = True
        Me.txtDesc.TabIndex = 2
        Me.txtDesc.Text = "123456789012345678901234567890123456789012345678901234567890"
        '
        'grpItem
        '
        Me.grpItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpItem.Controls.Add(Me.txtDesc)
        Me.grpItem.Controls.Add(Me.lblDescription)
        Me.grpItem.Controls.Add(Me.lblLinesRemaining)
        Me.grpItem.Controls.Add(Me.pnlItems)
        Me.grpItem.Controls.Add(Me.pnlDiscount)
        Me.grpItem.Location = New System.Drawing.Point(27, 132)
        Me.grpItem.Name = "grpItem"
        Me.grpItem.Size = New System.Drawing.Size(842, 304)
        Me.grpItem.TabIndex = 109
        Me.grpItem.TabStop = False
        Me.grpItem.Text = "Item"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.BorderColor = System.Drawing.Color.Blue
        Me.lblDescription.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDescription.BorderWidth = 1.3!
        Me.lblDescription.Location = New System.Drawing.Point(10, 115)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Size = New System.Drawing.Size(60, 13)
        Me.lblDescription.TabIndex = 61
        Me.lblDescription.Text = "Description"
        Me.lblDescription.WillDrawBorder = True
        '
        'lblLinesRemaining
        '
        Me.lblLinesRemaining.AutoSize = True
        Me.lblLinesRemaining.BorderColor = System.Drawing.Color.Blue
        Me.lblLinesRemaining.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblLinesRemaining.BorderWidth = 1.3!
        Me.lblLinesRemaining.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinesRemaining.Location = New System.Drawing.Point(728, 115)
        Me.lblLinesRemaining.Name = "lblLinesRemaining"
        Me.lblLinesRemaining.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblLinesRemaining.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLinesRemaining.Size = New System.Drawing.Size(96, 13)
        Me.lblLinesRemaining.TabIndex = 59
        Me.lblLinesRemaining.Text = "## lines remaining."
        Me.lblLinesRemaining.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblLinesRemaining.WillDrawBorder = True
        '
        'pnlItems
        '
        Me.pnlItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlItems.BackColor = System.Drawing.Color.Silver
        Me.pnlItems.BorderColor = System.Drawing.Color.Black
        Me.pnlItems.Controls.Add(Me.TeltanorLabel1)
        Me.pnlItems.Controls.Add(Me.lblPONum)
        Me.pnlItems.Controls.Add(Me.txtItem)
        Me.pnlItems.Controls.Add(Me.cboPrint)
        Me.pnlItems.Controls.Add(Me.TeltanorLabel16)
        Me.pnlItems.Controls.Add(Me.cboSplit)
        Me.pnlItems.Controls.Add(Me.TeltanorLabel12)
        Me.pnlItems.Controls.Add(Me.txtQuantity)
        Me.pnlItems.Controls.Add(Me.TeltanorLabel2)
        Me.pnlItems.Controls.Add(Me.txtUnit)
        Me.pnlItems.Controls.Add(Me.TeltanorLabel6)
        Me.pnlItems.Controls.Add(Me.TeltanorLabel18)
        Me.pnlItems.Controls.Add(Me.cboFA)
        Me.pnlItems.Controls.Add(Me.txtTotalCost)
        Me.pnlItems.Controls.Add(Me.txtStockNum)
        Me.pnlItems.Controls.Add(Me.TeltanorLabel3)
        Me.pnlItems.Controls.Add(Me.TeltanorLabel5)
        Me.pnlItems.Controls.Add(Me.cboTax)
        Me.pnlItems.Controls.Add(Me.TeltanorLabel4)
        Me.pnlItems.Controls.Add(Me.txtUnitCost)
        Me.pnlItems.Curvature = 10
        Me.pnlItems.Location = New System.Drawing.Point(6, 12)
        Me.pnlItems.Name = "pnlItems"
        Me.pnlItems.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlItems.Size = New System.Drawing.Size(827, 52)
        Me.pnlItems.TabIndex = 0
        '
        'cboSplit
        '
        Me.cboSplit.AssociateLabel = Nothing
        Me.cboSplit.AssociateLabelAutoSize = False
        Me.cboSplit.AssociateLabelHighlightOnFocus = False
        Me.cboSplit.AssociateLabelPadding = 0
        Me.cboSplit.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.cboSplit.AssociateLabelText = Nothing
        Me.cboSplit.BackColor = System.Drawing.Color.White
        Me.cboSplit.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboSplit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSplit.Editable = True
        Me.cboSplit.FormattingEnabled = True
        Me.cboSplit.GrowOnGotFocus = False
        Me.cboSplit.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboSplit.HasAssociateLabel = False
        Me.cboSplit.IsMasterFile = False
        Me.cboSplit.Location = New System.Drawing.Point(161, 25)
        Me.cboSplit.Name = "cboSplit"
        Me.cboSplit.Size = New System.Drawing.Size(128, 21)
        Me.cboSplit.TabIndex = 2
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(299, 7)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(46, 13)
        Me.TeltanorLabel12.TabIndex = 37
        Me.TeltanorLabel12.Text = "Quantity"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'txtQuantity
        '
        Me.txtQuantity.AllowNegativeNumbers = True
        Me.txtQuantity.AutoCompleteCustomSource = False
        Me.txtQuantity.AutoCompleteMode = False
        Me.txtQuantity.AutoCompleteSource = False
        Me.txtQuantity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtQuantity.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtQuantity.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtQuantity.ChangeBackColorOnFocus = True
        Me.txtQuantity.CharacterCasing = False
        Me.txtQuantity.DisplayCommas = True
        Me.txtQuantity.Editable = True
        Me.txtQuantity.FormattedValue = "0.00"
        Me.txtQuantity.GridReturnUnformatted = False
        Me.txtQuantity.HideSelection = False
        Me.txtQuantity.Lines = False
        Me.txtQuantity.Location = New System.Drawing.Point(300, 25)
        Me.txtQuantity.MaxMinErrorChecking = True
        Me.txtQuantity.MinAmount = 0.0R
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.ScrollBars = False
        Me.txtQuantity.Size = New System.Drawing.Size(48, 20)
        Me.txtQuantity.TabIndex = 3
        Me.txtQuantity.Text = "0.00"
        Me.txtQuantity.UnformattedLength = 8
        Me.txtQuantity.UnformattedValue = "00000000"
        Me.txtQuantity.WordWrap = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(356, 7)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(26, 13)
        Me.TeltanorLabel2.TabIndex = 38
        Me.TeltanorLabel2.Text = "Unit"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'txtUnit
        '
        Me.txtUnit.AllowNegativeNumbers = False
        Me.txtUnit.AssociateLabel = Nothing
        Me.txtUnit.AssociateLabelAutoSize = False
        Me.txtUnit.AssociateLabelHighlightOnFocus = False
        Me.txtUnit.AssociateLabelPadding = 0
        Me.txtUnit.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.txtUnit.AssociateLabelText = Nothing
        Me.txtUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUnit.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUnit.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtUnit.ChangeBackColorOnFocus = True
        Me.txtUnit.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.PrintableCharactersOnly
        Me.txtUnit.Editable = True
        Me.txtUnit.EnforceLowerCase = False
        Me.txtUnit.EnforceNormalCase = False
        Me.txtUnit.EnforceUpperCase = False
        Me.txtUnit.HasAssociateLabel = False
        Me.txtUnit.Location = New System.Drawing.Point(359, 25)
        Me.txtUnit.MaxLength = 4
        Me.txtUnit.MoneyPrecision = 2
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(48, 20)
        Me.txtUnit.StripTabsAndNewlinesFromClipboardText = False
        Me.txtUnit.StripTabsFromClipboardText = True
        Me.txtUnit.TabIndex = 4
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(741, 7)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(61, 13)
        Me.TeltanorLabel6.TabIndex = 58
        Me.TeltanorLabel6.Text = "Fixed Asset"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'TeltanorLabel18
        '
        Me.TeltanorLabel18.AutoSize = True
        Me.TeltanorLabel18.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel18.BorderWidth = 1.3!
        Me.TeltanorLabel18.Location = New System.Drawing.Point(415, 7)
        Me.TeltanorLabel18.Name = "TeltanorLabel18"
        Me.TeltanorLabel18.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.Size = New System.Drawing.Size(50, 13)
        Me.TeltanorLabel18.TabIndex = 50
        Me.TeltanorLabel18.Text = "Unit Cost"
        Me.TeltanorLabel18.WillDrawBorder = True
        '
        'cboFA
        '
        Me.cboFA.AssociateLabel = Nothing
        Me.cboFA.AssociateLabelAutoSize = False
        Me.cboFA.AssociateLabelHighlightOnFocus = False
        Me.cboFA.AssociateLabelPadding = 0
        Me.cboFA.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.cboFA.AssociateLabelText = Nothing
        Me.cboFA.BackColor = System.Drawing.Color.White
        Me.cboFA.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFA.Editable = True
        Me.cboFA.FormattingEnabled = True
        Me.cboFA.GrowOnGotFocus = False
        Me.cboFA.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboFA.HasAssociateLabel = False
        Me.cboFA.IsMasterFile = False
        Me.cboFA.Location = New System.Drawing.Point(744, 24)
        Me.cboFA.Name = "cboFA"
        Me.cboFA.Size = New System.Drawing.Size(56, 21)
        Me.cboFA.TabIndex = 9
        '
        'txtTotalCost
        '
        Me.txtTotalCost.AllowNegativeNumbers = True
        Me.txtTotalCost.AutoCompleteCustomSource = False
        Me.txtTotalCost.AutoCompleteMode = False
        Me.txtTotalCost.AutoCompleteSource = False
        Me.txtTotalCost.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalCost.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTotalCost.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalCost.ChangeBackColorOnFocus = True
        Me.txtTotalCost.CharacterCasing = False
        Me.txtTotalCost.DisplayCommas = True
        Me.txtTotalCost.Editable = False
        Me.txtTotalCost.FormattedValue = "0.00"
        Me.txtTotalCost.GridReturnUnformatted = False
        Me.txtTotalCost.HideSelection = False
        Me.txtTotalCost.Lines = False
        Me.txtTotalCost.Location = New System.Drawing.Point(520, 25)
        Me.txtTotalCost.MaxAmount = 9999999999999.99R
        Me.txtTotalCost.MaxMinErrorChecking = True
        Me.txtTotalCost.MinAmount = 0.0R
        Me.txtTotalCost.Name = "txtTotalCost"
        Me.txtTotalCost.ReadOnly = True
        Me.txtTotalCost.ScrollBars = False
        Me.txtTotalCost.Size = New System.Drawing.Size(87, 20)
        Me.txtTotalCost.TabIndex = 6
        Me.txtTotalCost.TabStop = False
        Me.txtTotalCost.Text = "0.00"
        Me.txtTotalCost.UnformattedLength = 4
        Me.txtTotalCost.UnformattedValue = "0000"
        Me.txtTotalCost.WordWrap = False
        '
        'txtStockNum
        '
        Me.txtStockNum.AllowNegativeNumbers = False
        Me.txtStockNum.AssociateLabel = Nothing
        Me.txtStockNum.AssociateLabelAutoSize = False
        Me.txtStockNum.AssociateLabelHighlightOnFocus = False
        Me.txtStockNum.AssociateLabelPadding = 0
        Me.txtStockNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.txtStockNum.AssociateLabelText = Nothing
        Me.txtStockNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtStockNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtStockNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtStockNum.ChangeBackColorOnFocus = True
        Me.txtStockNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharactersAllowed
        Me.txtStockNum.Editable = True
        Me.txtStockNum.EnforceLowerCase = False
        Me.txtStockNum.EnforceNormalCase = False
        Me.txtStockNum.EnforceUpperCase = False
        Me.txtStockNum.HasAssociateLabel = False
        Me.txtStockNum.Location = New System.Drawing.Point(685, 26)
        Me.txtStockNum.MaxLength = 6
        Me.txtStockNum.MoneyPrecision = 2
        Me.txtStockNum.Name = "txtStockNum"
        Me.txtStockNum.Size = New System.Drawing.Size(48, 20)
        Me.txtStockNum.StripTabsAndNewlinesFromClipboardText = False
        Me.txtStockNum.StripTabsFromClipboardText = True
        Me.txtStockNum.TabIndex = 8
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(517, 7)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(55, 13)
        Me.TeltanorLabel3.TabIndex = 52
        Me.TeltanorLabel3.Text = "Total Cost"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(682, 7)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(45, 13)
        Me.TeltanorLabel5.TabIndex = 56
        Me.TeltanorLabel5.Text = "Stock #"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'cboTax
        '
        Me.cboTax.AssociateLabel = Nothing
        Me.cboTax.AssociateLabelAutoSize = False
        Me.cboTax.AssociateLabelHighlightOnFocus = False
        Me.cboTax.AssociateLabelPadding = 0
        Me.cboTax.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.cboTax.AssociateLabelText = Nothing
        Me.cboTax.BackColor = System.Drawing.Color.White
        Me.cboTax.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboTax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTax.Editable = True
        Me.cboTax.FormattingEnabled = True
        Me.cboTax.GrowOnGotFocus = False
        Me.cboTax.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboTax.HasAssociateLabel = False
        Me.cboTax.IsMasterFile = False
        Me.cboTax.Location = New System.Drawing.Point(618, 25)
        Me.cboTax.Name = "cboTax"
        Me.cboTax.Size = New System.Drawing.Size(56, 21)
        Me.cboTax.TabIndex = 7
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(615, 7)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(25, 13)
        Me.TeltanorLabel4.TabIndex = 54
        Me.TeltanorLabel4.Text = "Tax"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'txtUnitCost
        '
        Me.txtUnitCost.AllowNegativeNumbers = True
        Me.txtUnitCost.AutoCompleteCustomSource = False
        Me.txtUnitCost.AutoCompleteMode = False
        Me.txtUnitCost.AutoCompleteSource = False
        Me.txtUnitCost.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUnitCost.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUnitCost.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtUnitCost.ChangeBackColorOnFocus = True
        Me.txtUnitCost.CharacterCasing = False
        Me.txtUnitCost.DisplayCommas = True
        Me.txtUnitCost.Editable = True
        Me.txtUnitCost.FormattedValue = "0.0000"
        Me.txtUnitCost.GridReturnUnformatted = False
        Me.txtUnitCost.HideSelection = False
        Me.txtUnitCost.Lines = False
        Me.txtUnitCost.Location = New System.Drawing.Point(418, 25)
        Me.txtUnitCost.MaxAmount = 999999999.9999R
        Me.txtUnitCost.MaxMinErrorChecking = True
        Me.txtUnitCost.MinAmount = 0.0R
        Me.txtUnitCost.MoneyPrecision = 4
        Me.txtUnitCost.Name = "txtUnitCost"
        Me.txtUnitCost.ScrollBars = False
        Me.txtUnitCost.Size = New System.Drawing.Size(91, 20)
        Me.txtUnitCost.TabIndex = 5
        Me.txtUnitCost.Text = "0.0000"
        Me.txtUnitCost.UnformattedLength = 4
        Me.txtUnitCost.UnformattedValue = "00000"
        Me.txtUnitCost.WordWrap = False
        '
        'pnlDiscount
        '
        Me.pnlDiscount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDiscount.BackColor = System.Drawing.Color.Silver
        Me.pnlDiscount.BorderColor = System.Drawing.Color.Black
        Me.pnlDiscount.Controls.Add(Me.lblDiscountAmount)
        Me.pnlDiscount.Controls.Add(Me.txtDiscountAmount)
        Me.pnlDiscount.Controls.Add(Me.cboDiscountFlag)
        Me.pnlDiscount.Controls.Add(Me.lblPercent)
        Me.pnlDiscount.Controls.Add(Me.lblDiscountFlag)
        Me.pnlDiscount.Controls.Add(Me.lblDiscount)
        Me.pnlDiscount.Controls.Add(Me.txtDiscountPercent)
        Me.pnlDiscount.Curvature = 10
        Me.pnlDiscount.Location = New System.Drawing.Point(167, 64)
        Me.pnlDiscount.Name = "pnlDiscount"
        Me.pnlDiscount.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlDiscount.Size = New System.Drawing.Size(509, 52)
        Me.pnlDiscount.TabIndex = 1
        '
        'lblDiscountAmount
        '
        Me.lblDiscountAmount.AutoSize = True
        Me.lblDiscountAmount.BorderColor = System.Drawing.Color.Blue
        Me.lblDiscountAmount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDiscountAmount.BorderWidth = 1.3!
        Me.lblDiscountAmount.Location = New System.Drawing.Point(371, 7)
        Me.lblDiscountAmount.Name = "lblDiscountAmount"
        Me.lblDiscountAmount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDiscountAmount.Size = New System.Drawing.Size(88, 13)
        Me.lblDiscountAmount.TabIndex = 79
        Me.lblDiscountAmount.Text = "Discount Amount"
        Me.lblDiscountAmount.WillDrawBorder = True
        '
        'txtDiscountAmount
        '
        Me.txtDiscountAmount.AllowNegativeNumbers = True
        Me.txtDiscountAmount.AutoCompleteCustomSource = False
        Me.txtDiscountAmount.AutoCompleteMode = False
        Me.txtDiscountAmount.AutoCompleteSource = False
        Me.txtDiscountAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDiscountAmount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDiscountAmount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDiscountAmount.ChangeBackColorOnFocus = True
        Me.txtDiscountAmount.CharacterCasing = False
        Me.txtDiscountAmount.DisplayCommas = True
        Me.txtDiscountAmount.Editable = True
        Me.txtDiscountAmount.FormattedValue = "0.00"
        Me.txtDiscountAmount.GridReturnUnformatted = False
        Me.txtDiscountAmount.HideSelection = False
        Me.txtDiscountAmount.Lines = False
        Me.txtDiscountAmount.Location = New System.Drawing.Point(374, 26)
        Me.txtDiscountAmount.MaxAmount = 9999999999999.99R
        Me.txtDiscountAmount.MaxMinErrorChecking = True
        Me.txtDiscountAmount.MinAmount = 0.0R
        Me.txtDiscountAmount.Name = "txtDiscountAmount"
        Me.txtDiscountAmount.ScrollBars = False
        Me.txtDiscountAmount.Size = New System.Drawing.Size(91, 20)
        Me.txtDiscountAmount.TabIndex = 12
        Me.txtDiscountAmount.Text = "0.00"
        Me.txtDiscountAmount.UnformattedLength = 15
        Me.txtDiscountAmount.UnformattedValue = "000000000000000"
        Me.txtDiscountAmount.WordWrap = False
        '
        'cboDiscountFlag
        '
        Me.cboDiscountFlag.AssociateLabel = Nothing
        Me.cboDiscountFlag.AssociateLabelAutoSize = False
        Me.cboDiscountFlag.AssociateLabelHighlightOnFocus = False
        Me.cboDiscountFlag.AssociateLabelPadding = 0
        Me.cboDiscountFlag.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.AboveOutside
        Me.cboDiscountFlag.AssociateLabelText = Nothing
        Me.cboDiscountFlag.BackColor = System.Drawing.Color.White
        Me.cboDiscountFlag.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDiscountFlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDiscountFlag.Editable = True
        Me.cboDiscountFlag.FormattingEnabled = True
        Me.cboDiscountFlag.GrowOnGotFocus = False
        Me.cboDiscountFlag.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboDiscountFlag.HasAssociateLabel = False
        Me.cboDiscountFlag.IsMasterFile = False
        Me.cboDiscountFlag.Location = New System.Drawing.Point(33, 25)
        Me.cboDiscountFlag.Name = "cboDiscountFlag"
        Me.cboDiscountFlag.Size = New System.Drawing.Size(128, 21)
        Me.cboDiscountFlag.TabIndex = 10
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.BorderColor = System.Drawing.Color.Blue
        Me.lblPercent.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPercent.BorderWidth = 1.3!
        Me.lblPercent.Location = New System.Drawing.Point(277, 29)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPercent.Size = New System.Drawing.Size(15, 13)
        Me.lblPercent.TabIndex = 77
        Me.lblPercent.Text = "%"
        Me.lblPercent.WillDrawBorder = True
        '
        'lblDiscountFlag
        '
        Me.lblDiscountFlag.AutoSize = True
        Me.lblDiscountFlag.BorderColor = System.Drawing.Color.Blue
        Me.lblDiscountFlag.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDiscountFlag.BorderWidth = 1.3!
        Me.lblDiscountFlag.Location = New System.Drawing.Point(30, 7)
        Me.lblDiscountFlag.Name = "lblDiscountFlag"
        Me.lblDiscountFlag.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDiscountFlag.Size = New System.Drawing.Size(72, 13)
        Me.lblDiscountFlag.TabIndex = 63
        Me.lblDiscountFlag.Text = "Discount Flag"
        Me.lblDiscountFlag.WillDrawBorder = True
        '
        'lblDiscount
        '
        Me.lblDiscount.AutoSize = True
        Me.lblDiscount.BorderColor = System.Drawing.Color.Blue
        Me.lblDiscount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDiscount.BorderWidth = 1.3!
        Me.lblDiscount.Location = New System.Drawing.Point(220, 7)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDiscount.Size = New System.Drawing.Size(107, 13)
        Me.lblDiscount.TabIndex = 76
        Me.lblDiscount.Text = "Discount Percentage"
        Me.lblDiscount.WillDrawBorder = True
        '
        'txtDiscountPercent
        '
        Me.txtDiscountPercent.AcceptsReturn = True
        Me.txtDiscountPercent.AutoCompleteCustomSource = False
        Me.txtDiscountPercent.AutoCompleteMode = False
        Me.txtDiscountPercent.AutoCompleteSource = False
        Me.txtDiscountPercent.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDiscountPercent.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDiscountPercent.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDiscountPercent.ChangeBackColorOnFocus = True
        Me.txtDiscountPercent.CharacterCasing = False
        Me.txtDiscountPercent.Editable = True
        Me.txtDiscountPercent.FormattedValue = ".0000"
        Me.txtDiscountPercent.GridReturnUnformatted = False
        Me.txtDiscountPercent.HideSelection = False
        Me.txtDiscountPercent.Lines = False
        Me.txtDiscountPercent.Location = New System.Drawing.Point(223, 26)
        Me.txtDiscountPercent.MaxAmount = 100.0R
        Me.txtDiscountPercent.MaxMinErrorChecking = True
        Me.txtDiscountPercent.MinAmount = 0.0R
        Me.txtDiscountPercent.MoneyPrecision = 4
        Me.txtDiscountPercent.Name = "txtDiscountPercent"
        Me.txtDiscountPercent.ScrollBars = False
        Me.txtDiscountPercent.Size = New System.Drawing.Size(48, 20)
        Me.txtDiscountPercent.TabIndex = 11
        Me.txtDiscountPercent.Text = ".0000"
        Me.txtDiscountPercent.UnformattedLength = 7
        Me.txtDiscountPercent.UnformattedValue = "0000000"
        Me.txtDiscountPercent.WordWrap = False
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(897, 24)
        Me.mnuMain.TabIndex = 117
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
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(23, 22)
        Me.tsbNext.Text = "ToolStripButton3"
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AllowNegativeNumbers = True
        Me.txtSubTotal.AutoCompleteCustomSource = False
        Me.txtSubTotal.AutoCompleteMode = False
        Me.txtSubTotal.AutoCompleteSource = False
        Me.txtSubTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSubTotal.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSubTotal.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSubTotal.ChangeBackColorOnFocus = True
        Me.txtSubTotal.CharacterCasing = False
        Me.txtSubTotal.DisplayCommas = True
        Me.txtSubTotal.Editable = False
        Me.txtSubTotal.FormattedValue = "0.00"
        Me.txtSubTotal.GridReturnUnformatted = False
        Me.txtSubTotal.HideSelection = False
        Me.txtSubTotal.Lines = False
        Me.txtSubTotal.Location = New System.Drawing.Point(438, 106)
        Me.txtSubTotal.MaxAmount = 999999999.99R
        Me.txtSubTotal.MaxMinErrorChecking = True
        Me.txtSubTotal.MinAmount = 0.0R
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.ScrollBars = False
        Me.txtSubTotal.Size = New System.Drawing.Size(91, 20)
        Me.txtSubTotal.TabIndex = 116
        Me.txtSubTotal.TabStop = False
        Me.txtSubTotal.Text = "0.00"
        Me.txtSubTotal.UnformattedLength = 4
        Me.txtSubTotal.UnformattedValue = "0000"
        Me.txtSubTotal.WordWrap = False
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(23, 22)
        Me.tsbFirst.ToolTipText = "First Record"
        '
        'txtRate
        '
        Me.txtRate.AutoCompleteCustomSource = False
        Me.txtRate.AutoCompleteMode = False
        Me.txtRate.AutoCompleteSource = False
        Me.txtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRate.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRate.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRate.ChangeBackColorOnFocus = True
        Me.txtRate.CharacterCasing = False
        Me.txtRate.Editable = False
        Me.txtRate.FormattedValue = ".000"
        Me.txtRate.GridReturnUnformatted = False
        Me.txtRate.HideSelection = False
        Me.txtRate.Lines = False
        Me.txtRate.Location = New System.Drawing.Point(287, 106)
        Me.txtRate.MaxAmount = 9.999R
        Me.txtRate.MaxMinErrorChecking = True
        Me.txtRate.MinAmount = 0.0R
        Me.txtRate.MoneyPrecision = 3
        Me.txtRate.Name = "txtRate"
        Me.txtRate.ReadOnly = True
        Me.txtRate.ScrollBars = False
        Me.txtRate.Size = New System.Drawing.Size(48, 20)
        Me.txtRate.TabIndex = 112
        Me.txtRate.TabStop = False
        Me.txtRate.Text = ".000"
        Me.txtRate.UnformattedLength = 4
        Me.txtRate.UnformattedValue = "0000"
        Me.txtRate.WordWrap = False
        '
        'txtSubTax
        '
        Me.txtSubTax.AllowNegativeNumbers = True
        Me.txtSubTax.AutoCompleteCustomSource = False
        Me.txtSubTax.AutoCompleteMode = False
        Me.txtSubTax.AutoCompleteSource = False
        Me.txtSubTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSubTax.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSubTax.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSubTax.ChangeBackColorOnFocus = True
        Me.txtSubTax.CharacterCasing = False
        Me.txtSubTax.DisplayCommas = True
        Me.txtSubTax.Editable = False
        Me.txtSubTax.FormattedValue = "0.00"
        Me.txtSubTax.GridReturnUnformatted = False
        Me.txtSubTax.HideSelection = False
        Me.txtSubTax.Lines = False
        Me.txtSubTax.Location = New System.Drawing.Point(130, 106)
        Me.txtSubTax.MaxAmount = 999999999.99R
        Me.txtSubTax.MaxMinErrorChecking = True
        Me.txtSubTax.MinAmount = 0.0R
        Me.txtSubTax.Name = "txtSubTax"
        Me.txtSubTax.ReadOnly = True
        Me.txtSubTax.ScrollBars = False
        Me.txtSubTax.Size = New System.Drawing.Size(91, 20)
        Me.txtSubTax.TabIndex = 110
        Me.txtSubTax.TabStop = False
        Me.txtSubTax.Text = "0.00"
        Me.txtSubTax.UnformattedLength = 4
        Me.txtSubTax.UnformattedValue = "0000"
        Me.txtSubTax.WordWrap = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(721, 109)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(34, 13)
        Me.TeltanorLabel11.TabIndex = 125
        Me.TeltanorLabel11.Text = "Total:"
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(549, 109)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(55, 13)
        Me.TeltanorLabel10.TabIndex = 122
        Me.TeltanorLabel10.Text = "Total Tax:"
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(23, 22)
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(376, 109)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(56, 13)
        Me.TeltanorLabel9.TabIndex = 119
        Me.TeltanorLabel9.Text = "Sub Total:"
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(49, 109)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(75, 13)
        Me.TeltanorLabel7.TabIndex = 111
        Me.TeltanorLabel7.Text = "Subject to tax:"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'TeltanorLabel22
        '
        Me.TeltanorLabel22.AutoSize = True
        Me.TeltanorLabel22.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel22.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel22.BorderWidth = 1.3!
        Me.TeltanorLabel22.Location = New System.Drawing.Point(341, 109)
        Me.TeltanorLabel22.Name = "TeltanorLabel22"
        Me.TeltanorLabel22.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel22.Size = New System.Drawing.Size(15, 13)
        Me.TeltanorLabel22.TabIndex = 115
        Me.TeltanorLabel22.Text = "%"
        Me.TeltanorLabel22.WillDrawBorder = True
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(23, 22)
        Me.tsbGridOutput.ToolTipText = "Print Screen [F11]"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(23, 22)
        Me.tsbLast.Text = "ToolStripButton4"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbExit, Me.tsbDeleteItem, Me.tsbDeleteAll, Me.tsbClearAll, Me.ToolStripSeparator4, Me.tsbGridOutput, Me.tsbPrintScreen, Me.ToolStripSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(897, 25)
        Me.tsMain.TabIndex = 118
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbSave
        '
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(35, 22)
        Me.tsbSave.Text = "Save"
        '
        'tsbExit
        '
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(40, 22)
        Me.tsbExit.Text = "Close"
        '
        'tsbDeleteItem
        '
        Me.tsbDeleteItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteItem.Name = "tsbDeleteItem"
        Me.tsbDeleteItem.Size = New System.Drawing.Size(71, 22)
        Me.tsbDeleteItem.Text = "Delete Item"
        '
        'tsbDeleteAll
        '
        Me.tsbDeleteAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteAll.Name = "tsbDeleteAll"
        Me.tsbDeleteAll.Size = New System.Drawing.Size(61, 22)
        Me.tsbDeleteAll.Text = "Delete All"
        '
        'tsbClearAll
        '
        Me.tsbClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearAll.Name = "tsbClearAll"
        Me.tsbClearAll.Size = New System.Drawing.Size(55, 22)
        Me.tsbClearAll.Text = "Clear All"
        '
        'txtGrandTotal
        '
        Me.txtGrandTotal.AllowNegativeNumbers = True
        Me.txtGrandTotal.AutoCompleteCustomSource = False
        Me.txtGrandTotal.AutoCompleteMode = False
        Me.txtGrandTotal.AutoCompleteSource = False
        Me.txtGrandTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtGrandTotal.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGrandTotal.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtGrandTotal.ChangeBackColorOnFocus = True
        Me.txtGrandTotal.CharacterCasing = False
        Me.txtGrandTotal.DisplayCommas = True
        Me.txtGrandTotal.Editable = False
        Me.txtGrandTotal.FormattedValue = "0.00"
        Me.txtGrandTotal.GridReturnUnformatted = False
        Me.txtGrandTotal.HideSelection = False
        Me.txtGrandTotal.Lines = False
        Me.txtGrandTotal.Location = New System.Drawing.Point(761, 106)
        Me.txtGrandTotal.MaxAmount = 999999999.99R
        Me.txtGrandTotal.MaxMinErrorChecking = True
        Me.txtGrandTotal.MinAmount = 0.0R
        Me.txtGrandTotal.Name = "txtGrandTotal"
        Me.txtGrandTotal.ReadOnly = True
        Me.txtGrandTotal.ScrollBars = False
        Me.txtGrandTotal.Size = New System.Drawing.Size(87, 20)
        Me.txtGrandTotal.TabIndex = 123
        Me.txtGrandTotal.TabStop = False
        Me.txtGrandTotal.Text = "0.00"
        Me.txtGrandTotal.UnformattedLength = 4
        Me.txtGrandTotal.UnformattedValue = "0000"
        Me.txtGrandTotal.WordWrap = False
        '
        'grdItems
        '
        Me.grdItems.AllowAddNew = False
        Me.grdItems.AllowUserToAddRows = False
        DataGridViewCellStyle46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdItems.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle46
        Me.grdItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdItems.AutoTabInReadOnlyCell = False
        Me.grdItems.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdItems.ChangeCellOnRightClick = False
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle47.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle47.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItems.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle47
        Me.grdItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItems.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Standard
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle48.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle48.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle48.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItems.DefaultCellStyle = DataGridViewCellStyle48
        Me.grdItems.Editable = False
        Me.grdItems.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdItems.FileSaveLocation = ""
        Me.grdItems.GlobalGLDSYSDistrict = Nothing
        Me.grdItems.GridBold = False
        Me.grdItems.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdItems.GrowingCombo = False
        Me.grdItems.HeaderBold = False
        Me.grdItems.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdItems.ImportAllowFixedLengthFile = False
        Me.grdItems.ImportAppendData = True
        Me.grdItems.ImportBypassRowsWithDuplicateData = False
        Me.grdItems.ImportColumns = 0
        Me.grdItems.ImportFileLocation = Nothing
        Me.grdItems.ImportFixedLengthFileFilter = ""
        Me.grdItems.ImportFixedLengthFileFilterCol = -1
        Me.grdItems.ImportMaximumRows = 10000
        Me.grdItems.ImportProcessEveryAcctLine = False
        Me.grdItems.ImportRemoveHeader = True
        Me.grdItems.ImportReturnFixedLengthFileRow = False
        Me.grdItems.InterceptTabs = True
        Me.grdItems.JustCalculateNoOfPages = False
        Me.grdItems.Location = New System.Drawing.Point(10, 16)
        Me.grdItems.MultiSelect = False
        Me.grdItems.Name = "grdItems"
        Me.grdItems.Persistence = False
        Me.grdItems.PresetNewAccountClassColumnWithWildCards = False
        Me.grdItems.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle49.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle49.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle49.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle49.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle49.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItems.RowHeadersDefaultCellStyle = DataGridViewCellStyle49
        Me.grdItems.RowHeight = 22
        Me.grdItems.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdItems.Size = New System.Drawing.Size(823, 133)
        Me.grdItems.SmartCombo = False
        Me.grdItems.TabIndex = 0
        Me.grdItems.WordWrap = True
        '
        'grpItems
        '
        Me.grpItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpItems.Controls.Add(Me.grdItems)
        Me.grpItems.Location = New System.Drawing.Point(27, 564)
        Me.grpItems.Margin = New System.Windows.Forms.Padding(0)
        Me.grpItems.Name = "grpItems"
        Me.grpItems.Padding = New System.Windows.Forms.Padding(0)
        Me.grpItems.Size = New System.Drawing.Size(843, 152)
        Me.grpItems.TabIndex = 124
        Me.grpItems.TabStop = False
        Me.grpItems.Text = "Items"
        '
        'grpGrid
        '
        Me.grpGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGrid.Controls.Add(Me.grdMain)
        Me.grpGrid.Location = New System.Drawing.Point(27, 434)
        Me.grpGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.grpGrid.Name = "grpGrid"
        Me.grpGrid.Padding = New System.Windows.Forms.Padding(0)
        Me.grpGrid.Size = New System.Drawing.Size(843, 133)
        Me.grpGrid.TabIndex = 114
        Me.grpGrid.TabStop = False
        Me.grpGrid.Text = "Accounts"
        '
        'grdMain
        '
        Me.grdMain.AllowAddNew = False
        Me.grdMain.AllowUserToAddRows = False
        DataGridViewCellStyle50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle50
        Me.grdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMain.AutoTabInReadOnlyCell = False
        Me.grdMain.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdMain.ChangeCellOnRightClick = False
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle51.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle51.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle51.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle51.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle51.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle51
        Me.grdMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Standard
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.DefaultCellStyle = DataGridViewCellStyle11
        Me.grdMain.Editable = False
        Me.grdMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdMain.FileSaveLocation = ""
        Me.grdMain.GlobalGLDSYSDistrict = Nothing
        Me.grdMain.GridBold = False
        Me.grdMain.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.GrowingCombo = False
        Me.grdMain.HeaderBold = False
        Me.grdMain.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.ImportAllowFixedLengthFile = False
        Me.grdMain.ImportAppendData = True
        Me.grdMain.ImportBypassRowsWithDuplicateData = False
        Me.grdMain.ImportColumns = 0
        Me.grdMain.ImportFileLocation = Nothing
        Me.grdMain.ImportFixedLengthFileFilter = ""
        Me.grdMain.ImportFixedLengthFileFilterCol = -1
        Me.grdMain.ImportMaximumRows = 10000
        Me.grdMain.ImportProcessEveryAcctLine = False
        Me.grdMain.ImportRemoveHeader = True
        Me.grdMain.ImportReturnFixedLengthFileRow = False
        Me.grdMain.InterceptTabs = True
        Me.grdMain.JustCalculateNoOfPages = False
        Me.grdMain.Location = New System.Drawing.Point(10, 16)
        Me.grdMain.MultiSelect = False
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Persistence = False
        Me.grdMain.PresetNewAccountClassColumnWithWildCards = False
        Me.grdMain.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle52.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle52.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle52.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle52.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle52.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle52
        Me.grdMain.RowHeight = 22
        Me.grdMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdMain.Size = New System.Drawing.Size(823, 114)
        Me.grdMain.SmartCombo = False
        Me.grdMain.TabIndex = 0
        Me.grdMain.WordWrap = True
        '
        'tsbDatePaid
        '
        Me.tsbDatePaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsbDatePaid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbDatePaid.ForeColor = System.Drawing.Color.Blue
        Me.tsbDatePaid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDatePaid.Name = "tsbDatePaid"
        Me.tsbDatePaid.Size = New System.Drawing.Size(80, 20)
        Me.tsbDatePaid.Text = "Date Paid:"
        '
        'tsbChangeOrder
        '
        Me.tsbChangeOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsbChangeOrder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbChangeOrder.ForeColor = System.Drawing.Color.Blue
        Me.tsbChangeOrder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChangeOrder.Name = "tsbChangeOrder"
        Me.tsbChangeOrder.Size = New System.Drawing.Size(103, 20)
        Me.tsbChangeOrder.Text = "Change Order:"
        '
        'ssStatus
        '
        Me.ssStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus, Me.tsbChangeOrder, Me.tsbDatePaid, Me.tsbPrinted, Me.tsbAudit})
        Me.ssStatus.Location = New System.Drawing.Point(0, 49)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(897, 22)
        Me.ssStatus.TabIndex = 121
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(523, 17)
        Me.tslStatus.Spring = True
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsbPrinted
        '
        Me.tsbPrinted.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsbPrinted.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbPrinted.ForeColor = System.Drawing.Color.Blue
        Me.tsbPrinted.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrinted.Name = "tsbPrinted"
        Me.tsbPrinted.Size = New System.Drawing.Size(97, 20)
        Me.tsbPrinted.Text = "Date Printed:"
        '
        'tsbAudit
        '
        Me.tsbAudit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsbAudit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbAudit.ForeColor = System.Drawing.Color.Blue
        Me.tsbAudit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAudit.Name = "tsbAudit"
        Me.tsbAudit.Size = New System.Drawing.Size(79, 20)
        Me.tsbAudit.Text = "Audit Info"
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(248, 109)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(33, 13)
        Me.TeltanorLabel8.TabIndex = 113
        Me.TeltanorLabel8.Text = "Rate:"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'frmChangeDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(897, 742)
        Me.Controls.Add(Me.txtTotalTax)
        Me.Controls.Add(Me.grpItem)
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.txtRate)
        Me.Controls.Add(Me.txtSubTax)
        Me.Controls.Add(Me.TeltanorLabel11)
        Me.Controls.Add(Me.TeltanorLabel10)
        Me.Controls.Add(Me.TeltanorLabel9)
        Me.Controls.Add(Me.TeltanorLabel7)
        Me.Controls.Add(Me.TeltanorLabel22)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.txtGrandTotal)
        Me.Controls.Add(Me.grpItems)
        Me.Controls.Add(Me.grpGrid)
        Me.Controls.Add(Me.TeltanorLabel8)
        Me.KeyPreview = True
        Me.Name = "frmChangeDelete"
        Me.Text = "frmChangeDelete"
        Me.grpItem.ResumeLayout(False)
        Me.grpItem.PerformLayout()
        Me.pnlItems.ResumeLayout(False)
        Me.pnlItems.PerformLayout()
        Me.pnlDiscount.ResumeLayout(False)
        Me.pnlDiscount.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        CType(Me.grdItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpItems.ResumeLayout(False)
        Me.grpGrid.ResumeLayout(False)
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
