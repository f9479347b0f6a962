Partial Class frmPOInspect
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOInspect))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOverridePassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtend = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeletePO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReturnAddr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOUnCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMassSynch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGridOutput = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslPrinted = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslDatePaid = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslChangeOrder = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslAudit = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveAndReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.tsbExtend = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeletePO = New System.Windows.Forms.ToolStripButton()
        Me.tsbChangeOrder = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbPOQuickView = New System.Windows.Forms.ToolStripButton()
        Me.tsbPDFMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNotes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MnuPONote = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRQNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPMNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.lnkAttachments = New System.Windows.Forms.LinkLabel()
        Me.cboAddressNum = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.btnVendorLookup = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.dtpPODate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.txtDatePaid = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOType = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblDatePaid = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboPOType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboStatus = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtVendor = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.grpReq = New System.Windows.Forms.GroupBox()
        Me.txtSubmittedBy = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel24 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtShipToAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtShipToNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel29 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel30 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tabExtraAdd = New System.Windows.Forms.TabPage()
        Me.txtAddNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.tsAddAddress = New System.Windows.Forms.ToolStrip()
        Me.tsFirstAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsPrevAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsNextAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsLastAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsReturnAdd = New System.Windows.Forms.ToolStripButton()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtBrowseAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtAltAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.tabMainAdd = New System.Windows.Forms.TabPage()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRemitAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVenAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TabAddresses = New System.Windows.Forms.TabControl()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tsGrid = New System.Windows.Forms.ToolStrip()
        Me.tsbDeleteRow = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddAccount = New System.Windows.Forms.ToolStripButton()
        Me.tsbChangeAccount = New System.Windows.Forms.ToolStripButton()
        Me.TeltanorPanel1 = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.TeltanorLabel18 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtTotalPO = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.lblconflict = New System.Windows.Forms.Label()
        Me.mnuMain.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.grpReq.SuspendLayout()
        Me.tabExtraAdd.SuspendLayout()
        Me.tsAddAddress.SuspendLayout()
        Me.tabMainAdd.SuspendLayout()
        Me.TabAddresses.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        Me.TeltanorPanel1.SuspendLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(311, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.HelpToolStripMenuItem})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(817, 24)
        Me.mnuMain.TabIndex = 53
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
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveAndReturn, Me.mnuSave, Me.ToolStripSeparator3, Me.mnuOverridePassword, Me.mnuChange, Me.mnuExtend, Me.mnuChangeOrder, Me.mnuDeletePO, Me.mnuInspect, Me.mnuDeleteRow, Me.mnuAddAccount, Me.mnuChangeAccount, Me.mnuReturnAddr, Me.mnuPOCopy, Me.mnuPOUnCopy, Me.mnuMassSynch, Me.ToolStripSeparator2, Me.mnuGridOutput, Me.mnuPrint, Me.ToolStripSeparator7, Me.tsmPDFMenu, Me.mnuPOQuickView, Me.mnuPOQuickViewSettings, Me.mnuClearPOQuickViewSettings, Me.ToolStripMenuItem2, Me.mnuFirst, Me.mnuPrevious, Me.mnuNext, Me.mnuLast})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuSaveAndReturn
        '
        Me.mnuSaveAndReturn.Name = "mnuSaveAndReturn"
        Me.mnuSaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuSaveAndReturn.Size = New System.Drawing.Size(311, 22)
        Me.mnuSaveAndReturn.Text = "Save and Return"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSave.Size = New System.Drawing.Size(311, 22)
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save this Form"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(308, 6)
        '
        'mnuOverridePassword
        '
        Me.mnuOverridePassword.Name = "mnuOverridePassword"
        Me.mnuOverridePassword.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuOverridePassword.Size = New System.Drawing.Size(311, 22)
        Me.mnuOverridePassword.Text = "Set Override Password"
        '
        'mnuChange
        '
        Me.mnuChange.Name = "mnuChange"
        Me.mnuChange.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuChange.Size = New System.Drawing.Size(311, 22)
        Me.mnuChange.Text = "Change Purchase Order"
        '
        'mnuExtend
        '
        Me.mnuExtend.Name = "mnuExtend"
        Me.mnuExtend.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuExtend.Size = New System.Drawing.Size(311, 22)
        Me.mnuExtend.Text = "Extend Purchase Order"
        '
        'mnuChangeOrder
        '
        Me.mnuChangeOrder.Name = "mnuChangeOrder"
        Me.mnuChangeOrder.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnuChangeOrder.Size = New System.Drawing.Size(311, 22)
        Me.mnuChangeOrder.Text = "Change Order"
        '
        'mnuDeletePO
        '
        Me.mnuDeletePO.Name = "mnuDeletePO"
        Me.mnuDeletePO.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuDeletePO.Size = New System.Drawing.Size(311, 22)
        Me.mnuDeletePO.Text = "Delete Purchase Order"
        '
        'mnuInspect
        '
        Me.mnuInspect.Name = "mnuInspect"
        Me.mnuInspect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuInspect.Size = New System.Drawing.Size(311, 22)
        Me.mnuInspect.Text = "Inspect Purchase Order"
        '
        'mnuDeleteRow
        '
        Me.mnuDeleteRow.Name = "mnuDeleteRow"
        Me.mnuDeleteRow.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuDeleteRow.Size = New System.Drawing.Size(311, 22)
        Me.mnuDeleteRow.Text = "Delete Row"
        '
        'mnuAddAccount
        '
        Me.mnuAddAccount.Name = "mnuAddAccount"
        Me.mnuAddAccount.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuAddAccount.Size = New System.Drawing.Size(311, 22)
        Me.mnuAddAccount.Text = "Add Account"
        '
        'mnuChangeAccount
        '
        Me.mnuChangeAccount.Name = "mnuChangeAccount"
        Me.mnuChangeAccount.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuChangeAccount.Size = New System.Drawing.Size(311, 22)
        Me.mnuChangeAccount.Text = "Change Account"
        '
        'mnuReturnAddr
        '
        Me.mnuReturnAddr.Name = "mnuReturnAddr"
        Me.mnuReturnAddr.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuReturnAddr.Size = New System.Drawing.Size(311, 22)
        Me.mnuReturnAddr.Text = "Return Additional Address"
        '
        'mnuPOCopy
        '
        Me.mnuPOCopy.Name = "mnuPOCopy"
        Me.mnuPOCopy.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuPOCopy.Size = New System.Drawing.Size(311, 22)
        Me.mnuPOCopy.Text = "PO/Req Xyr Synchronize"
        '
        'mnuPOUnCopy
        '
        Me.mnuPOUnCopy.Name = "mnuPOUnCopy"
        Me.mnuPOUnCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuPOUnCopy.Size = New System.Drawing.Size(311, 22)
        Me.mnuPOUnCopy.Text = "PO/Req Xyr Remove Synchronization"
        '
        'mnuMassSynch
        '
        Me.mnuMassSynch.Name = "mnuMassSynch"
        Me.mnuMassSynch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuMassSynch.Size = New System.Drawing.Size(311, 22)
        Me.mnuMassSynch.Text = "PO/Req Xyr Mass Synchronization"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(308, 6)
        '
        'mnuGridOutput
        '
        Me.mnuGridOutput.Name = "mnuGridOutput"
        Me.mnuGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuGridOutput.Size = New System.Drawing.Size(311, 22)
        Me.mnuGridOutput.Text = "Grid Output"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(308, 6)
        '
        'tsmPDFMenu
        '
        Me.tsmPDFMenu.Name = "tsmPDFMenu"
        Me.tsmPDFMenu.Size = New System.Drawing.Size(311, 22)
        Me.tsmPDFMenu.Text = "View PDF Files"
        '
        'mnuPOQuickView
        '
        Me.mnuPOQuickView.Name = "mnuPOQuickView"
        Me.mnuPOQuickView.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuPOQuickView.Size = New System.Drawing.Size(311, 22)
        Me.mnuPOQuickView.Text = "PO Quick View"
        '
        'mnuPOQuickViewSettings
        '
        Me.mnuPOQuickViewSettings.Name = "mnuPOQuickViewSettings"
        Me.mnuPOQuickViewSettings.Size = New System.Drawing.Size(311, 22)
        Me.mnuPOQuickViewSettings.Text = "PO Quick View Settings"
        '
        'mnuClearPOQuickViewSettings
        '
        Me.mnuClearPOQuickViewSettings.Name = "mnuClearPOQuickViewSettings"
        Me.mnuClearPOQuickViewSettings.Size = New System.Drawing.Size(311, 22)
        Me.mnuClearPOQuickViewSettings.Text = "Clear PO Quick View Settings"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(308, 6)
        '
        'mnuFirst
        '
        Me.mnuFirst.Name = "mnuFirst"
        Me.mnuFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuFirst.Size = New System.Drawing.Size(311, 22)
        Me.mnuFirst.Text = "First"
        Me.mnuFirst.ToolTipText = "First Employee"
        '
        'mnuPrevious
        '
        Me.mnuPrevious.AutoToolTip = True
        Me.mnuPrevious.Name = "mnuPrevious"
        Me.mnuPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuPrevious.Size = New System.Drawing.Size(311, 22)
        Me.mnuPrevious.Text = "Previous"
        '
        'mnuNext
        '
        Me.mnuNext.AutoToolTip = True
        Me.mnuNext.Name = "mnuNext"
        Me.mnuNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuNext.Size = New System.Drawing.Size(311, 22)
        Me.mnuNext.Text = "Next"
        '
        'mnuLast
        '
        Me.mnuLast.AutoToolTip = True
        Me.mnuLast.Name = "mnuLast"
        Me.mnuLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuLast.Size = New System.Drawing.Size(311, 22)
        Me.mnuLast.Text = "Last"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTELTANORManual, Me.mnuAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'tsmTELTANORManual
        '
        Me.tsmTELTANORManual.Name = "tsmTELTANORManual"
        Me.tsmTELTANORManual.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsmTELTANORManual.Size = New System.Drawing.Size(322, 22)
        Me.tsmTELTANORManual.Text = "IXSARIX Accounts Payable/Purchasing Manual"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuAbout.Size = New System.Drawing.Size(322, 22)
        Me.mnuAbout.Text = "About"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(23, 28)
        Me.tsbLast.Text = "ToolStripButton4"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(23, 28)
        Me.tsbNext.Text = "ToolStripButton3"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(23, 28)
        '
        'ssStatus
        '
        Me.ssStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus, Me.tslPrinted, Me.tslDatePaid, Me.tslChangeOrder, Me.tslAudit})
        Me.ssStatus.Location = New System.Drawing.Point(0, 55)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(817, 22)
        Me.ssStatus.TabIndex = 56
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(491, 17)
        Me.tslStatus.Spring = True
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'tslDatePaid
        '
        Me.tslDatePaid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tslDatePaid.ForeColor = System.Drawing.Color.Blue
        Me.tslDatePaid.IsLink = True
        Me.tslDatePaid.Name = "tslDatePaid"
        Me.tslDatePaid.Size = New System.Drawing.Size(64, 17)
        Me.tslDatePaid.Text = "Date Paid:"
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
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(23, 28)
        Me.tsbFirst.ToolTipText = "First Record"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 31)
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveAndReturn, Me.tsbSave, Me.ToolStripSeparator1, Me.tsbChange, Me.tsbExtend, Me.tsbDeletePO, Me.tsbChangeOrder, Me.tsbInspect, Me.tsbClose, Me.ToolStripSeparator4, Me.tsbGridOutput, Me.tsbPrintScreen, Me.tsbPOQuickView, Me.tsbPDFMenu, Me.ToolStripSeparator5, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator6, Me.tsbNotes})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(817, 31)
        Me.tsMain.TabIndex = 54
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbSaveAndReturn
        '
        Me.tsbSaveAndReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndReturn.Name = "tsbSaveAndReturn"
        Me.tsbSaveAndReturn.Size = New System.Drawing.Size(96, 28)
        Me.tsbSaveAndReturn.Text = "Save and Return"
        '
        'tsbSave
        '
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(35, 28)
        Me.tsbSave.Text = "Save"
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
        Me.tsbChange.Size = New System.Drawing.Size(52, 28)
        Me.tsbChange.Text = "Change"
        '
        'tsbExtend
        '
        Me.tsbExtend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExtend.Name = "tsbExtend"
        Me.tsbExtend.Size = New System.Drawing.Size(47, 28)
        Me.tsbExtend.Text = "Extend"
        '
        'tsbDeletePO
        '
        Me.tsbDeletePO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeletePO.Name = "tsbDeletePO"
        Me.tsbDeletePO.Size = New System.Drawing.Size(63, 28)
        Me.tsbDeletePO.Text = "Delete PO"
        '
        'tsbChangeOrder
        '
        Me.tsbChangeOrder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChangeOrder.Name = "tsbChangeOrder"
        Me.tsbChangeOrder.Size = New System.Drawing.Size(85, 28)
        Me.tsbChangeOrder.Text = "Change Order"
        '
        'tsbInspect
        '
        Me.tsbInspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInspect.Name = "tsbInspect"
        Me.tsbInspect.Size = New System.Drawing.Size(23, 28)
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(23, 28)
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
        Me.tsbGridOutput.Size = New System.Drawing.Size(23, 28)
        Me.tsbGridOutput.ToolTipText = "Print Screen [F11]"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'tsbPOQuickView
        '
        Me.tsbPOQuickView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPOQuickView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPOQuickView.Name = "tsbPOQuickView"
        Me.tsbPOQuickView.Size = New System.Drawing.Size(23, 28)
        Me.tsbPOQuickView.Text = "ToolStripButton4"
        '
        'tsbPDFMenu
        '
        Me.tsbPDFMenu.Image = CType(resources.GetObject("tsbPDFMenu.Image"), System.Drawing.Image)
        Me.tsbPDFMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPDFMenu.Name = "tsbPDFMenu"
        Me.tsbPDFMenu.Size = New System.Drawing.Size(37, 28)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
        '
        'tsbNotes
        '
        Me.tsbNotes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuPONote, Me.MnuRQNote, Me.MnuPMNote})
        Me.tsbNotes.Image = CType(resources.GetObject("tsbNotes.Image"), System.Drawing.Image)
        Me.tsbNotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNotes.Name = "tsbNotes"
        Me.tsbNotes.Size = New System.Drawing.Size(75, 28)
        Me.tsbNotes.Text = "Notes"
        '
        'MnuPONote
        '
        Me.MnuPONote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MnuPONote.Name = "MnuPONote"
        Me.MnuPONote.Size = New System.Drawing.Size(121, 22)
        Me.MnuPONote.Text = "PO Note"
        '
        'MnuRQNote
        '
        Me.MnuRQNote.Name = "MnuRQNote"
        Me.MnuRQNote.Size = New System.Drawing.Size(121, 22)
        Me.MnuRQNote.Text = "RQ Note"
        '
        'MnuPMNote
        '
        Me.MnuPMNote.Name = "MnuPMNote"
        Me.MnuPMNote.Size = New System.Drawing.Size(121, 22)
        Me.MnuPMNote.Text = "PM Note"
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.lnkAttachments)
        Me.grpMain.Controls.Add(Me.cboAddressNum)
        Me.grpMain.Controls.Add(Me.btnVendorLookup)
        Me.grpMain.Controls.Add(Me.dtpPODate)
        Me.grpMain.Controls.Add(Me.txtDatePaid)
        Me.grpMain.Controls.Add(Me.txtPOType)
        Me.grpMain.Controls.Add(Me.txtPONumber)
        Me.grpMain.Controls.Add(Me.TeltanorLabel7)
        Me.grpMain.Controls.Add(Me.lblDatePaid)
        Me.grpMain.Controls.Add(Me.cboPOType)
        Me.grpMain.Controls.Add(Me.cboStatus)
        Me.grpMain.Controls.Add(Me.TeltanorLabel5)
        Me.grpMain.Controls.Add(Me.TeltanorLabel4)
        Me.grpMain.Controls.Add(Me.TeltanorLabel6)
        Me.grpMain.Controls.Add(Me.txtVendor)
        Me.grpMain.Controls.Add(Me.TeltanorLabel3)
        Me.grpMain.Controls.Add(Me.txtDescription)
        Me.grpMain.Controls.Add(Me.TeltanorLabel2)
        Me.grpMain.Controls.Add(Me.lblPONum)
        Me.grpMain.Location = New System.Drawing.Point(26, 99)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(339, 185)
        Me.grpMain.TabIndex = 0
        Me.grpMain.TabStop = False
        Me.grpMain.Text = "Purchase Order"
        '
        'lnkAttachments
        '
        Me.lnkAttachments.AutoSize = True
        Me.lnkAttachments.Location = New System.Drawing.Point(153, 22)
        Me.lnkAttachments.Name = "lnkAttachments"
        Me.lnkAttachments.Size = New System.Drawing.Size(59, 13)
        Me.lnkAttachments.TabIndex = 27
        Me.lnkAttachments.TabStop = True
        Me.lnkAttachments.Text = "LinkLabel1"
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
        Me.cboAddressNum.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAddressNum.HasAssociateLabel = False
        Me.cboAddressNum.IsMasterFile = False
        Me.cboAddressNum.Location = New System.Drawing.Point(200, 124)
        Me.cboAddressNum.Name = "cboAddressNum"
        Me.cboAddressNum.Size = New System.Drawing.Size(41, 21)
        Me.cboAddressNum.TabIndex = 7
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
        Me.btnVendorLookup.Location = New System.Drawing.Point(99, 123)
        Me.btnVendorLookup.Name = "btnVendorLookup"
        Me.btnVendorLookup.Size = New System.Drawing.Size(24, 24)
        Me.btnVendorLookup.TabIndex = 5
        Me.btnVendorLookup.UseVisualStyleBackColor = True
        '
        'dtpPODate
        '
        Me.dtpPODate.AssociateLabel = Nothing
        Me.dtpPODate.AssociateLabelAutoSize = False
        Me.dtpPODate.AssociateLabelHighlightOnFocus = False
        Me.dtpPODate.AssociateLabelPadding = 0
        Me.dtpPODate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.dtpPODate.AssociateLabelText = Nothing
        Me.dtpPODate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpPODate.ChangeBackColorOnFocus = True
        Me.dtpPODate.CustomFormat = "MM/dd/yyyy"
        Me.dtpPODate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.ToBlank
        Me.dtpPODate.DateOnScreen = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.dtpPODate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.USFormat
        Me.dtpPODate.Editable = True
        Me.dtpPODate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPODate.HasAssociateLabel = False
        Me.dtpPODate.Location = New System.Drawing.Point(99, 71)
        Me.dtpPODate.Name = "dtpPODate"
        Me.dtpPODate.Size = New System.Drawing.Size(84, 20)
        Me.dtpPODate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.dtpPODate.TabIndex = 2
        Me.dtpPODate.TabStop = False
        Me.dtpPODate.Value = New Date(2023, 10, 13, 0, 0, 0, 0)
        '
        'txtDatePaid
        '
        Me.txtDatePaid.AllowNegativeNumbers = False
        Me.txtDatePaid.AssociateLabel = Nothing
        Me.txtDatePaid.AssociateLabelAutoSize = False
        Me.txtDatePaid.AssociateLabelHighlightOnFocus = False
        Me.txtDatePaid.AssociateLabelPadding = 0
        Me.txtDatePaid.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtDatePaid.AssociateLabelText = Nothing
        Me.txtDatePaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDatePaid.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDatePaid.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDatePaid.ChangeBackColorOnFocus = True
        Me.txtDatePaid.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.DateSpec
        Me.txtDatePaid.Editable = False
        Me.txtDatePaid.EnforceLowerCase = False
        Me.txtDatePaid.EnforceNormalCase = False
        Me.txtDatePaid.EnforceUpperCase = False
        Me.txtDatePaid.HasAssociateLabel = False
        Me.txtDatePaid.Location = New System.Drawing.Point(257, 72)
        Me.txtDatePaid.MaxLength = 6
        Me.txtDatePaid.MoneyPrecision = 2
        Me.txtDatePaid.Name = "txtDatePaid"
        Me.txtDatePaid.ReadOnly = True
        Me.txtDatePaid.Size = New System.Drawing.Size(76, 20)
        Me.txtDatePaid.StripTabsAndNewlinesFromClipboardText = False
        Me.txtDatePaid.StripTabsFromClipboardText = True
        Me.txtDatePaid.TabIndex = 3
        Me.txtDatePaid.TabStop = False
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
        Me.txtPOType.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtPOType.Editable = True
        Me.txtPOType.EnforceLowerCase = False
        Me.txtPOType.EnforceNormalCase = False
        Me.txtPOType.EnforceUpperCase = False
        Me.txtPOType.HasAssociateLabel = False
        Me.txtPOType.Location = New System.Drawing.Point(99, 150)
        Me.txtPOType.MaxLength = 2
        Me.txtPOType.MoneyPrecision = 2
        Me.txtPOType.Name = "txtPOType"
        Me.txtPOType.Size = New System.Drawing.Size(33, 20)
        Me.txtPOType.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOType.StripTabsFromClipboardText = True
        Me.txtPOType.TabIndex = 8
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
        Me.txtPONumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPONumber.ChangeBackColorOnFocus = True
        Me.txtPONumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.DateSpec
        Me.txtPONumber.Editable = True
        Me.txtPONumber.EnforceLowerCase = False
        Me.txtPONumber.EnforceNormalCase = False
        Me.txtPONumber.EnforceUpperCase = False
        Me.txtPONumber.HasAssociateLabel = False
        Me.txtPONumber.Location = New System.Drawing.Point(99, 19)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.MoneyPrecision = 2
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(48, 20)
        Me.txtPONumber.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPONumber.StripTabsFromClipboardText = True
        Me.txtPONumber.TabIndex = 0
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(40, 153)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel7.TabIndex = 14
        Me.TeltanorLabel7.Text = "PO Type:"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'lblDatePaid
        '
        Me.lblDatePaid.AutoSize = True
        Me.lblDatePaid.BorderColor = System.Drawing.Color.Blue
        Me.lblDatePaid.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDatePaid.BorderWidth = 1.3!
        Me.lblDatePaid.Location = New System.Drawing.Point(194, 75)
        Me.lblDatePaid.Name = "lblDatePaid"
        Me.lblDatePaid.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDatePaid.Size = New System.Drawing.Size(57, 13)
        Me.lblDatePaid.TabIndex = 19
        Me.lblDatePaid.Text = "Date Paid:"
        Me.lblDatePaid.WillDrawBorder = True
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
        Me.cboPOType.Editable = True
        Me.cboPOType.FormattingEnabled = True
        Me.cboPOType.GrowOnGotFocus = False
        Me.cboPOType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboPOType.HasAssociateLabel = False
        Me.cboPOType.IsMasterFile = False
        Me.cboPOType.Location = New System.Drawing.Point(98, 150)
        Me.cboPOType.Name = "cboPOType"
        Me.cboPOType.Size = New System.Drawing.Size(235, 21)
        Me.cboPOType.TabIndex = 9
        '
        'cboStatus
        '
        Me.cboStatus.AssociateLabel = Nothing
        Me.cboStatus.AssociateLabelAutoSize = False
        Me.cboStatus.AssociateLabelHighlightOnFocus = False
        Me.cboStatus.AssociateLabelPadding = 0
        Me.cboStatus.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboStatus.AssociateLabelText = Nothing
        Me.cboStatus.BackColor = System.Drawing.Color.White
        Me.cboStatus.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboStatus.Editable = True
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.GrowOnGotFocus = False
        Me.cboStatus.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboStatus.HasAssociateLabel = False
        Me.cboStatus.IsMasterFile = False
        Me.cboStatus.Location = New System.Drawing.Point(99, 97)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(66, 21)
        Me.cboStatus.TabIndex = 4
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(182, 127)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(12, 13)
        Me.TeltanorLabel5.TabIndex = 10
        Me.TeltanorLabel5.Text = "/"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(48, 127)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(44, 13)
        Me.TeltanorLabel4.TabIndex = 8
        Me.TeltanorLabel4.Text = "Vendor:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(54, 100)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(40, 13)
        Me.TeltanorLabel6.TabIndex = 12
        Me.TeltanorLabel6.Text = "Status:"
        Me.TeltanorLabel6.WillDrawBorder = True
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
        Me.txtVendor.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.DateSpec
        Me.txtVendor.Editable = True
        Me.txtVendor.EnforceLowerCase = False
        Me.txtVendor.EnforceNormalCase = False
        Me.txtVendor.EnforceUpperCase = False
        Me.txtVendor.HasAssociateLabel = False
        Me.txtVendor.Location = New System.Drawing.Point(129, 124)
        Me.txtVendor.MaxLength = 6
        Me.txtVendor.MoneyPrecision = 2
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.Size = New System.Drawing.Size(47, 20)
        Me.txtVendor.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendor.StripTabsFromClipboardText = True
        Me.txtVendor.TabIndex = 6
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(60, 75)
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
        Me.txtDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtDescription.Editable = True
        Me.txtDescription.EnforceLowerCase = False
        Me.txtDescription.EnforceNormalCase = False
        Me.txtDescription.EnforceUpperCase = False
        Me.txtDescription.HasAssociateLabel = False
        Me.txtDescription.Location = New System.Drawing.Point(99, 45)
        Me.txtDescription.MaxLength = 30
        Me.txtDescription.MoneyPrecision = 2
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(234, 20)
        Me.txtDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.txtDescription.StripTabsFromClipboardText = True
        Me.txtDescription.TabIndex = 1
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(29, 49)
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
        Me.lblPONum.Location = New System.Drawing.Point(10, 22)
        Me.lblPONum.Name = "lblPONum"
        Me.lblPONum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPONum.Size = New System.Drawing.Size(84, 13)
        Me.lblPONum.TabIndex = 1
        Me.lblPONum.Text = "Purchase Order:"
        Me.lblPONum.WillDrawBorder = True
        '
        'grpReq
        '
        Me.grpReq.Controls.Add(Me.txtSubmittedBy)
        Me.grpReq.Controls.Add(Me.TeltanorLabel24)
        Me.grpReq.Controls.Add(Me.txtShipToAddress)
        Me.grpReq.Controls.Add(Me.txtReqNum)
        Me.grpReq.Controls.Add(Me.txtShipToNum)
        Me.grpReq.Controls.Add(Me.TeltanorLabel29)
        Me.grpReq.Controls.Add(Me.TeltanorLabel30)
        Me.grpReq.Location = New System.Drawing.Point(379, 99)
        Me.grpReq.Name = "grpReq"
        Me.grpReq.Size = New System.Drawing.Size(413, 185)
        Me.grpReq.TabIndex = 1
        Me.grpReq.TabStop = False
        Me.grpReq.Text = "Requisition"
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
        Me.txtSubmittedBy.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSubmittedBy.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSubmittedBy.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSubmittedBy.ChangeBackColorOnFocus = True
        Me.txtSubmittedBy.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtSubmittedBy.Editable = False
        Me.txtSubmittedBy.EnforceLowerCase = False
        Me.txtSubmittedBy.EnforceNormalCase = False
        Me.txtSubmittedBy.EnforceUpperCase = False
        Me.txtSubmittedBy.HasAssociateLabel = False
        Me.txtSubmittedBy.Location = New System.Drawing.Point(98, 42)
        Me.txtSubmittedBy.MaxLength = 30
        Me.txtSubmittedBy.MoneyPrecision = 2
        Me.txtSubmittedBy.Name = "txtSubmittedBy"
        Me.txtSubmittedBy.ReadOnly = True
        Me.txtSubmittedBy.Size = New System.Drawing.Size(234, 20)
        Me.txtSubmittedBy.StripTabsAndNewlinesFromClipboardText = False
        Me.txtSubmittedBy.StripTabsFromClipboardText = True
        Me.txtSubmittedBy.TabIndex = 1
        Me.txtSubmittedBy.TabStop = False
        '
        'TeltanorLabel24
        '
        Me.TeltanorLabel24.AutoSize = True
        Me.TeltanorLabel24.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel24.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel24.BorderWidth = 1.3!
        Me.TeltanorLabel24.Location = New System.Drawing.Point(21, 45)
        Me.TeltanorLabel24.Name = "TeltanorLabel24"
        Me.TeltanorLabel24.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel24.Size = New System.Drawing.Size(71, 13)
        Me.TeltanorLabel24.TabIndex = 6
        Me.TeltanorLabel24.Text = "Submitted by:"
        Me.TeltanorLabel24.WillDrawBorder = True
        '
        'txtShipToAddress
        '
        Me.txtShipToAddress.AllowNegativeNumbers = False
        Me.txtShipToAddress.AssociateLabel = Nothing
        Me.txtShipToAddress.AssociateLabelAutoSize = False
        Me.txtShipToAddress.AssociateLabelHighlightOnFocus = False
        Me.txtShipToAddress.AssociateLabelPadding = 0
        Me.txtShipToAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtShipToAddress.AssociateLabelText = Nothing
        Me.txtShipToAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipToAddress.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtShipToAddress.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipToAddress.ChangeBackColorOnFocus = True
        Me.txtShipToAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtShipToAddress.Editable = False
        Me.txtShipToAddress.EnforceLowerCase = False
        Me.txtShipToAddress.EnforceNormalCase = False
        Me.txtShipToAddress.EnforceUpperCase = False
        Me.txtShipToAddress.HasAssociateLabel = False
        Me.txtShipToAddress.Location = New System.Drawing.Point(98, 68)
        Me.txtShipToAddress.MoneyPrecision = 2
        Me.txtShipToAddress.Multiline = True
        Me.txtShipToAddress.Name = "txtShipToAddress"
        Me.txtShipToAddress.ReadOnly = True
        Me.txtShipToAddress.Size = New System.Drawing.Size(303, 111)
        Me.txtShipToAddress.StripTabsAndNewlinesFromClipboardText = False
        Me.txtShipToAddress.StripTabsFromClipboardText = True
        Me.txtShipToAddress.TabIndex = 3
        Me.txtShipToAddress.TabStop = False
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
        Me.txtReqNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNum.ChangeBackColorOnFocus = True
        Me.txtReqNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.DateSpec
        Me.txtReqNum.Editable = False
        Me.txtReqNum.EnforceLowerCase = False
        Me.txtReqNum.EnforceNormalCase = False
        Me.txtReqNum.EnforceUpperCase = False
        Me.txtReqNum.HasAssociateLabel = False
        Me.txtReqNum.Location = New System.Drawing.Point(98, 16)
        Me.txtReqNum.MaxLength = 6
        Me.txtReqNum.MoneyPrecision = 2
        Me.txtReqNum.Name = "txtReqNum"
        Me.txtReqNum.ReadOnly = True
        Me.txtReqNum.Size = New System.Drawing.Size(48, 20)
        Me.txtReqNum.StripTabsAndNewlinesFromClipboardText = False
        Me.txtReqNum.StripTabsFromClipboardText = True
        Me.txtReqNum.TabIndex = 0
        Me.txtReqNum.TabStop = False
        '
        'txtShipToNum
        '
        Me.txtShipToNum.AllowNegativeNumbers = False
        Me.txtShipToNum.AssociateLabel = Nothing
        Me.txtShipToNum.AssociateLabelAutoSize = False
        Me.txtShipToNum.AssociateLabelHighlightOnFocus = False
        Me.txtShipToNum.AssociateLabelPadding = 0
        Me.txtShipToNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtShipToNum.AssociateLabelText = Nothing
        Me.txtShipToNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipToNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtShipToNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtShipToNum.ChangeBackColorOnFocus = True
        Me.txtShipToNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtShipToNum.Editable = False
        Me.txtShipToNum.EnforceLowerCase = False
        Me.txtShipToNum.EnforceNormalCase = False
        Me.txtShipToNum.EnforceUpperCase = False
        Me.txtShipToNum.HasAssociateLabel = False
        Me.txtShipToNum.Location = New System.Drawing.Point(56, 68)
        Me.txtShipToNum.MaxLength = 4
        Me.txtShipToNum.MoneyPrecision = 2
        Me.txtShipToNum.Name = "txtShipToNum"
        Me.txtShipToNum.ReadOnly = True
        Me.txtShipToNum.Size = New System.Drawing.Size(36, 20)
        Me.txtShipToNum.StripTabsAndNewlinesFromClipboardText = False
        Me.txtShipToNum.StripTabsFromClipboardText = True
        Me.txtShipToNum.TabIndex = 2
        Me.txtShipToNum.TabStop = False
        '
        'TeltanorLabel29
        '
        Me.TeltanorLabel29.AutoSize = True
        Me.TeltanorLabel29.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel29.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel29.BorderWidth = 1.3!
        Me.TeltanorLabel29.Location = New System.Drawing.Point(7, 71)
        Me.TeltanorLabel29.Name = "TeltanorLabel29"
        Me.TeltanorLabel29.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel29.Size = New System.Drawing.Size(43, 13)
        Me.TeltanorLabel29.TabIndex = 3
        Me.TeltanorLabel29.Text = "Ship to:"
        Me.TeltanorLabel29.WillDrawBorder = True
        '
        'TeltanorLabel30
        '
        Me.TeltanorLabel30.AutoSize = True
        Me.TeltanorLabel30.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel30.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel30.BorderWidth = 1.3!
        Me.TeltanorLabel30.Location = New System.Drawing.Point(30, 19)
        Me.TeltanorLabel30.Name = "TeltanorLabel30"
        Me.TeltanorLabel30.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel30.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel30.TabIndex = 1
        Me.TeltanorLabel30.Text = "Requisition:"
        Me.TeltanorLabel30.WillDrawBorder = True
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
        Me.tabExtraAdd.Size = New System.Drawing.Size(758, 185)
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
        Me.txtAddNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.DateSpec
        Me.txtAddNum.Editable = False
        Me.txtAddNum.EnforceLowerCase = False
        Me.txtAddNum.EnforceNormalCase = False
        Me.txtAddNum.EnforceUpperCase = False
        Me.txtAddNum.HasAssociateLabel = False
        Me.txtAddNum.Location = New System.Drawing.Point(349, 8)
        Me.txtAddNum.MaxLength = 6
        Me.txtAddNum.MoneyPrecision = 2
        Me.txtAddNum.Name = "txtAddNum"
        Me.txtAddNum.ReadOnly = True
        Me.txtAddNum.Size = New System.Drawing.Size(26, 20)
        Me.txtAddNum.StripTabsAndNewlinesFromClipboardText = False
        Me.txtAddNum.StripTabsFromClipboardText = True
        Me.txtAddNum.TabIndex = 23
        Me.txtAddNum.TabStop = False
        Me.txtAddNum.Visible = False
        '
        'tsAddAddress
        '
        Me.tsAddAddress.Dock = System.Windows.Forms.DockStyle.None
        Me.tsAddAddress.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFirstAdd, Me.tsPrevAdd, Me.tsNextAdd, Me.tsLastAdd, Me.tsReturnAdd})
        Me.tsAddAddress.Location = New System.Drawing.Point(392, 3)
        Me.tsAddAddress.Name = "tsAddAddress"
        Me.tsAddAddress.Size = New System.Drawing.Size(340, 25)
        Me.tsAddAddress.TabIndex = 18
        Me.tsAddAddress.Text = "ToolStrip1"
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
        Me.tsNextAdd.Size = New System.Drawing.Size(52, 22)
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
        Me.TeltanorLabel9.Location = New System.Drawing.Point(5, 18)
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
        Me.txtBrowseAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtBrowseAddress.Editable = False
        Me.txtBrowseAddress.EnforceLowerCase = False
        Me.txtBrowseAddress.EnforceNormalCase = False
        Me.txtBrowseAddress.EnforceUpperCase = False
        Me.txtBrowseAddress.HasAssociateLabel = False
        Me.txtBrowseAddress.Location = New System.Drawing.Point(350, 36)
        Me.txtBrowseAddress.MoneyPrecision = 2
        Me.txtBrowseAddress.Multiline = True
        Me.txtBrowseAddress.Name = "txtBrowseAddress"
        Me.txtBrowseAddress.ReadOnly = True
        Me.txtBrowseAddress.Size = New System.Drawing.Size(400, 143)
        Me.txtBrowseAddress.StripTabsAndNewlinesFromClipboardText = False
        Me.txtBrowseAddress.StripTabsFromClipboardText = True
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
        Me.txtAltAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtAltAddress.Editable = False
        Me.txtAltAddress.EnforceLowerCase = False
        Me.txtAltAddress.EnforceNormalCase = False
        Me.txtAltAddress.EnforceUpperCase = False
        Me.txtAltAddress.HasAssociateLabel = False
        Me.txtAltAddress.Location = New System.Drawing.Point(6, 36)
        Me.txtAltAddress.MoneyPrecision = 2
        Me.txtAltAddress.Multiline = True
        Me.txtAltAddress.Name = "txtAltAddress"
        Me.txtAltAddress.ReadOnly = True
        Me.txtAltAddress.Size = New System.Drawing.Size(338, 112)
        Me.txtAltAddress.StripTabsAndNewlinesFromClipboardText = False
        Me.txtAltAddress.StripTabsFromClipboardText = True
        Me.txtAltAddress.TabIndex = 5
        Me.txtAltAddress.TabStop = False
        '
        'tabMainAdd
        '
        Me.tabMainAdd.Controls.Add(Me.lblconflict)
        Me.tabMainAdd.Controls.Add(Me.TeltanorLabel8)
        Me.tabMainAdd.Controls.Add(Me.TeltanorLabel1)
        Me.tabMainAdd.Controls.Add(Me.txtRemitAddress)
        Me.tabMainAdd.Controls.Add(Me.txtVenAddress)
        Me.tabMainAdd.Location = New System.Drawing.Point(4, 22)
        Me.tabMainAdd.Name = "tabMainAdd"
        Me.tabMainAdd.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMainAdd.Size = New System.Drawing.Size(758, 185)
        Me.tabMainAdd.TabIndex = 0
        Me.tabMainAdd.Text = "Address (00)"
        Me.tabMainAdd.UseVisualStyleBackColor = True
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(384, 21)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(34, 13)
        Me.TeltanorLabel8.TabIndex = 8
        Me.TeltanorLabel8.Text = "Remit"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(26, 21)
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
        Me.txtRemitAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtRemitAddress.Editable = False
        Me.txtRemitAddress.EnforceLowerCase = False
        Me.txtRemitAddress.EnforceNormalCase = False
        Me.txtRemitAddress.EnforceUpperCase = False
        Me.txtRemitAddress.HasAssociateLabel = False
        Me.txtRemitAddress.Location = New System.Drawing.Point(387, 40)
        Me.txtRemitAddress.MoneyPrecision = 2
        Me.txtRemitAddress.Multiline = True
        Me.txtRemitAddress.Name = "txtRemitAddress"
        Me.txtRemitAddress.ReadOnly = True
        Me.txtRemitAddress.Size = New System.Drawing.Size(338, 112)
        Me.txtRemitAddress.StripTabsAndNewlinesFromClipboardText = False
        Me.txtRemitAddress.StripTabsFromClipboardText = True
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
        Me.txtVenAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtVenAddress.Editable = False
        Me.txtVenAddress.EnforceLowerCase = False
        Me.txtVenAddress.EnforceNormalCase = False
        Me.txtVenAddress.EnforceUpperCase = False
        Me.txtVenAddress.HasAssociateLabel = False
        Me.txtVenAddress.Location = New System.Drawing.Point(29, 41)
        Me.txtVenAddress.MoneyPrecision = 2
        Me.txtVenAddress.Multiline = True
        Me.txtVenAddress.Name = "txtVenAddress"
        Me.txtVenAddress.ReadOnly = True
        Me.txtVenAddress.Size = New System.Drawing.Size(338, 112)
        Me.txtVenAddress.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVenAddress.StripTabsFromClipboardText = True
        Me.txtVenAddress.TabIndex = 0
        Me.txtVenAddress.TabStop = False
        '
        'TabAddresses
        '
        Me.TabAddresses.Controls.Add(Me.tabMainAdd)
        Me.TabAddresses.Controls.Add(Me.tabExtraAdd)
        Me.TabAddresses.Location = New System.Drawing.Point(26, 290)
        Me.TabAddresses.Name = "TabAddresses"
        Me.TabAddresses.SelectedIndex = 0
        Me.TabAddresses.Size = New System.Drawing.Size(766, 211)
        Me.TabAddresses.TabIndex = 2
        Me.TabAddresses.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.tsGrid)
        Me.GroupBox1.Controls.Add(Me.TeltanorPanel1)
        Me.GroupBox1.Controls.Add(Me.grdMain)
        Me.GroupBox1.Location = New System.Drawing.Point(26, 503)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Size = New System.Drawing.Size(766, 193)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'tsGrid
        '
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDeleteRow, Me.tsbAddAccount, Me.tsbChangeAccount})
        Me.tsGrid.Location = New System.Drawing.Point(0, 13)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(766, 25)
        Me.tsGrid.TabIndex = 64
        Me.tsGrid.Text = "ToolStrip1"
        '
        'tsbDeleteRow
        '
        Me.tsbDeleteRow.Image = CType(resources.GetObject("tsbDeleteRow.Image"), System.Drawing.Image)
        Me.tsbDeleteRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteRow.Name = "tsbDeleteRow"
        Me.tsbDeleteRow.Size = New System.Drawing.Size(133, 22)
        Me.tsbDeleteRow.Text = "Delete Selected Row"
        '
        'tsbAddAccount
        '
        Me.tsbAddAccount.Image = CType(resources.GetObject("tsbAddAccount.Image"), System.Drawing.Image)
        Me.tsbAddAccount.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddAccount.Name = "tsbAddAccount"
        Me.tsbAddAccount.Size = New System.Drawing.Size(97, 22)
        Me.tsbAddAccount.Text = "Add Account"
        '
        'tsbChangeAccount
        '
        Me.tsbChangeAccount.Image = CType(resources.GetObject("tsbChangeAccount.Image"), System.Drawing.Image)
        Me.tsbChangeAccount.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChangeAccount.Name = "tsbChangeAccount"
        Me.tsbChangeAccount.Size = New System.Drawing.Size(116, 22)
        Me.tsbChangeAccount.Text = "Change Account"
        '
        'TeltanorPanel1
        '
        Me.TeltanorPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeltanorPanel1.BackColor = System.Drawing.Color.Silver
        Me.TeltanorPanel1.BorderColor = System.Drawing.Color.Black
        Me.TeltanorPanel1.Controls.Add(Me.TeltanorLabel18)
        Me.TeltanorPanel1.Controls.Add(Me.txtTotalPO)
        Me.TeltanorPanel1.Curvature = 10
        Me.TeltanorPanel1.Location = New System.Drawing.Point(0, 160)
        Me.TeltanorPanel1.Name = "TeltanorPanel1"
        Me.TeltanorPanel1.Padding = New System.Windows.Forms.Padding(10)
        Me.TeltanorPanel1.Size = New System.Drawing.Size(766, 30)
        Me.TeltanorPanel1.TabIndex = 59
        '
        'TeltanorLabel18
        '
        Me.TeltanorLabel18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeltanorLabel18.AutoSize = True
        Me.TeltanorLabel18.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel18.BorderWidth = 1.3!
        Me.TeltanorLabel18.Location = New System.Drawing.Point(562, 10)
        Me.TeltanorLabel18.Name = "TeltanorLabel18"
        Me.TeltanorLabel18.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.Size = New System.Drawing.Size(91, 13)
        Me.TeltanorLabel18.TabIndex = 3
        Me.TeltanorLabel18.Text = "Total PO Amount:"
        Me.TeltanorLabel18.WillDrawBorder = True
        '
        'txtTotalPO
        '
        Me.txtTotalPO.AllowNegativeNumbers = False
        Me.txtTotalPO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalPO.AssociateLabel = Nothing
        Me.txtTotalPO.AssociateLabelAutoSize = False
        Me.txtTotalPO.AssociateLabelHighlightOnFocus = False
        Me.txtTotalPO.AssociateLabelPadding = 0
        Me.txtTotalPO.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtTotalPO.AssociateLabelText = Nothing
        Me.txtTotalPO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalPO.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTotalPO.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalPO.ChangeBackColorOnFocus = True
        Me.txtTotalPO.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Money
        Me.txtTotalPO.Editable = False
        Me.txtTotalPO.EnforceLowerCase = False
        Me.txtTotalPO.EnforceNormalCase = False
        Me.txtTotalPO.EnforceUpperCase = False
        Me.txtTotalPO.HasAssociateLabel = False
        Me.txtTotalPO.Location = New System.Drawing.Point(659, 7)
        Me.txtTotalPO.MaxLength = 30
        Me.txtTotalPO.MoneyPrecision = 2
        Me.txtTotalPO.Name = "txtTotalPO"
        Me.txtTotalPO.ReadOnly = True
        Me.txtTotalPO.Size = New System.Drawing.Size(81, 20)
        Me.txtTotalPO.StripTabsAndNewlinesFromClipboardText = False
        Me.txtTotalPO.StripTabsFromClipboardText = True
        Me.txtTotalPO.TabIndex = 2
        Me.txtTotalPO.TabStop = False
        Me.txtTotalPO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grdMain
        '
        Me.grdMain.AllowAddNew = False
        Me.grdMain.AllowUserToAddRows = False
        Me.grdMain.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMain.AutoTabInReadOnlyCell = False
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
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.JustTypeTextControl
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.DefaultCellStyle = DataGridViewCellStyle3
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
        Me.grdMain.ImportColumns = CType(0, Short)
        Me.grdMain.ImportFileLocation = Nothing
        Me.grdMain.ImportFixedLengthFileFilter = ""
        Me.grdMain.ImportFixedLengthFileFilterCol = -1
        Me.grdMain.ImportMaximumRows = 10000
        Me.grdMain.ImportProcessEveryAcctLine = False
        Me.grdMain.ImportRemoveHeader = True
        Me.grdMain.ImportReturnFixedLengthFileRow = False
        Me.grdMain.InterceptTabs = True
        Me.grdMain.JustCalculateNoOfPages = False
        Me.grdMain.Location = New System.Drawing.Point(3, 39)
        Me.grdMain.MultiSelect = False
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Persistence = False
        Me.grdMain.PresetNewAccountClassColumnWithWildCards = False
        Me.grdMain.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdMain.RowHeight = 22
        Me.grdMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdMain.Size = New System.Drawing.Size(760, 120)
        Me.grdMain.SmartCombo = False
        Me.grdMain.TabIndex = 0
        Me.grdMain.WordWrap = True
        '
        'inpMain
        '
        Me.inpMain.Caption = Nothing
        Me.inpMain.FileSaveLocation = Nothing
        Me.inpMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpMain.FormHeight = 0
        Me.inpMain.FormLeft = 0
        Me.inpMain.FormTop = 0
        Me.inpMain.FormWidth = 0
        Me.inpMain.HTMLText = Nothing
        Me.inpMain.Location = New System.Drawing.Point(366, 167)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 25
        Me.inpMain.Visible = False
        '
        'lblconflict
        '
        Me.lblconflict.AutoSize = True
        Me.lblconflict.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblconflict.ForeColor = System.Drawing.Color.Black
        Me.lblconflict.Location = New System.Drawing.Point(91, 21)
        Me.lblconflict.Name = "lblconflict"
        Me.lblconflict.Size = New System.Drawing.Size(179, 13)
        Me.lblconflict.TabIndex = 11
        Me.lblconflict.Text = "POSSIBLE CONFLICTS EXIST"
        Me.lblconflict.Visible = False
        '
        'frmPOInspect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(817, 728)
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.grpReq)
        Me.Controls.Add(Me.grpMain)
        Me.Controls.Add(Me.TabAddresses)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.KeyPreview = True
        Me.Name = "frmPOInspect"
        Me.ShowInTaskbar = False
        Me.Text = "frmPOInspect"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.grpReq.ResumeLayout(False)
        Me.grpReq.PerformLayout()
        Me.tabExtraAdd.ResumeLayout(False)
        Me.tabExtraAdd.PerformLayout()
        Me.tsAddAddress.ResumeLayout(False)
        Me.tsAddAddress.PerformLayout()
        Me.tabMainAdd.ResumeLayout(False)
        Me.tabMainAdd.PerformLayout()
        Me.TabAddresses.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        Me.TeltanorPanel1.ResumeLayout(False)
        Me.TeltanorPanel1.PerformLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
