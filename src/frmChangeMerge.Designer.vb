<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmChangeMerge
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeMerge))
        Me.mnuProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuInspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOverridePassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboDelete = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbProcess = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.cboFY = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblFY = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtFromPO = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tsGrid = New System.Windows.Forms.ToolStrip()
        Me.tsbSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu1.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuProcess
        '
        Me.mnuProcess.Name = "mnuProcess"
        Me.mnuProcess.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuProcess.Size = New System.Drawing.Size(228, 22)
        Me.mnuProcess.Text = "Process"
        '
        'grdMain
        '
        Me.grdMain.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.grdMain.AllowAddNew = False
        Me.grdMain.AllowUserToAddRows = False
        Me.grdMain.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMain.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdMain.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.TextAndButton
        Me.grdMain.ContextMenuStrip = Me.ContextMenu1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdMain.Editable = False
        Me.grdMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdMain.FileSaveLocation = ""
        Me.grdMain.GlobalGLDSYSDistrict = Nothing
        Me.grdMain.GridBold = False
        Me.grdMain.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.GrowingCombo = False
        Me.grdMain.HeaderBold = False
        Me.grdMain.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.ImportBypassRowsWithDuplicateData = False
        Me.grdMain.ImportColumns = 0
        Me.grdMain.ImportMaximumRows = 10000
        Me.grdMain.InterceptTabs = True
        Me.grdMain.JustCalculateNoOfPages = False
        Me.grdMain.Location = New System.Drawing.Point(6, 41)
        Me.grdMain.MultiSelect = False
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Persistence = False
        Me.grdMain.PresetNewAccountClassColumnWithWildCards = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdMain.RowHeight = 22
        Me.grdMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdMain.Size = New System.Drawing.Size(659, 232)
        Me.grdMain.SmartCombo = False
        Me.grdMain.TabIndex = 3
        Me.grdMain.WordWrap = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuInspect})
        Me.ContextMenu1.Name = "ContextMenuStrip1"
        Me.ContextMenu1.Size = New System.Drawing.Size(140, 26)
        '
        'cmnuInspect
        '
        Me.cmnuInspect.Name = "cmnuInspect"
        Me.cmnuInspect.Size = New System.Drawing.Size(139, 22)
        Me.cmnuInspect.Text = "Inspect Item"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProcess, Me.mnuSave, Me.mnuOverridePassword})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSave.Size = New System.Drawing.Size(228, 22)
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save this Form"
        '
        'mnuOverridePassword
        '
        Me.mnuOverridePassword.Name = "mnuOverridePassword"
        Me.mnuOverridePassword.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuOverridePassword.Size = New System.Drawing.Size(228, 22)
        Me.mnuOverridePassword.Text = "Set Override Password"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(128, 22)
        Me.mnuExit.Text = "Close"
        '
        'ssStatus
        '
        Me.ssStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus})
        Me.ssStatus.Location = New System.Drawing.Point(0, 49)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(686, 22)
        Me.ssStatus.TabIndex = 83
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(671, 17)
        Me.tslStatus.Spring = True
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(233, 204)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(131, 13)
        Me.TeltanorLabel1.TabIndex = 82
        Me.TeltanorLabel1.Text = "Delete source Requisition:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'cboDelete
        '
        Me.cboDelete.AssociateLabel = Nothing
        Me.cboDelete.AssociateLabelAutoSize = False
        Me.cboDelete.AssociateLabelHighlightOnFocus = False
        Me.cboDelete.AssociateLabelPadding = 0
        Me.cboDelete.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboDelete.AssociateLabelText = Nothing
        Me.cboDelete.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboDelete.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDelete.BackColor = System.Drawing.Color.White
        Me.cboDelete.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDelete.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelete.Editable = True
        Me.cboDelete.FormattingEnabled = True
        Me.cboDelete.GrowOnGotFocus = False
        Me.cboDelete.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboDelete.HasAssociateLabel = False
        Me.cboDelete.IsMasterFile = False
        Me.cboDelete.Location = New System.Drawing.Point(370, 201)
        Me.cboDelete.Name = "cboDelete"
        Me.cboDelete.Size = New System.Drawing.Size(49, 21)
        Me.cboDelete.TabIndex = 2
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.OptionsToolStripMenuItem})
        Me.mnuMain.Location = New System.Drawing.Point(0, 25)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(686, 24)
        Me.mnuMain.TabIndex = 80
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbProcess, Me.tsbSave, Me.tsbClose})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(686, 25)
        Me.tsMain.TabIndex = 79
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbProcess
        '
        Me.tsbProcess.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProcess.Name = "tsbProcess"
        Me.tsbProcess.Size = New System.Drawing.Size(51, 22)
        Me.tsbProcess.Text = "Process"
        '
        'tsbSave
        '
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(35, 22)
        Me.tsbSave.Text = "Save"
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 22)
        Me.tsbClose.Text = "Close"
        '
        'cboFY
        '
        Me.cboFY.AssociateLabel = Nothing
        Me.cboFY.AssociateLabelAutoSize = False
        Me.cboFY.AssociateLabelHighlightOnFocus = False
        Me.cboFY.AssociateLabelPadding = 0
        Me.cboFY.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboFY.AssociateLabelText = Nothing
        Me.cboFY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboFY.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFY.BackColor = System.Drawing.Color.White
        Me.cboFY.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFY.Editable = True
        Me.cboFY.FormattingEnabled = True
        Me.cboFY.GrowOnGotFocus = False
        Me.cboFY.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFY.HasAssociateLabel = False
        Me.cboFY.IsMasterFile = False
        Me.cboFY.Location = New System.Drawing.Point(370, 142)
        Me.cboFY.Name = "cboFY"
        Me.cboFY.Size = New System.Drawing.Size(49, 21)
        Me.cboFY.TabIndex = 4
        '
        'lblFY
        '
        Me.lblFY.AutoSize = True
        Me.lblFY.BorderColor = System.Drawing.Color.Blue
        Me.lblFY.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblFY.BorderWidth = 1.3!
        Me.lblFY.Location = New System.Drawing.Point(276, 145)
        Me.lblFY.Name = "lblFY"
        Me.lblFY.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblFY.Size = New System.Drawing.Size(88, 13)
        Me.lblFY.TabIndex = 78
        Me.lblFY.Text = "Merge from Year:"
        Me.lblFY.WillDrawBorder = True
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
        Me.txtReqNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.RawText
        Me.txtReqNum.Editable = True
        Me.txtReqNum.EnforceLowerCase = False
        Me.txtReqNum.EnforceNormalCase = False
        Me.txtReqNum.EnforceUpperCase = False
        Me.txtReqNum.HasAssociateLabel = False
        Me.txtReqNum.Location = New System.Drawing.Point(480, 175)
        Me.txtReqNum.MaxLength = 6
        Me.txtReqNum.MoneyPrecision = 2
        Me.txtReqNum.Name = "txtReqNum"
        Me.txtReqNum.Size = New System.Drawing.Size(48, 20)
        Me.txtReqNum.TabIndex = 1
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(383, 178)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(91, 13)
        Me.TeltanorLabel12.TabIndex = 76
        Me.TeltanorLabel12.Text = "or Requisition No:"
        Me.TeltanorLabel12.WillDrawBorder = True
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
        Me.txtPONumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.RawText
        Me.txtPONumber.Editable = True
        Me.txtPONumber.EnforceLowerCase = False
        Me.txtPONumber.EnforceNormalCase = False
        Me.txtPONumber.EnforceUpperCase = False
        Me.txtPONumber.HasAssociateLabel = False
        Me.txtPONumber.Location = New System.Drawing.Point(329, 175)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.MoneyPrecision = 2
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(48, 20)
        Me.txtPONumber.TabIndex = 0
        '
        'lblPONum
        '
        Me.lblPONum.AutoSize = True
        Me.lblPONum.BorderColor = System.Drawing.Color.Blue
        Me.lblPONum.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPONum.BorderWidth = 1.3!
        Me.lblPONum.Location = New System.Drawing.Point(158, 178)
        Me.lblPONum.Name = "lblPONum"
        Me.lblPONum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPONum.Size = New System.Drawing.Size(165, 13)
        Me.lblPONum.TabIndex = 75
        Me.lblPONum.Text = "Merging from Purchase Order No:"
        Me.lblPONum.WillDrawBorder = True
        '
        'txtFromPO
        '
        Me.txtFromPO.AllowNegativeNumbers = False
        Me.txtFromPO.AssociateLabel = Nothing
        Me.txtFromPO.AssociateLabelAutoSize = False
        Me.txtFromPO.AssociateLabelHighlightOnFocus = False
        Me.txtFromPO.AssociateLabelPadding = 0
        Me.txtFromPO.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFromPO.AssociateLabelText = Nothing
        Me.txtFromPO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFromPO.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFromPO.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFromPO.ChangeBackColorOnFocus = True
        Me.txtFromPO.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.RawText
        Me.txtFromPO.Editable = False
        Me.txtFromPO.EnforceLowerCase = False
        Me.txtFromPO.EnforceNormalCase = False
        Me.txtFromPO.EnforceUpperCase = False
        Me.txtFromPO.HasAssociateLabel = False
        Me.txtFromPO.Location = New System.Drawing.Point(409, 116)
        Me.txtFromPO.MaxLength = 6
        Me.txtFromPO.MoneyPrecision = 2
        Me.txtFromPO.Name = "txtFromPO"
        Me.txtFromPO.ReadOnly = True
        Me.txtFromPO.Size = New System.Drawing.Size(48, 20)
        Me.txtFromPO.TabIndex = 85
        Me.txtFromPO.TabStop = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(229, 119)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(172, 13)
        Me.TeltanorLabel2.TabIndex = 86
        Me.TeltanorLabel2.Text = "Merging items into Purchase Order:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.tsGrid)
        Me.GroupBox1.Controls.Add(Me.grdMain)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 240)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Size = New System.Drawing.Size(668, 276)
        Me.GroupBox1.TabIndex = 87
        Me.GroupBox1.TabStop = False
        '
        'tsGrid
        '
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSelectAll, Me.tsbClearAll, Me.tsbInspect})
        Me.tsGrid.Location = New System.Drawing.Point(0, 13)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(668, 25)
        Me.tsGrid.TabIndex = 64
        Me.tsGrid.Text = "ToolStrip1"
        '
        'tsbSelectAll
        '
        Me.tsbSelectAll.Image = CType(resources.GetObject("tsbSelectAll.Image"), System.Drawing.Image)
        Me.tsbSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelectAll.Name = "tsbSelectAll"
        Me.tsbSelectAll.Size = New System.Drawing.Size(75, 22)
        Me.tsbSelectAll.Text = "Select All"
        '
        'tsbClearAll
        '
        Me.tsbClearAll.Image = CType(resources.GetObject("tsbClearAll.Image"), System.Drawing.Image)
        Me.tsbClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearAll.Name = "tsbClearAll"
        Me.tsbClearAll.Size = New System.Drawing.Size(71, 22)
        Me.tsbClearAll.Text = "Clear All"
        '
        'tsbInspect
        '
        Me.tsbInspect.Image = CType(resources.GetObject("tsbInspect.Image"), System.Drawing.Image)
        Me.tsbInspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInspect.Name = "tsbInspect"
        Me.tsbInspect.Size = New System.Drawing.Size(92, 22)
        Me.tsbInspect.Text = "Inspect Item"
        '
        'frmChangeMerge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 559)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtFromPO)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.cboDelete)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.cboFY)
        Me.Controls.Add(Me.lblFY)
        Me.Controls.Add(Me.txtReqNum)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Controls.Add(Me.txtPONumber)
        Me.Controls.Add(Me.lblPONum)
        Me.Name = "frmChangeMerge"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmChangeMerge"
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu1.ResumeLayout(False)
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuProcess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssStatus As StatusStrip
    Friend WithEvents tslStatus As ToolStripStatusLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboDelete As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbProcess As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents cboFY As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblFY As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtReqNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPONum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtFromPO As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents mnuOverridePassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tsGrid As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClearAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInspect As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuInspect As System.Windows.Forms.ToolStripMenuItem

End Class
