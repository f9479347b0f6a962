Partial Class frmRQInspect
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveDraft = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOverridePassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItems = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReqOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssignPOToReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBoardActionUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBudgetAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCancelReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReturnToOrigin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHoldReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHoldUnapprove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInspectBBP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetPrintDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSignOffToPurch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTransferBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLinkStores = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReturnAddr = New System.Windows.Forms.ToolStripMenuItem()
        Me.TaxableDefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMixedTax = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAllTax = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAllNonTax = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmPDFMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOQuickView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOQuickViewSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearPOQuickViewSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTELTANORManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbAssignPOToReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbBoardActionUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbBudgetAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbCancelReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbDeleteReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbReturnToOrigin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbHoldReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbHoldUnapprove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbInspectBBP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbOptionsSep = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbResetPrintDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbSignOffToPurch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbTransferBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbLinkStores = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPONote = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRQNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPMNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveAndReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveDraft = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.tsbItems = New System.Windows.Forms.ToolStripButton()
        Me.tsbOptions = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbPOQuickView = New System.Windows.Forms.ToolStripButton()
        Me.tsbPDFMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNotes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslCancelled = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslPrinted = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslDatePaid = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslChangeOrder = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslAudit = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.chkPOOverride = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lnkAttachments = New System.Windows.Forms.LinkLabel()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtControl = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.btnVendorLookup = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.txtVendor = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboAddressNum = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblInactiveVendor = New System.Windows.Forms.Label()
        Me.lblconflict = New System.Windows.Forms.Label()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtSubmittedBy = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpRemoteDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel24 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOType = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboPOType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel18 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtShipping = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboShipLoc = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel19 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtSite = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboSite = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtWarehouse = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboWarehouse = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtStores = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel17 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtBuyer = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboBuyer = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboConfirm = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblReleased = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboReleased = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpDelDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.lblMiscDate = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpMiscDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel28 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboCommodity = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblRouting = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboRouting = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel26 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtFOB = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel25 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtTerms = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel27 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtProg = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRm = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRoom = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblMisc = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtMisc = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel21 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtTax = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.TeltanorLabel22 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboTaxSetting = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblDiscount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDiscount = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.lblPercent = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel41 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtShipPercent = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.TabAddresses = New System.Windows.Forms.TabControl()
        Me.tabMainAdd = New System.Windows.Forms.TabPage()
        Me.tabExtraAdd = New System.Windows.Forms.TabPage()
        Me.tabSiteShip = New System.Windows.Forms.TabPage()
        Me.tabBegin = New System.Windows.Forms.TabPage()
        Me.tabEnd = New System.Windows.Forms.TabPage()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtVenAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRemitAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.tsAddAddress = New System.Windows.Forms.ToolStrip()
        Me.tsFirstAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsPrevAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsNextAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsLastAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsReturnAdd = New System.Windows.Forms.ToolStripButton()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtAddNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtBrowseAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtAltAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.tsShip = New System.Windows.Forms.ToolStrip()
        Me.tsFirstShip = New System.Windows.Forms.ToolStripButton()
        Me.tsPrevShip = New System.Windows.Forms.ToolStripButton()
        Me.tsNextShip = New System.Windows.Forms.ToolStripButton()
        Me.tsLastShip = New System.Windows.Forms.ToolStripButton()
        Me.tsReturnShip = New System.Windows.Forms.ToolStripButton()
        Me.txtShipNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtBrowseShip = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.tsBegMess = New System.Windows.Forms.ToolStrip()
        Me.tsFirstBeg = New System.Windows.Forms.ToolStripButton()
        Me.tsPrevBeg = New System.Windows.Forms.ToolStripButton()
        Me.tsNextBeg = New System.Windows.Forms.ToolStripButton()
        Me.tsLastBeg = New System.Windows.Forms.ToolStripButton()
        Me.tsBeg1 = New System.Windows.Forms.ToolStripButton()
        Me.tsBeg2 = New System.Windows.Forms.ToolStripButton()
        Me.tsBeg3 = New System.Windows.Forms.ToolStripButton()
        Me.tsBeg4 = New System.Windows.Forms.ToolStripButton()
        Me.tsBeg5 = New System.Windows.Forms.ToolStripButton()
        Me.txtBegID = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtBegText = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel30 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboBeg1 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel31 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboBeg2 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel32 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboBeg3 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel33 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboBeg4 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel34 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboBeg5 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.tsEndMess = New System.Windows.Forms.ToolStrip()
        Me.tsFirstEnd = New System.Windows.Forms.ToolStripButton()
        Me.tsPrevEnd = New System.Windows.Forms.ToolStripButton()
        Me.tsNextEnd = New System.Windows.Forms.ToolStripButton()
        Me.tsLastEnd = New System.Windows.Forms.ToolStripButton()
        Me.tsEnd1 = New System.Windows.Forms.ToolStripButton()
        Me.tsEnd2 = New System.Windows.Forms.ToolStripButton()
        Me.tsEnd3 = New System.Windows.Forms.ToolStripButton()
        Me.tsEnd4 = New System.Windows.Forms.ToolStripButton()
        Me.tsEnd5 = New System.Windows.Forms.ToolStripButton()
        Me.txtEndID = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtEndText = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel39 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboEnd1 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel38 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboEnd2 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel37 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboEnd3 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel36 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboEnd4 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel35 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboEnd5 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tsGrid = New System.Windows.Forms.ToolStrip()
        Me.tsbAddRow = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteRow = New System.Windows.Forms.ToolStripButton()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.tmrGridAcctFocus = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.TabAddresses.SuspendLayout()
        Me.tabMainAdd.SuspendLayout()
        Me.tabExtraAdd.SuspendLayout()
        Me.tabSiteShip.SuspendLayout()
        Me.tabBegin.SuspendLayout()
        Me.tabEnd.SuspendLayout()
        Me.tsAddAddress.SuspendLayout()
        Me.tsShip.SuspendLayout()
        Me.tsBegMess.SuspendLayout()
        Me.tsEndMess.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.HelpToolStripMenuItem})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(924, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(60, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(290, 22)
        Me.mnuExit.Text = "Close"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveAndReturn, Me.mnuSave, Me.mnuSaveDraft, Me.ToolStripSeparator3, Me.mnuOverridePassword, Me.mnuChange, Me.mnuInspect, Me.mnuItems, Me.mnuItemPreview, Me.mnuReqOptions, Me.mnuAddRow, Me.mnuDeleteRow, Me.mnuReturnAddr, Me.TaxableDefaultToolStripMenuItem, Me.ToolStripSeparator2, Me.mnuGridOutput, Me.mnuPrint, Me.ToolStripSeparator7, Me.tsmPDFMenu, Me.mnuPOQuickView, Me.mnuPOQuickViewSettings, Me.mnuClearPOQuickViewSettings, Me.ToolStripMenuItem2, Me.mnuFirst, Me.mnuPrevious, Me.mnuNext, Me.mnuLast})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(60, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuSaveAndReturn
        '
        Me.mnuSaveAndReturn.Name = "mnuSaveAndReturn"
        Me.mnuSaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuSaveAndReturn.Size = New System.Drawing.Size(290, 22)
        Me.mnuSaveAndReturn.Text = "Save and Return"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSave.Size = New System.Drawing.Size(290, 22)
        Me.mnuSave.Text = "Save"
        '
        'mnuSaveDraft
        '
        Me.mnuSaveDraft.Name = "mnuSaveDraft"
        Me.mnuSaveDraft.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuSaveDraft.Size = New System.Drawing.Size(290, 22)
        Me.mnuSaveDraft.Text = "Save Draft"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(250, 6)
        '
        'mnuOverridePassword
        '
        Me.mnuOverridePassword.Name = "mnuOverridePassword"
        Me.mnuOverridePassword.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuOverridePassword.Size = New System.Drawing.Size(290, 22)
        Me.mnuOverridePassword.Text = "Set Override Password"
        '
        'mnuChange
        '
        Me.mnuChange.Name = "mnuChange"
        Me.mnuChange.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuChange.Size = New System.Drawing.Size(290, 22)
        Me.mnuChange.Text = "Change Requisition"
        '
        'mnuInspect
        '
        Me.mnuInspect.Name = "mnuInspect"
        Me.mnuInspect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuInspect.Size = New System.Drawing.Size(290, 22)
        Me.mnuInspect.Text = "Inspect Requisition"
        '
        'mnuItems
        '
        Me.mnuItems.Name = "mnuItems"
        Me.mnuItems.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuItems.Size = New System.Drawing.Size(290, 22)
        Me.mnuItems.Text = "Items"
        '
        'mnuItemPreview
        '
        Me.mnuItemPreview.Name = "mnuItemPreview"
        Me.mnuItemPreview.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuItemPreview.Size = New System.Drawing.Size(290, 22)
        Me.mnuItemPreview.Text = "Item Preview"
        '
        'mnuReqOptions
        '
        Me.mnuReqOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAssignPOToReq, Me.mnuBoardActionUpdate, Me.mnuBudgetAction, Me.mnuCancelReq, Me.mnuDeleteReq, Me.mnuReturnToOrigin, Me.mnuHoldReq, Me.mnuHoldUnapprove, Me.mnuInspectBBP, Me.mnuCopy, Me.mnuStatus, Me.mnuResetPrintDate, Me.mnuSignOffToPurch, Me.mnuTransferBack, Me.mnuLinkStores})
        Me.mnuReqOptions.Name = "mnuReqOptions"
        Me.mnuReqOptions.Size = New System.Drawing.Size(290, 22)
        Me.mnuReqOptions.Text = "Requisition Options"
        '
        'mnuAssignPOToReq
        '
        Me.mnuAssignPOToReq.Name = "mnuAssignPOToReq"
        Me.mnuAssignPOToReq.Size = New System.Drawing.Size(290, 22)
        Me.mnuAssignPOToReq.Text = "Assign PO Number"
        '
        'mnuBoardActionUpdate
        '
        Me.mnuBoardActionUpdate.Name = "mnuBoardActionUpdate"
        Me.mnuBoardActionUpdate.Size = New System.Drawing.Size(290, 22)
        Me.mnuBoardActionUpdate.Text = "Board Action Update"
        '
        'mnuBudgetAction
        '
        Me.mnuBudgetAction.Name = "mnuBudgetAction"
        Me.mnuBudgetAction.Size = New System.Drawing.Size(290, 22)
        Me.mnuBudgetAction.Text = "Budget Action Update"
        '
        'mnuCancelReq
        '
        Me.mnuCancelReq.Name = "mnuCancelReq"
        Me.mnuCancelReq.Size = New System.Drawing.Size(290, 22)
        Me.mnuCancelReq.Text = "Cancel Requisition"
        '
        'mnuDeleteReq
        '
        Me.mnuDeleteReq.Name = "mnuDeleteReq"
        Me.mnuDeleteReq.Size = New System.Drawing.Size(290, 22)
        Me.mnuDeleteReq.Text = "Delete Requisition"
        '
        'mnuReturnToOrigin
        '
        Me.mnuReturnToOrigin.Name = "mnuReturnToOrigin"
        Me.mnuReturnToOrigin.Size = New System.Drawing.Size(290, 22)
        Me.mnuReturnToOrigin.Text = "Return to Originator"
        '
        'mnuHoldReq
        '
        Me.mnuHoldReq.Name = "mnuHoldReq"
        Me.mnuHoldReq.Size = New System.Drawing.Size(290, 22)
        Me.mnuHoldReq.Text = "Hold for Review"
        '
        'mnuHoldUnapprove
        '
        Me.mnuHoldUnapprove.Name = "mnuHoldUnapprove"
        Me.mnuHoldUnapprove.Size = New System.Drawing.Size(290, 22)
        Me.mnuHoldUnapprove.Text = "Hold/Unapprove"
        '
        'mnuInspectBBP
        '
        Me.mnuInspectBBP.Name = "mnuInspectBBP"
        Me.mnuInspectBBP.Size = New System.Drawing.Size(290, 22)
        Me.mnuInspectBBP.Text = "Inspect Board/Budget/Purchasing Flags"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(290, 22)
        Me.mnuCopy.Text = "Copy Requisition"
        '
        'mnuStatus
        '
        Me.mnuStatus.Name = "mnuStatus"
        Me.mnuStatus.Size = New System.Drawing.Size(290, 22)
        Me.mnuStatus.Text = "Status"
        '
        'mnuResetPrintDate
        '
        Me.mnuResetPrintDate.Name = "mnuResetPrintDate"
        Me.mnuResetPrintDate.Size = New System.Drawing.Size(290, 22)
        Me.mnuResetPrintDate.Text = "Reset Print Date"
        '
        'mnuSignOffToPurch
        '
        Me.mnuSignOffToPurch.Name = "mnuSignOffToPurch"
        Me.mnuSignOffToPurch.Size = New System.Drawing.Size(290, 22)
        Me.mnuSignOffToPurch.Text = "Sign-off to Purchasing"
        '
        'mnuTransferBack
        '
        Me.mnuTransferBack.Name = "mnuTransferBack"
        Me.mnuTransferBack.Size = New System.Drawing.Size(290, 22)
        Me.mnuTransferBack.Text = "Transfer Back to Remote"
        '
        'mnuLinkStores
        '
        Me.mnuLinkStores.Name = "mnuLinkStores"
        Me.mnuLinkStores.Size = New System.Drawing.Size(290, 22)
        Me.mnuLinkStores.Text = "Link to Stores"
        '
        'mnuAddRow
        '
        Me.mnuAddRow.Name = "mnuAddRow"
        Me.mnuAddRow.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuAddRow.Size = New System.Drawing.Size(290, 22)
        Me.mnuAddRow.Text = "Add Row"
        '
        'mnuDeleteRow
        '
        Me.mnuDeleteRow.Name = "mnuDeleteRow"
        Me.mnuDeleteRow.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuDeleteRow.Size = New System.Drawing.Size(290, 22)
        Me.mnuDeleteRow.Text = "Delete Row"
        '
        'mnuReturnAddr
        '
        Me.mnuReturnAddr.Name = "mnuReturnAddr"
        Me.mnuReturnAddr.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuReturnAddr.Size = New System.Drawing.Size(290, 22)
        Me.mnuReturnAddr.Text = "Return Additional Address"
        '
        'TaxableDefaultToolStripMenuItem
        '
        Me.TaxableDefaultToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMixedTax, Me.mnuAllTax, Me.mnuAllNonTax})
        Me.TaxableDefaultToolStripMenuItem.Name = "TaxableDefaultToolStripMenuItem"
        Me.TaxableDefaultToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.TaxableDefaultToolStripMenuItem.Text = "Taxable Default"
        '
        'mnuMixedTax
        '
        Me.mnuMixedTax.Name = "mnuMixedTax"
        Me.mnuMixedTax.Size = New System.Drawing.Size(290, 22)
        Me.mnuMixedTax.Text = "Mixed"
        '
        'mnuAllTax
        '
        Me.mnuAllTax.Name = "mnuAllTax"
        Me.mnuAllTax.Size = New System.Drawing.Size(290, 22)
        Me.mnuAllTax.Text = "All Taxable"
        '
        'mnuAllNonTax
        '
        Me.mnuAllNonTax.Name = "mnuAllNonTax"
        Me.mnuAllNonTax.Size = New System.Drawing.Size(290, 22)
        Me.mnuAllNonTax.Text = "All Non-Taxable"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(250, 6)
        '
        'mnuGridOutput
        '
        Me.mnuGridOutput.Name = "mnuGridOutput"
        Me.mnuGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuGridOutput.Size = New System.Drawing.Size(290, 22)
        Me.mnuGridOutput.Text = "Grid Output"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(290, 22)
        Me.mnuPrint.Text = "&Print Screen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(250, 6)
        '
        'tsmPDFMenu
        '
        Me.tsmPDFMenu.Name = "tsmPDFMenu"
        Me.tsmPDFMenu.Size = New System.Drawing.Size(290, 22)
        Me.tsmPDFMenu.Text = "View PDF Files"
        '
        'mnuPOQuickView
        '
        Me.mnuPOQuickView.Name = "mnuPOQuickView"
        Me.mnuPOQuickView.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuPOQuickView.Size = New System.Drawing.Size(290, 22)
        Me.mnuPOQuickView.Text = "PO Quick View"
        '
        'mnuPOQuickViewSettings
        '
        Me.mnuPOQuickViewSettings.Name = "mnuPOQuickViewSettings"
        Me.mnuPOQuickViewSettings.Size = New System.Drawing.Size(290, 22)
        Me.mnuPOQuickViewSettings.Text = "PO Quick View Settings"
        '
        'mnuClearPOQuickViewSettings
        '
        Me.mnuClearPOQuickViewSettings.Name = "mnuClearPOQuickViewSettings"
        Me.mnuClearPOQuickViewSettings.Size = New System.Drawing.Size(290, 22)
        Me.mnuClearPOQuickViewSettings.Text = "Clear PO Quick View Settings"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(250, 6)
        '
        'mnuFirst
        '
        Me.mnuFirst.Name = "mnuFirst"
        Me.mnuFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuFirst.Size = New System.Drawing.Size(290, 22)
        Me.mnuFirst.Text = "First"
        '
        'mnuPrevious
        '
        Me.mnuPrevious.Name = "mnuPrevious"
        Me.mnuPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuPrevious.Size = New System.Drawing.Size(290, 22)
        Me.mnuPrevious.Text = "Previous"
        '
        'mnuNext
        '
        Me.mnuNext.Name = "mnuNext"
        Me.mnuNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuNext.Size = New System.Drawing.Size(290, 22)
        Me.mnuNext.Text = "Next"
        '
        'mnuLast
        '
        Me.mnuLast.Name = "mnuLast"
        Me.mnuLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuLast.Size = New System.Drawing.Size(290, 22)
        Me.mnuLast.Text = "Last"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTELTANORManual, Me.mnuAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'tsmTELTANORManual
        '
        Me.tsmTELTANORManual.Name = "tsmTELTANORManual"
        Me.tsmTELTANORManual.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsmTELTANORManual.Size = New System.Drawing.Size(290, 22)
        Me.tsmTELTANORManual.Text = "Purchasing Manual"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuAbout.Size = New System.Drawing.Size(290, 22)
        Me.mnuAbout.Text = "About"
        '
        'tsbAssignPOToReq
        '
        Me.tsbAssignPOToReq.Name = "tsbAssignPOToReq"
        Me.tsbAssignPOToReq.Size = New System.Drawing.Size(290, 22)
        Me.tsbAssignPOToReq.Text = "Assign PO Number"
        '
        'tsbBoardActionUpdate
        '
        Me.tsbBoardActionUpdate.Name = "tsbBoardActionUpdate"
        Me.tsbBoardActionUpdate.Size = New System.Drawing.Size(290, 22)
        Me.tsbBoardActionUpdate.Text = "Board Action Update"
        '
        'tsbBudgetAction
        '
        Me.tsbBudgetAction.Name = "tsbBudgetAction"
        Me.tsbBudgetAction.Size = New System.Drawing.Size(290, 22)
        Me.tsbBudgetAction.Text = "Budget Action Update"
        '
        'tsbCancelReq
        '
        Me.tsbCancelReq.Name = "tsbCancelReq"
        Me.tsbCancelReq.Size = New System.Drawing.Size(290, 22)
        Me.tsbCancelReq.Text = "Cancel Requisition"
        '
        'tsbDeleteReq
        '
        Me.tsbDeleteReq.Name = "tsbDeleteReq"
        Me.tsbDeleteReq.Size = New System.Drawing.Size(290, 22)
        Me.tsbDeleteReq.Text = "Delete Requisition"
        '
        'tsbReturnToOrigin
        '
        Me.tsbReturnToOrigin.Name = "tsbReturnToOrigin"
        Me.tsbReturnToOrigin.Size = New System.Drawing.Size(290, 22)
        Me.tsbReturnToOrigin.Text = "Return to Originator"
        '
        'tsbHoldReq
        '
        Me.tsbHoldReq.Name = "tsbHoldReq"
        Me.tsbHoldReq.Size = New System.Drawing.Size(290, 22)
        Me.tsbHoldReq.Text = "Hold for Review"
        '
        'tsbHoldUnapprove
        '
        Me.tsbHoldUnapprove.Name = "tsbHoldUnapprove"
        Me.tsbHoldUnapprove.Size = New System.Drawing.Size(290, 22)
        Me.tsbHoldUnapprove.Text = "Hold/Unapprove"
        '
        'tsbInspectBBP
        '
        Me.tsbInspectBBP.Name = "tsbInspectBBP"
        Me.tsbInspectBBP.Size = New System.Drawing.Size(290, 22)
        Me.tsbInspectBBP.Text = "Inspect Board/Budget/Purchasing Flags"
        '
        'tsbCopy
        '
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(290, 22)
        Me.tsbCopy.Text = "Copy Requisition"
        '
        'tsbOptionsSep
        '
        Me.tsbOptionsSep.Name = "tsbOptionsSep"
        Me.tsbOptionsSep.Size = New System.Drawing.Size(250, 6)
        '
        'tsbStatus
        '
        Me.tsbStatus.Name = "tsbStatus"
        Me.tsbStatus.Size = New System.Drawing.Size(290, 22)
        Me.tsbStatus.Text = "Status"
        '
        'tsbResetPrintDate
        '
        Me.tsbResetPrintDate.Name = "tsbResetPrintDate"
        Me.tsbResetPrintDate.Size = New System.Drawing.Size(290, 22)
        Me.tsbResetPrintDate.Text = "Reset Print Date"
        '
        'tsbSignOffToPurch
        '
        Me.tsbSignOffToPurch.Name = "tsbSignOffToPurch"
        Me.tsbSignOffToPurch.Size = New System.Drawing.Size(290, 22)
        Me.tsbSignOffToPurch.Text = "Sign-off to Purchasing"
        '
        'tsbTransferBack
        '
        Me.tsbTransferBack.Name = "tsbTransferBack"
        Me.tsbTransferBack.Size = New System.Drawing.Size(290, 22)
        Me.tsbTransferBack.Text = "Transfer Back to Remote"
        '
        'tsbLinkStores
        '
        Me.tsbLinkStores.Name = "tsbLinkStores"
        Me.tsbLinkStores.Size = New System.Drawing.Size(290, 22)
        Me.tsbLinkStores.Text = "Link to Stores"
        '
        'MnuPONote
        '
        Me.MnuPONote.Name = "MnuPONote"
        Me.MnuPONote.Size = New System.Drawing.Size(290, 22)
        Me.MnuPONote.Text = "PO Note"
        '
        'MnuRQNote
        '
        Me.MnuRQNote.Name = "MnuRQNote"
        Me.MnuRQNote.Size = New System.Drawing.Size(290, 22)
        Me.MnuRQNote.Text = "RQ Note"
        '
        'MnuPMNote
        '
        Me.MnuPMNote.Name = "MnuPMNote"
        Me.MnuPMNote.Size = New System.Drawing.Size(290, 22)
        Me.MnuPMNote.Text = "PM Note"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveAndReturn, Me.tsbSave, Me.tsbSaveDraft, Me.ToolStripSeparator1, Me.tsbChange, Me.tsbInspect, Me.tsbItems, Me.tsbOptions, Me.tsbClose, Me.ToolStripSeparator4, Me.tsbGridOutput, Me.tsbPrintScreen, Me.tsbPOQuickView, Me.tsbPDFMenu, Me.ToolStripSeparator5, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator6, Me.tsbNotes})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(924, 31)
        Me.tsMain.TabIndex = 1
        '
        'tsbSaveAndReturn
        '
        Me.tsbSaveAndReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndReturn.Name = "tsbSaveAndReturn"
        Me.tsbSaveAndReturn.Text = "Save and Return"
        '
        'tsbSave
        '
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Text = "Save"
        '
        'tsbSaveDraft
        '
        Me.tsbSaveDraft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveDraft.Name = "tsbSaveDraft"
        Me.tsbSaveDraft.Text = "Save Draft"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbChange
        '
        Me.tsbChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChange.Name = "tsbChange"
        Me.tsbChange.Text = "Change"
        '
        'tsbInspect
        '
        Me.tsbInspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInspect.Name = "tsbInspect"
        Me.tsbInspect.Text = "Inspect"
        '
        'tsbItems
        '
        Me.tsbItems.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbItems.Name = "tsbItems"
        Me.tsbItems.Text = "Items"
        '
        'tsbOptions
        '
        Me.tsbOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAssignPOToReq, Me.tsbBoardActionUpdate, Me.tsbBudgetAction, Me.tsbCancelReq, Me.tsbDeleteReq, Me.tsbReturnToOrigin, Me.tsbHoldReq, Me.tsbHoldUnapprove, Me.tsbInspectBBP, Me.tsbCopy, Me.tsbOptionsSep, Me.tsbStatus, Me.tsbResetPrintDate, Me.tsbSignOffToPurch, Me.tsbTransferBack, Me.tsbLinkStores})
        Me.tsbOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOptions.Name = "tsbOptions"
        Me.tsbOptions.Text = "Options"
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Text = "Close"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Text = "Grid Output"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Text = "Print Screen"
        '
        'tsbPOQuickView
        '
        Me.tsbPOQuickView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPOQuickView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPOQuickView.Name = "tsbPOQuickView"
        Me.tsbPOQuickView.Text = "PO Quick View"
        '
        'tsbPDFMenu
        '
        Me.tsbPDFMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPDFMenu.Name = "tsbPDFMenu"
        Me.tsbPDFMenu.Text = "PDF"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 31)
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Text = "First"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Text = "Previous"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Text = "Next"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Text = "Last"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
        '
        'tsbNotes
        '
        Me.tsbNotes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuPONote, Me.MnuRQNote, Me.MnuPMNote})
        Me.tsbNotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNotes.Name = "tsbNotes"
        Me.tsbNotes.Text = "Notes"
        '
        'ssStatus
        '
        Me.ssStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus, Me.tslCancelled, Me.tslPrinted, Me.tslDatePaid, Me.tslChangeOrder, Me.tslAudit})
        Me.ssStatus.Location = New System.Drawing.Point(0, 55)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(924, 22)
        Me.ssStatus.TabIndex = 2
        '
        'tslStatus
        '
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Spring = True
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslCancelled
        '
        Me.tslCancelled.ForeColor = System.Drawing.Color.Red
        Me.tslCancelled.Name = "tslCancelled"
        Me.tslCancelled.Text = "CANCELLED"
        Me.tslCancelled.Visible = False
        '
        'tslPrinted
        '
        Me.tslPrinted.ForeColor = System.Drawing.Color.Blue
        Me.tslPrinted.Name = "tslPrinted"
        Me.tslPrinted.Text = "Date Printed:"
        '
        'tslDatePaid
        '
        Me.tslDatePaid.ForeColor = System.Drawing.Color.Blue
        Me.tslDatePaid.Name = "tslDatePaid"
        Me.tslDatePaid.Text = "Date Paid:"
        '
        'tslChangeOrder
        '
        Me.tslChangeOrder.ForeColor = System.Drawing.Color.Blue
        Me.tslChangeOrder.IsLink = True
        Me.tslChangeOrder.Name = "tslChangeOrder"
        Me.tslChangeOrder.Text = "Change Order:"
        '
        'tslAudit
        '
        Me.tslAudit.ForeColor = System.Drawing.Color.Blue
        Me.tslAudit.IsLink = True
        Me.tslAudit.Name = "tslAudit"
        Me.tslAudit.Text = "Audit Info"
        '
        'lblPONum
        '
        Me.lblPONum.AutoSize = True
        Me.lblPONum.Location = New System.Drawing.Point(8, 20)
        Me.lblPONum.Name = "lblPONum"
        Me.lblPONum.Text = "PO Number:"
        '
        'txtPONumber
        '
        Me.txtPONumber.Location = New System.Drawing.Point(95, 17)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(60, 20)
        Me.txtPONumber.TabIndex = 0
        '
        'chkPOOverride
        '
        Me.chkPOOverride.Location = New System.Drawing.Point(161, 18)
        Me.chkPOOverride.Name = "chkPOOverride"
        Me.chkPOOverride.Size = New System.Drawing.Size(80, 17)
        Me.chkPOOverride.TabIndex = 1
        Me.chkPOOverride.Text = "Override"
        Me.chkPOOverride.Visible = False
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.Location = New System.Drawing.Point(8, 44)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.Text = "Requisition:"
        '
        'txtReqNum
        '
        Me.txtReqNum.Location = New System.Drawing.Point(95, 41)
        Me.txtReqNum.MaxLength = 6
        Me.txtReqNum.Name = "txtReqNum"
        Me.txtReqNum.Size = New System.Drawing.Size(60, 20)
        Me.txtReqNum.TabIndex = 2
        '
        'lnkAttachments
        '
        Me.lnkAttachments.AutoSize = True
        Me.lnkAttachments.Location = New System.Drawing.Point(161, 44)
        Me.lnkAttachments.Name = "lnkAttachments"
        Me.lnkAttachments.TabIndex = 3
        Me.lnkAttachments.Text = ""
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.AutoSize = True
        Me.TeltanorLabel13.Location = New System.Drawing.Point(8, 68)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.Text = "Control #:"
        '
        'txtControl
        '
        Me.txtControl.Location = New System.Drawing.Point(95, 65)
        Me.txtControl.Name = "txtControl"
        Me.txtControl.Size = New System.Drawing.Size(100, 20)
        Me.txtControl.TabIndex = 4
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.Location = New System.Drawing.Point(8, 92)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(95, 89)
        Me.txtDescription.MaxLength = 30
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(180, 20)
        Me.txtDescription.TabIndex = 5
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.Location = New System.Drawing.Point(8, 116)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.Text = "Vendor:"
        '
        'btnVendorLookup
        '
        Me.btnVendorLookup.Location = New System.Drawing.Point(95, 111)
        Me.btnVendorLookup.Name = "btnVendorLookup"
        Me.btnVendorLookup.Size = New System.Drawing.Size(24, 24)
        Me.btnVendorLookup.TabIndex = 6
        '
        'txtVendor
        '
        Me.txtVendor.Location = New System.Drawing.Point(123, 113)
        Me.txtVendor.MaxLength = 6
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.Size = New System.Drawing.Size(55, 20)
        Me.txtVendor.TabIndex = 7
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.Location = New System.Drawing.Point(181, 116)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.Text = "/"
        '
        'cboAddressNum
        '
        Me.cboAddressNum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddressNum.Location = New System.Drawing.Point(195, 113)
        Me.cboAddressNum.Name = "cboAddressNum"
        Me.cboAddressNum.Size = New System.Drawing.Size(80, 21)
        Me.cboAddressNum.TabIndex = 8
        '
        'lblInactiveVendor
        '
        Me.lblInactiveVendor.AutoSize = True
        Me.lblInactiveVendor.ForeColor = System.Drawing.Color.Red
        Me.lblInactiveVendor.Location = New System.Drawing.Point(95, 136)
        Me.lblInactiveVendor.Name = "lblInactiveVendor"
        Me.lblInactiveVendor.Text = "INACTIVE VENDOR"
        Me.lblInactiveVendor.Visible = False
        '
        'lblconflict
        '
        Me.lblconflict.AutoSize = True
        Me.lblconflict.ForeColor = System.Drawing.Color.Black
        Me.lblconflict.Location = New System.Drawing.Point(95, 148)
        Me.lblconflict.Name = "lblconflict"
        Me.lblconflict.Text = "POSSIBLE CONFLICTS EXIST"
        Me.lblconflict.Visible = False
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.Location = New System.Drawing.Point(8, 164)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.Text = "Submitted By:"
        '
        'txtSubmittedBy
        '
        Me.txtSubmittedBy.Location = New System.Drawing.Point(95, 161)
        Me.txtSubmittedBy.Name = "txtSubmittedBy"
        Me.txtSubmittedBy.Size = New System.Drawing.Size(180, 20)
        Me.txtSubmittedBy.TabIndex = 9
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.Location = New System.Drawing.Point(8, 188)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.Text = "Remote Date:"
        '
        'dtpRemoteDate
        '
        Me.dtpRemoteDate.Location = New System.Drawing.Point(95, 185)
        Me.dtpRemoteDate.Name = "dtpRemoteDate"
        Me.dtpRemoteDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpRemoteDate.TabIndex = 10
        '
        'TeltanorLabel24
        '
        Me.TeltanorLabel24.AutoSize = True
        Me.TeltanorLabel24.Location = New System.Drawing.Point(8, 212)
        Me.TeltanorLabel24.Name = "TeltanorLabel24"
        Me.TeltanorLabel24.Text = "PO Type:"
        '
        'txtPOType
        '
        Me.txtPOType.Location = New System.Drawing.Point(95, 209)
        Me.txtPOType.MaxLength = 2
        Me.txtPOType.Name = "txtPOType"
        Me.txtPOType.Size = New System.Drawing.Size(30, 20)
        Me.txtPOType.TabIndex = 11
        '
        'cboPOType
        '
        Me.cboPOType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPOType.Location = New System.Drawing.Point(95, 209)
        Me.cboPOType.Name = "cboPOType"
        Me.cboPOType.Size = New System.Drawing.Size(180, 21)
        Me.cboPOType.TabIndex = 12
        '
        'TeltanorLabel18
        '
        Me.TeltanorLabel18.AutoSize = True
        Me.TeltanorLabel18.Location = New System.Drawing.Point(8, 236)
        Me.TeltanorLabel18.Name = "TeltanorLabel18"
        Me.TeltanorLabel18.Text = "Ship To:"
        '
        'txtShipping
        '
        Me.txtShipping.Location = New System.Drawing.Point(95, 233)
        Me.txtShipping.Name = "txtShipping"
        Me.txtShipping.Size = New System.Drawing.Size(45, 20)
        Me.txtShipping.TabIndex = 13
        '
        'cboShipLoc
        '
        Me.cboShipLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShipLoc.Location = New System.Drawing.Point(145, 233)
        Me.cboShipLoc.Name = "cboShipLoc"
        Me.cboShipLoc.Size = New System.Drawing.Size(130, 21)
        Me.cboShipLoc.TabIndex = 14
        '
        'TeltanorLabel19
        '
        Me.TeltanorLabel19.AutoSize = True
        Me.TeltanorLabel19.Location = New System.Drawing.Point(285, 20)
        Me.TeltanorLabel19.Name = "TeltanorLabel19"
        Me.TeltanorLabel19.Text = "Site:"
        '
        'txtSite
        '
        Me.txtSite.Location = New System.Drawing.Point(365, 17)
        Me.txtSite.MaxLength = 4
        Me.txtSite.Name = "txtSite"
        Me.txtSite.Size = New System.Drawing.Size(45, 20)
        Me.txtSite.TabIndex = 20
        '
        'cboSite
        '
        Me.cboSite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSite.Location = New System.Drawing.Point(415, 17)
        Me.cboSite.Name = "cboSite"
        Me.cboSite.Size = New System.Drawing.Size(130, 21)
        Me.cboSite.TabIndex = 21
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.AutoSize = True
        Me.TeltanorLabel14.Location = New System.Drawing.Point(285, 44)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.Text = "Warehouse:"
        '
        'txtWarehouse
        '
        Me.txtWarehouse.Location = New System.Drawing.Point(365, 41)
        Me.txtWarehouse.MaxLength = 2
        Me.txtWarehouse.Name = "txtWarehouse"
        Me.txtWarehouse.Size = New System.Drawing.Size(45, 20)
        Me.txtWarehouse.TabIndex = 22
        '
        'cboWarehouse
        '
        Me.cboWarehouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWarehouse.Location = New System.Drawing.Point(365, 41)
        Me.cboWarehouse.Name = "cboWarehouse"
        Me.cboWarehouse.Size = New System.Drawing.Size(180, 21)
        Me.cboWarehouse.TabIndex = 23
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.Location = New System.Drawing.Point(285, 68)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.Text = "Stores #:"
        '
        'txtStores
        '
        Me.txtStores.Location = New System.Drawing.Point(365, 65)
        Me.txtStores.MaxLength = 6
        Me.txtStores.Name = "txtStores"
        Me.txtStores.Size = New System.Drawing.Size(60, 20)
        Me.txtStores.TabIndex = 24
        '
        'TeltanorLabel17
        '
        Me.TeltanorLabel17.AutoSize = True
        Me.TeltanorLabel17.Location = New System.Drawing.Point(285, 92)
        Me.TeltanorLabel17.Name = "TeltanorLabel17"
        Me.TeltanorLabel17.Text = "Buyer:"
        '
        'txtBuyer
        '
        Me.txtBuyer.Location = New System.Drawing.Point(365, 89)
        Me.txtBuyer.Name = "txtBuyer"
        Me.txtBuyer.Size = New System.Drawing.Size(60, 20)
        Me.txtBuyer.TabIndex = 25
        '
        'cboBuyer
        '
        Me.cboBuyer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuyer.Location = New System.Drawing.Point(365, 89)
        Me.cboBuyer.Name = "cboBuyer"
        Me.cboBuyer.Size = New System.Drawing.Size(180, 21)
        Me.cboBuyer.TabIndex = 26
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.AutoSize = True
        Me.TeltanorLabel16.Location = New System.Drawing.Point(285, 116)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.Text = "Confirming:"
        '
        'cboConfirm
        '
        Me.cboConfirm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConfirm.Location = New System.Drawing.Point(365, 113)
        Me.cboConfirm.Name = "cboConfirm"
        Me.cboConfirm.Size = New System.Drawing.Size(180, 21)
        Me.cboConfirm.TabIndex = 27
        '
        'lblReleased
        '
        Me.lblReleased.AutoSize = True
        Me.lblReleased.Location = New System.Drawing.Point(285, 140)
        Me.lblReleased.Name = "lblReleased"
        Me.lblReleased.Text = "Released:"
        '
        'cboReleased
        '
        Me.cboReleased.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReleased.Location = New System.Drawing.Point(365, 137)
        Me.cboReleased.Name = "cboReleased"
        Me.cboReleased.Size = New System.Drawing.Size(180, 21)
        Me.cboReleased.TabIndex = 28
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.Location = New System.Drawing.Point(285, 164)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.Text = "Delivery Date:"
        '
        'dtpDelDate
        '
        Me.dtpDelDate.Location = New System.Drawing.Point(365, 161)
        Me.dtpDelDate.Name = "dtpDelDate"
        Me.dtpDelDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpDelDate.TabIndex = 29
        '
        'lblMiscDate
        '
        Me.lblMiscDate.AutoSize = True
        Me.lblMiscDate.Location = New System.Drawing.Point(285, 188)
        Me.lblMiscDate.Name = "lblMiscDate"
        Me.lblMiscDate.Text = "Misc Date:"
        '
        'dtpMiscDate
        '
        Me.dtpMiscDate.Location = New System.Drawing.Point(365, 185)
        Me.dtpMiscDate.Name = "dtpMiscDate"
        Me.dtpMiscDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpMiscDate.TabIndex = 30
        '
        'TeltanorLabel28
        '
        Me.TeltanorLabel28.AutoSize = True
        Me.TeltanorLabel28.Location = New System.Drawing.Point(285, 212)
        Me.TeltanorLabel28.Name = "TeltanorLabel28"
        Me.TeltanorLabel28.Text = "Commodity:"
        '
        'cboCommodity
        '
        Me.cboCommodity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommodity.Location = New System.Drawing.Point(365, 209)
        Me.cboCommodity.Name = "cboCommodity"
        Me.cboCommodity.Size = New System.Drawing.Size(180, 21)
        Me.cboCommodity.TabIndex = 31
        '
        'lblRouting
        '
        Me.lblRouting.AutoSize = True
        Me.lblRouting.Location = New System.Drawing.Point(285, 236)
        Me.lblRouting.Name = "lblRouting"
        Me.lblRouting.Text = "Routing:"
        '
        'cboRouting
        '
        Me.cboRouting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRouting.Location = New System.Drawing.Point(365, 233)
        Me.cboRouting.Name = "cboRouting"
        Me.cboRouting.Size = New System.Drawing.Size(180, 21)
        Me.cboRouting.TabIndex = 32
        '
        'TeltanorLabel26
        '
        Me.TeltanorLabel26.AutoSize = True
        Me.TeltanorLabel26.Location = New System.Drawing.Point(555, 20)
        Me.TeltanorLabel26.Name = "TeltanorLabel26"
        Me.TeltanorLabel26.Text = "FOB:"
        '
        'txtFOB
        '
        Me.txtFOB.Location = New System.Drawing.Point(630, 17)
        Me.txtFOB.Name = "txtFOB"
        Me.txtFOB.Size = New System.Drawing.Size(140, 20)
        Me.txtFOB.TabIndex = 40
        '
        'TeltanorLabel25
        '
        Me.TeltanorLabel25.AutoSize = True
        Me.TeltanorLabel25.Location = New System.Drawing.Point(555, 44)
        Me.TeltanorLabel25.Name = "TeltanorLabel25"
        Me.TeltanorLabel25.Text = "Terms:"
        '
        'txtTerms
        '
        Me.txtTerms.Location = New System.Drawing.Point(630, 41)
        Me.txtTerms.Name = "txtTerms"
        Me.txtTerms.Size = New System.Drawing.Size(140, 20)
        Me.txtTerms.TabIndex = 41
        '
        'TeltanorLabel27
        '
        Me.TeltanorLabel27.AutoSize = True
        Me.TeltanorLabel27.Location = New System.Drawing.Point(555, 68)
        Me.TeltanorLabel27.Name = "TeltanorLabel27"
        Me.TeltanorLabel27.Text = "Program:"
        '
        'txtProg
        '
        Me.txtProg.Location = New System.Drawing.Point(630, 65)
        Me.txtProg.MaxLength = 20
        Me.txtProg.Name = "txtProg"
        Me.txtProg.Size = New System.Drawing.Size(140, 20)
        Me.txtProg.TabIndex = 42
        '
        'txtRm
        '
        Me.txtRm.AutoSize = True
        Me.txtRm.Location = New System.Drawing.Point(555, 92)
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Text = "Room:"
        '
        'txtRoom
        '
        Me.txtRoom.Location = New System.Drawing.Point(630, 89)
        Me.txtRoom.MaxLength = 20
        Me.txtRoom.Name = "txtRoom"
        Me.txtRoom.Size = New System.Drawing.Size(140, 20)
        Me.txtRoom.TabIndex = 43
        '
        'lblMisc
        '
        Me.lblMisc.AutoSize = True
        Me.lblMisc.Location = New System.Drawing.Point(555, 116)
        Me.lblMisc.Name = "lblMisc"
        Me.lblMisc.Text = "Misc:"
        '
        'txtMisc
        '
        Me.txtMisc.Location = New System.Drawing.Point(630, 113)
        Me.txtMisc.Name = "txtMisc"
        Me.txtMisc.Size = New System.Drawing.Size(140, 20)
        Me.txtMisc.TabIndex = 44
        '
        'TeltanorLabel21
        '
        Me.TeltanorLabel21.AutoSize = True
        Me.TeltanorLabel21.Location = New System.Drawing.Point(555, 140)
        Me.TeltanorLabel21.Name = "TeltanorLabel21"
        Me.TeltanorLabel21.Text = "Tax:"
        '
        'txtTax
        '
        Me.txtTax.Location = New System.Drawing.Point(630, 137)
        Me.txtTax.Name = "txtTax"
        Me.txtTax.Size = New System.Drawing.Size(80, 20)
        Me.txtTax.TabIndex = 45
        '
        'TeltanorLabel22
        '
        Me.TeltanorLabel22.AutoSize = True
        Me.TeltanorLabel22.Location = New System.Drawing.Point(555, 164)
        Me.TeltanorLabel22.Name = "TeltanorLabel22"
        Me.TeltanorLabel22.Text = "Taxable:"
        '
        'cboTaxSetting
        '
        Me.cboTaxSetting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxSetting.Location = New System.Drawing.Point(630, 161)
        Me.cboTaxSetting.Name = "cboTaxSetting"
        Me.cboTaxSetting.Size = New System.Drawing.Size(140, 21)
        Me.cboTaxSetting.TabIndex = 46
        '
        'lblDiscount
        '
        Me.lblDiscount.AutoSize = True
        Me.lblDiscount.Location = New System.Drawing.Point(555, 188)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.Text = "Discount:"
        '
        'txtDiscount
        '
        Me.txtDiscount.Location = New System.Drawing.Point(630, 185)
        Me.txtDiscount.Name = "txtDiscount"
        Me.txtDiscount.Size = New System.Drawing.Size(60, 20)
        Me.txtDiscount.TabIndex = 47
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.Location = New System.Drawing.Point(694, 188)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Text = "%"
        '
        'TeltanorLabel41
        '
        Me.TeltanorLabel41.AutoSize = True
        Me.TeltanorLabel41.Location = New System.Drawing.Point(555, 212)
        Me.TeltanorLabel41.Name = "TeltanorLabel41"
        Me.TeltanorLabel41.Text = "Ship %:"
        '
        'txtShipPercent
        '
        Me.txtShipPercent.Location = New System.Drawing.Point(630, 209)
        Me.txtShipPercent.Name = "txtShipPercent"
        Me.txtShipPercent.Size = New System.Drawing.Size(60, 20)
        Me.txtShipPercent.TabIndex = 48
        '
        'grpMain
        '
        Me.grpMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMain.Controls.Add(Me.lblPONum)
        Me.grpMain.Controls.Add(Me.txtPONumber)
        Me.grpMain.Controls.Add(Me.chkPOOverride)
        Me.grpMain.Controls.Add(Me.TeltanorLabel12)
        Me.grpMain.Controls.Add(Me.txtReqNum)
        Me.grpMain.Controls.Add(Me.lnkAttachments)
        Me.grpMain.Controls.Add(Me.TeltanorLabel13)
        Me.grpMain.Controls.Add(Me.txtControl)
        Me.grpMain.Controls.Add(Me.TeltanorLabel2)
        Me.grpMain.Controls.Add(Me.txtDescription)
        Me.grpMain.Controls.Add(Me.TeltanorLabel4)
        Me.grpMain.Controls.Add(Me.btnVendorLookup)
        Me.grpMain.Controls.Add(Me.txtVendor)
        Me.grpMain.Controls.Add(Me.TeltanorLabel5)
        Me.grpMain.Controls.Add(Me.cboAddressNum)
        Me.grpMain.Controls.Add(Me.lblInactiveVendor)
        Me.grpMain.Controls.Add(Me.lblconflict)
        Me.grpMain.Controls.Add(Me.TeltanorLabel7)
        Me.grpMain.Controls.Add(Me.txtSubmittedBy)
        Me.grpMain.Controls.Add(Me.TeltanorLabel3)
        Me.grpMain.Controls.Add(Me.dtpRemoteDate)
        Me.grpMain.Controls.Add(Me.TeltanorLabel24)
        Me.grpMain.Controls.Add(Me.txtPOType)
        Me.grpMain.Controls.Add(Me.cboPOType)
        Me.grpMain.Controls.Add(Me.TeltanorLabel18)
        Me.grpMain.Controls.Add(Me.txtShipping)
        Me.grpMain.Controls.Add(Me.cboShipLoc)
        Me.grpMain.Controls.Add(Me.TeltanorLabel19)
        Me.grpMain.Controls.Add(Me.txtSite)
        Me.grpMain.Controls.Add(Me.cboSite)
        Me.grpMain.Controls.Add(Me.TeltanorLabel14)
        Me.grpMain.Controls.Add(Me.txtWarehouse)
        Me.grpMain.Controls.Add(Me.cboWarehouse)
        Me.grpMain.Controls.Add(Me.TeltanorLabel10)
        Me.grpMain.Controls.Add(Me.txtStores)
        Me.grpMain.Controls.Add(Me.TeltanorLabel17)
        Me.grpMain.Controls.Add(Me.txtBuyer)
        Me.grpMain.Controls.Add(Me.cboBuyer)
        Me.grpMain.Controls.Add(Me.TeltanorLabel16)
        Me.grpMain.Controls.Add(Me.cboConfirm)
        Me.grpMain.Controls.Add(Me.lblReleased)
        Me.grpMain.Controls.Add(Me.cboReleased)
        Me.grpMain.Controls.Add(Me.TeltanorLabel6)
        Me.grpMain.Controls.Add(Me.dtpDelDate)
        Me.grpMain.Controls.Add(Me.lblMiscDate)
        Me.grpMain.Controls.Add(Me.dtpMiscDate)
        Me.grpMain.Controls.Add(Me.TeltanorLabel28)
        Me.grpMain.Controls.Add(Me.cboCommodity)
        Me.grpMain.Controls.Add(Me.lblRouting)
        Me.grpMain.Controls.Add(Me.cboRouting)
        Me.grpMain.Controls.Add(Me.TeltanorLabel26)
        Me.grpMain.Controls.Add(Me.txtFOB)
        Me.grpMain.Controls.Add(Me.TeltanorLabel25)
        Me.grpMain.Controls.Add(Me.txtTerms)
        Me.grpMain.Controls.Add(Me.TeltanorLabel27)
        Me.grpMain.Controls.Add(Me.txtProg)
        Me.grpMain.Controls.Add(Me.txtRm)
        Me.grpMain.Controls.Add(Me.txtRoom)
        Me.grpMain.Controls.Add(Me.lblMisc)
        Me.grpMain.Controls.Add(Me.txtMisc)
        Me.grpMain.Controls.Add(Me.TeltanorLabel21)
        Me.grpMain.Controls.Add(Me.txtTax)
        Me.grpMain.Controls.Add(Me.TeltanorLabel22)
        Me.grpMain.Controls.Add(Me.cboTaxSetting)
        Me.grpMain.Controls.Add(Me.lblDiscount)
        Me.grpMain.Controls.Add(Me.txtDiscount)
        Me.grpMain.Controls.Add(Me.lblPercent)
        Me.grpMain.Controls.Add(Me.TeltanorLabel41)
        Me.grpMain.Controls.Add(Me.txtShipPercent)
        Me.grpMain.Location = New System.Drawing.Point(12, 82)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(900, 262)
        Me.grpMain.TabIndex = 3
        Me.grpMain.TabStop = False
        Me.grpMain.Text = "Requisition"
        '
        'TabAddresses
        '
        Me.TabAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabAddresses.Controls.Add(Me.tabMainAdd)
        Me.TabAddresses.Controls.Add(Me.tabExtraAdd)
        Me.TabAddresses.Controls.Add(Me.tabSiteShip)
        Me.TabAddresses.Controls.Add(Me.tabBegin)
        Me.TabAddresses.Controls.Add(Me.tabEnd)
        Me.TabAddresses.Location = New System.Drawing.Point(12, 350)
        Me.TabAddresses.Name = "TabAddresses"
        Me.TabAddresses.SelectedIndex = 0
        Me.TabAddresses.Size = New System.Drawing.Size(900, 170)
        Me.TabAddresses.TabIndex = 4
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.Location = New System.Drawing.Point(8, 8)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.Text = "Vendor Address:"
        '
        'txtVenAddress
        '
        Me.txtVenAddress.Location = New System.Drawing.Point(8, 26)
        Me.txtVenAddress.Multiline = True
        Me.txtVenAddress.Name = "txtVenAddress"
        Me.txtVenAddress.ReadOnly = True
        Me.txtVenAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVenAddress.Size = New System.Drawing.Size(420, 110)
        Me.txtVenAddress.TabIndex = 0
        Me.txtVenAddress.TabStop = False
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.Location = New System.Drawing.Point(440, 8)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.Text = "Remit Address:"
        '
        'txtRemitAddress
        '
        Me.txtRemitAddress.Location = New System.Drawing.Point(440, 26)
        Me.txtRemitAddress.Multiline = True
        Me.txtRemitAddress.Name = "txtRemitAddress"
        Me.txtRemitAddress.ReadOnly = True
        Me.txtRemitAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemitAddress.Size = New System.Drawing.Size(420, 110)
        Me.txtRemitAddress.TabIndex = 1
        Me.txtRemitAddress.TabStop = False
        '
        'tsAddAddress
        '
        Me.tsAddAddress.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsAddAddress.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstAdd, Me.tsPrevAdd, Me.tsNextAdd, Me.tsLastAdd, Me.tsReturnAdd})
        Me.tsAddAddress.Location = New System.Drawing.Point(3, 3)
        Me.tsAddAddress.Name = "tsAddAddress"
        Me.tsAddAddress.Size = New System.Drawing.Size(862, 31)
        Me.tsAddAddress.TabIndex = 0
        '
        'tsFirstAdd
        '
        Me.tsFirstAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirstAdd.Name = "tsFirstAdd"
        Me.tsFirstAdd.Text = "First"
        '
        'tsPrevAdd
        '
        Me.tsPrevAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrevAdd.Name = "tsPrevAdd"
        Me.tsPrevAdd.Text = "Previous"
        '
        'tsNextAdd
        '
        Me.tsNextAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNextAdd.Name = "tsNextAdd"
        Me.tsNextAdd.Text = "Next"
        '
        'tsLastAdd
        '
        Me.tsLastAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLastAdd.Name = "tsLastAdd"
        Me.tsLastAdd.Text = "Last"
        '
        'tsReturnAdd
        '
        Me.tsReturnAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsReturnAdd.Name = "tsReturnAdd"
        Me.tsReturnAdd.Text = "Return"
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.Location = New System.Drawing.Point(8, 44)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.Text = "Address #:"
        '
        'txtAddNum
        '
        Me.txtAddNum.Location = New System.Drawing.Point(80, 41)
        Me.txtAddNum.Name = "txtAddNum"
        Me.txtAddNum.ReadOnly = True
        Me.txtAddNum.Size = New System.Drawing.Size(40, 20)
        Me.txtAddNum.TabIndex = 1
        Me.txtAddNum.TabStop = False
        '
        'txtBrowseAddress
        '
        Me.txtBrowseAddress.Location = New System.Drawing.Point(8, 66)
        Me.txtBrowseAddress.Multiline = True
        Me.txtBrowseAddress.Name = "txtBrowseAddress"
        Me.txtBrowseAddress.ReadOnly = True
        Me.txtBrowseAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBrowseAddress.Size = New System.Drawing.Size(420, 70)
        Me.txtBrowseAddress.TabIndex = 2
        Me.txtBrowseAddress.TabStop = False
        '
        'txtAltAddress
        '
        Me.txtAltAddress.Location = New System.Drawing.Point(440, 41)
        Me.txtAltAddress.Multiline = True
        Me.txtAltAddress.Name = "txtAltAddress"
        Me.txtAltAddress.ReadOnly = True
        Me.txtAltAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAltAddress.Size = New System.Drawing.Size(420, 95)
        Me.txtAltAddress.TabIndex = 3
        Me.txtAltAddress.TabStop = False
        '
        'tsShip
        '
        Me.tsShip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsShip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstShip, Me.tsPrevShip, Me.tsNextShip, Me.tsLastShip, Me.tsReturnShip})
        Me.tsShip.Location = New System.Drawing.Point(3, 3)
        Me.tsShip.Name = "tsShip"
        Me.tsShip.Size = New System.Drawing.Size(862, 31)
        Me.tsShip.TabIndex = 0
        '
        'tsFirstShip
        '
        Me.tsFirstShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirstShip.Name = "tsFirstShip"
        Me.tsFirstShip.Text = "First"
        '
        'tsPrevShip
        '
        Me.tsPrevShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrevShip.Name = "tsPrevShip"
        Me.tsPrevShip.Text = "Previous"
        '
        'tsNextShip
        '
        Me.tsNextShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNextShip.Name = "tsNextShip"
        Me.tsNextShip.Text = "Next"
        '
        'tsLastShip
        '
        Me.tsLastShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLastShip.Name = "tsLastShip"
        Me.tsLastShip.Text = "Last"
        '
        'tsReturnShip
        '
        Me.tsReturnShip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsReturnShip.Name = "tsReturnShip"
        Me.tsReturnShip.Text = "Return"
        '
        'txtShipNum
        '
        Me.txtShipNum.Location = New System.Drawing.Point(8, 41)
        Me.txtShipNum.Name = "txtShipNum"
        Me.txtShipNum.ReadOnly = True
        Me.txtShipNum.Size = New System.Drawing.Size(60, 20)
        Me.txtShipNum.TabIndex = 1
        Me.txtShipNum.TabStop = False
        '
        'txtBrowseShip
        '
        Me.txtBrowseShip.Location = New System.Drawing.Point(80, 41)
        Me.txtBrowseShip.Multiline = True
        Me.txtBrowseShip.Name = "txtBrowseShip"
        Me.txtBrowseShip.ReadOnly = True
        Me.txtBrowseShip.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBrowseShip.Size = New System.Drawing.Size(420, 95)
        Me.txtBrowseShip.TabIndex = 2
        Me.txtBrowseShip.TabStop = False
        '
        'tsBegMess
        '
        Me.tsBegMess.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsBegMess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstBeg, Me.tsPrevBeg, Me.tsNextBeg, Me.tsLastBeg, Me.tsBeg1, Me.tsBeg2, Me.tsBeg3, Me.tsBeg4, Me.tsBeg5})
        Me.tsBegMess.Location = New System.Drawing.Point(3, 3)
        Me.tsBegMess.Name = "tsBegMess"
        Me.tsBegMess.Size = New System.Drawing.Size(862, 31)
        Me.tsBegMess.TabIndex = 0
        '
        'tsFirstBeg
        '
        Me.tsFirstBeg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirstBeg.Name = "tsFirstBeg"
        Me.tsFirstBeg.Text = "First"
        '
        'tsPrevBeg
        '
        Me.tsPrevBeg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrevBeg.Name = "tsPrevBeg"
        Me.tsPrevBeg.Text = "Previous"
        '
        'tsNextBeg
        '
        Me.tsNextBeg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNextBeg.Name = "tsNextBeg"
        Me.tsNextBeg.Text = "Next"
        '
        'tsLastBeg
        '
        Me.tsLastBeg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLastBeg.Name = "tsLastBeg"
        Me.tsLastBeg.Text = "Last"
        '
        'tsBeg1
        '
        Me.tsBeg1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg1.Name = "tsBeg1"
        Me.tsBeg1.Text = "1"
        '
        'tsBeg2
        '
        Me.tsBeg2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg2.Name = "tsBeg2"
        Me.tsBeg2.Text = "2"
        '
        'tsBeg3
        '
        Me.tsBeg3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg3.Name = "tsBeg3"
        Me.tsBeg3.Text = "3"
        '
        'tsBeg4
        '
        Me.tsBeg4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg4.Name = "tsBeg4"
        Me.tsBeg4.Text = "4"
        '
        'tsBeg5
        '
        Me.tsBeg5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBeg5.Name = "tsBeg5"
        Me.tsBeg5.Text = "5"
        '
        'txtBegID
        '
        Me.txtBegID.Location = New System.Drawing.Point(8, 41)
        Me.txtBegID.Name = "txtBegID"
        Me.txtBegID.ReadOnly = True
        Me.txtBegID.Size = New System.Drawing.Size(80, 20)
        Me.txtBegID.TabIndex = 1
        Me.txtBegID.TabStop = False
        '
        'txtBegText
        '
        Me.txtBegText.Location = New System.Drawing.Point(8, 66)
        Me.txtBegText.Multiline = True
        Me.txtBegText.Name = "txtBegText"
        Me.txtBegText.ReadOnly = True
        Me.txtBegText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBegText.Size = New System.Drawing.Size(420, 70)
        Me.txtBegText.TabIndex = 2
        Me.txtBegText.TabStop = False
        '
        'TeltanorLabel30
        '
        Me.TeltanorLabel30.AutoSize = True
        Me.TeltanorLabel30.Location = New System.Drawing.Point(440, 39)
        Me.TeltanorLabel30.Name = "TeltanorLabel30"
        Me.TeltanorLabel30.Text = "Beg Message 1:"
        '
        'cboBeg1
        '
        Me.cboBeg1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg1.Location = New System.Drawing.Point(560, 36)
        Me.cboBeg1.Name = "cboBeg1"
        Me.cboBeg1.Size = New System.Drawing.Size(300, 21)
        Me.cboBeg1.TabIndex = 3
        '
        'TeltanorLabel31
        '
        Me.TeltanorLabel31.AutoSize = True
        Me.TeltanorLabel31.Location = New System.Drawing.Point(440, 60)
        Me.TeltanorLabel31.Name = "TeltanorLabel31"
        Me.TeltanorLabel31.Text = "Beg Message 2:"
        '
        'cboBeg2
        '
        Me.cboBeg2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg2.Location = New System.Drawing.Point(560, 57)
        Me.cboBeg2.Name = "cboBeg2"
        Me.cboBeg2.Size = New System.Drawing.Size(300, 21)
        Me.cboBeg2.TabIndex = 4
        '
        'TeltanorLabel32
        '
        Me.TeltanorLabel32.AutoSize = True
        Me.TeltanorLabel32.Location = New System.Drawing.Point(440, 81)
        Me.TeltanorLabel32.Name = "TeltanorLabel32"
        Me.TeltanorLabel32.Text = "Beg Message 3:"
        '
        'cboBeg3
        '
        Me.cboBeg3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg3.Location = New System.Drawing.Point(560, 78)
        Me.cboBeg3.Name = "cboBeg3"
        Me.cboBeg3.Size = New System.Drawing.Size(300, 21)
        Me.cboBeg3.TabIndex = 5
        '
        'TeltanorLabel33
        '
        Me.TeltanorLabel33.AutoSize = True
        Me.TeltanorLabel33.Location = New System.Drawing.Point(440, 102)
        Me.TeltanorLabel33.Name = "TeltanorLabel33"
        Me.TeltanorLabel33.Text = "Beg Message 4:"
        '
        'cboBeg4
        '
        Me.cboBeg4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg4.Location = New System.Drawing.Point(560, 99)
        Me.cboBeg4.Name = "cboBeg4"
        Me.cboBeg4.Size = New System.Drawing.Size(300, 21)
        Me.cboBeg4.TabIndex = 6
        '
        'TeltanorLabel34
        '
        Me.TeltanorLabel34.AutoSize = True
        Me.TeltanorLabel34.Location = New System.Drawing.Point(440, 123)
        Me.TeltanorLabel34.Name = "TeltanorLabel34"
        Me.TeltanorLabel34.Text = "Beg Message 5:"
        '
        'cboBeg5
        '
        Me.cboBeg5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeg5.Location = New System.Drawing.Point(560, 120)
        Me.cboBeg5.Name = "cboBeg5"
        Me.cboBeg5.Size = New System.Drawing.Size(300, 21)
        Me.cboBeg5.TabIndex = 7
        '
        'tsEndMess
        '
        Me.tsEndMess.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsEndMess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstEnd, Me.tsPrevEnd, Me.tsNextEnd, Me.tsLastEnd, Me.tsEnd1, Me.tsEnd2, Me.tsEnd3, Me.tsEnd4, Me.tsEnd5})
        Me.tsEndMess.Location = New System.Drawing.Point(3, 3)
        Me.tsEndMess.Name = "tsEndMess"
        Me.tsEndMess.Size = New System.Drawing.Size(862, 31)
        Me.tsEndMess.TabIndex = 0
        '
        'tsFirstEnd
        '
        Me.tsFirstEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirstEnd.Name = "tsFirstEnd"
        Me.tsFirstEnd.Text = "First"
        '
        'tsPrevEnd
        '
        Me.tsPrevEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrevEnd.Name = "tsPrevEnd"
        Me.tsPrevEnd.Text = "Previous"
        '
        'tsNextEnd
        '
        Me.tsNextEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNextEnd.Name = "tsNextEnd"
        Me.tsNextEnd.Text = "Next"
        '
        'tsLastEnd
        '
        Me.tsLastEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLastEnd.Name = "tsLastEnd"
        Me.tsLastEnd.Text = "Last"
        '
        'tsEnd1
        '
        Me.tsEnd1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd1.Name = "tsEnd1"
        Me.tsEnd1.Text = "1"
        '
        'tsEnd2
        '
        Me.tsEnd2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd2.Name = "tsEnd2"
        Me.tsEnd2.Text = "2"
        '
        'tsEnd3
        '
        Me.tsEnd3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd3.Name = "tsEnd3"
        Me.tsEnd3.Text = "3"
        '
        'tsEnd4
        '
        Me.tsEnd4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd4.Name = "tsEnd4"
        Me.tsEnd4.Text = "4"
        '
        'tsEnd5
        '
        Me.tsEnd5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnd5.Name = "tsEnd5"
        Me.tsEnd5.Text = "5"
        '
        'txtEndID
        '
        Me.txtEndID.Location = New System.Drawing.Point(8, 41)
        Me.txtEndID.Name = "txtEndID"
        Me.txtEndID.ReadOnly = True
        Me.txtEndID.Size = New System.Drawing.Size(80, 20)
        Me.txtEndID.TabIndex = 1
        Me.txtEndID.TabStop = False
        '
        'txtEndText
        '
        Me.txtEndText.Location = New System.Drawing.Point(8, 66)
        Me.txtEndText.Multiline = True
        Me.txtEndText.Name = "txtEndText"
        Me.txtEndText.ReadOnly = True
        Me.txtEndText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEndText.Size = New System.Drawing.Size(420, 70)
        Me.txtEndText.TabIndex = 2
        Me.txtEndText.TabStop = False
        '
        'TeltanorLabel39
        '
        Me.TeltanorLabel39.AutoSize = True
        Me.TeltanorLabel39.Location = New System.Drawing.Point(440, 39)
        Me.TeltanorLabel39.Name = "TeltanorLabel39"
        Me.TeltanorLabel39.Text = "End Message 1:"
        '
        'cboEnd1
        '
        Me.cboEnd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd1.Location = New System.Drawing.Point(560, 36)
        Me.cboEnd1.Name = "cboEnd1"
        Me.cboEnd1.Size = New System.Drawing.Size(300, 21)
        Me.cboEnd1.TabIndex = 3
        '
        'TeltanorLabel38
        '
        Me.TeltanorLabel38.AutoSize = True
        Me.TeltanorLabel38.Location = New System.Drawing.Point(440, 60)
        Me.TeltanorLabel38.Name = "TeltanorLabel38"
        Me.TeltanorLabel38.Text = "End Message 2:"
        '
        'cboEnd2
        '
        Me.cboEnd2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd2.Location = New System.Drawing.Point(560, 57)
        Me.cboEnd2.Name = "cboEnd2"
        Me.cboEnd2.Size = New System.Drawing.Size(300, 21)
        Me.cboEnd2.TabIndex = 4
        '
        'TeltanorLabel37
        '
        Me.TeltanorLabel37.AutoSize = True
        Me.TeltanorLabel37.Location = New System.Drawing.Point(440, 81)
        Me.TeltanorLabel37.Name = "TeltanorLabel37"
        Me.TeltanorLabel37.Text = "End Message 3:"
        '
        'cboEnd3
        '
        Me.cboEnd3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd3.Location = New System.Drawing.Point(560, 78)
        Me.cboEnd3.Name = "cboEnd3"
        Me.cboEnd3.Size = New System.Drawing.Size(300, 21)
        Me.cboEnd3.TabIndex = 5
        '
        'TeltanorLabel36
        '
        Me.TeltanorLabel36.AutoSize = True
        Me.TeltanorLabel36.Location = New System.Drawing.Point(440, 102)
        Me.TeltanorLabel36.Name = "TeltanorLabel36"
        Me.TeltanorLabel36.Text = "End Message 4:"
        '
        'cboEnd4
        '
        Me.cboEnd4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd4.Location = New System.Drawing.Point(560, 99)
        Me.cboEnd4.Name = "cboEnd4"
        Me.cboEnd4.Size = New System.Drawing.Size(300, 21)
        Me.cboEnd4.TabIndex = 6
        '
        'TeltanorLabel35
        '
        Me.TeltanorLabel35.AutoSize = True
        Me.TeltanorLabel35.Location = New System.Drawing.Point(440, 123)
        Me.TeltanorLabel35.Name = "TeltanorLabel35"
        Me.TeltanorLabel35.Text = "End Message 5:"
        '
        'cboEnd5
        '
        Me.cboEnd5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd5.Location = New System.Drawing.Point(560, 120)
        Me.cboEnd5.Name = "cboEnd5"
        Me.cboEnd5.Size = New System.Drawing.Size(300, 21)
        Me.cboEnd5.TabIndex = 7
        '
        'tabMainAdd
        '
        Me.tabMainAdd.Controls.Add(Me.TeltanorLabel8)
        Me.tabMainAdd.Controls.Add(Me.txtVenAddress)
        Me.tabMainAdd.Controls.Add(Me.TeltanorLabel1)
        Me.tabMainAdd.Controls.Add(Me.txtRemitAddress)
        Me.tabMainAdd.Location = New System.Drawing.Point(4, 22)
        Me.tabMainAdd.Name = "tabMainAdd"
        Me.tabMainAdd.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMainAdd.Size = New System.Drawing.Size(892, 144)
        Me.tabMainAdd.TabIndex = 0
        Me.tabMainAdd.Text = "Vendor"
        Me.tabMainAdd.UseVisualStyleBackColor = True
        '
        'tabExtraAdd
        '
        Me.tabExtraAdd.Controls.Add(Me.tsAddAddress)
        Me.tabExtraAdd.Controls.Add(Me.TeltanorLabel9)
        Me.tabExtraAdd.Controls.Add(Me.txtAddNum)
        Me.tabExtraAdd.Controls.Add(Me.txtBrowseAddress)
        Me.tabExtraAdd.Controls.Add(Me.txtAltAddress)
        Me.tabExtraAdd.Location = New System.Drawing.Point(4, 22)
        Me.tabExtraAdd.Name = "tabExtraAdd"
        Me.tabExtraAdd.Padding = New System.Windows.Forms.Padding(3)
        Me.tabExtraAdd.Size = New System.Drawing.Size(892, 144)
        Me.tabExtraAdd.TabIndex = 1
        Me.tabExtraAdd.Text = "Additional"
        Me.tabExtraAdd.UseVisualStyleBackColor = True
        '
        'tabSiteShip
        '
        Me.tabSiteShip.Controls.Add(Me.tsShip)
        Me.tabSiteShip.Controls.Add(Me.txtShipNum)
        Me.tabSiteShip.Controls.Add(Me.txtBrowseShip)
        Me.tabSiteShip.Location = New System.Drawing.Point(4, 22)
        Me.tabSiteShip.Name = "tabSiteShip"
        Me.tabSiteShip.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSiteShip.Size = New System.Drawing.Size(892, 144)
        Me.tabSiteShip.TabIndex = 2
        Me.tabSiteShip.Text = "Ship To Locations"
        Me.tabSiteShip.UseVisualStyleBackColor = True
        '
        'tabBegin
        '
        Me.tabBegin.Controls.Add(Me.tsBegMess)
        Me.tabBegin.Controls.Add(Me.txtBegID)
        Me.tabBegin.Controls.Add(Me.txtBegText)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel30)
        Me.tabBegin.Controls.Add(Me.cboBeg1)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel31)
        Me.tabBegin.Controls.Add(Me.cboBeg2)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel32)
        Me.tabBegin.Controls.Add(Me.cboBeg3)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel33)
        Me.tabBegin.Controls.Add(Me.cboBeg4)
        Me.tabBegin.Controls.Add(Me.TeltanorLabel34)
        Me.tabBegin.Controls.Add(Me.cboBeg5)
        Me.tabBegin.Location = New System.Drawing.Point(4, 22)
        Me.tabBegin.Name = "tabBegin"
        Me.tabBegin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBegin.Size = New System.Drawing.Size(892, 144)
        Me.tabBegin.TabIndex = 3
        Me.tabBegin.Text = "Beg Message"
        Me.tabBegin.UseVisualStyleBackColor = True
        '
        'tabEnd
        '
        Me.tabEnd.Controls.Add(Me.tsEndMess)
        Me.tabEnd.Controls.Add(Me.txtEndID)
        Me.tabEnd.Controls.Add(Me.txtEndText)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel39)
        Me.tabEnd.Controls.Add(Me.cboEnd1)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel38)
        Me.tabEnd.Controls.Add(Me.cboEnd2)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel37)
        Me.tabEnd.Controls.Add(Me.cboEnd3)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel36)
        Me.tabEnd.Controls.Add(Me.cboEnd4)
        Me.tabEnd.Controls.Add(Me.TeltanorLabel35)
        Me.tabEnd.Controls.Add(Me.cboEnd5)
        Me.tabEnd.Location = New System.Drawing.Point(4, 22)
        Me.tabEnd.Name = "tabEnd"
        Me.tabEnd.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEnd.Size = New System.Drawing.Size(892, 144)
        Me.tabEnd.TabIndex = 4
        Me.tabEnd.Text = "End Message"
        Me.tabEnd.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.grdMain)
        Me.GroupBox1.Controls.Add(Me.tsGrid)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 526)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(900, 190)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Accounts"
        '
        'tsGrid
        '
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddRow, Me.tsbDeleteRow})
        Me.tsGrid.Location = New System.Drawing.Point(3, 16)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(894, 25)
        Me.tsGrid.TabIndex = 1
        '
        'tsbAddRow
        '
        Me.tsbAddRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddRow.Name = "tsbAddRow"
        Me.tsbAddRow.Text = "Add Row"
        '
        'tsbDeleteRow
        '
        Me.tsbDeleteRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteRow.Name = "tsbDeleteRow"
        Me.tsbDeleteRow.Text = "Delete Row"
        '
        'grdMain
        '
        Me.grdMain.AllowUserToAddRows = False
        Me.grdMain.AllowUserToDeleteRows = False
        Me.grdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMain.Location = New System.Drawing.Point(3, 44)
        Me.grdMain.MultiSelect = False
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Size = New System.Drawing.Size(894, 143)
        Me.grdMain.TabIndex = 0
        '
        'inpMain
        '
        Me.inpMain.Location = New System.Drawing.Point(900, 710)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 6
        Me.inpMain.Visible = False
        '
        'tmrGridAcctFocus
        '
        Me.tmrGridAcctFocus.Interval = 100
        '
        'frmRQInspect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 723)
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TabAddresses)
        Me.Controls.Add(Me.grpMain)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmRQInspect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Requisition Entry"
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tsEndMess.ResumeLayout(False)
        Me.tsEndMess.PerformLayout()
        Me.tsBegMess.ResumeLayout(False)
        Me.tsBegMess.PerformLayout()
        Me.tsShip.ResumeLayout(False)
        Me.tsShip.PerformLayout()
        Me.tsAddAddress.ResumeLayout(False)
        Me.tsAddAddress.PerformLayout()
        Me.tabEnd.ResumeLayout(False)
        Me.tabEnd.PerformLayout()
        Me.tabBegin.ResumeLayout(False)
        Me.tabBegin.PerformLayout()
        Me.tabSiteShip.ResumeLayout(False)
        Me.tabSiteShip.PerformLayout()
        Me.tabExtraAdd.ResumeLayout(False)
        Me.tabExtraAdd.PerformLayout()
        Me.tabMainAdd.ResumeLayout(False)
        Me.tabMainAdd.PerformLayout()
        Me.TabAddresses.ResumeLayout(False)
        Me.TabAddresses.PerformLayout()
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
