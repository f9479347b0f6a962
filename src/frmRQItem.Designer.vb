Partial Class frmRQItem
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommitClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommitUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProcessDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditDiscount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOKToCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveLines = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDescSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSmall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLarge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.tsbMain = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCommit = New System.Windows.Forms.ToolStripButton()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbCommitClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbCommitUpdate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsbOKToCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.grpGrid = New System.Windows.Forms.GroupBox()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsbChangeOrder = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbDatePaid = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbPrinted = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbAudit = New System.Windows.Forms.ToolStripSplitButton()
        Me.grpItem = New System.Windows.Forms.GroupBox()
        Me.txtDesc = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblDescription = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblLinesRemaining = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.pnlItems = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtItem = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboPrint = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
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
        Me.grpItems = New System.Windows.Forms.GroupBox()
        Me.grdItems = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel22 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtSubTax = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.txtRate = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.txtSubTotal = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.txtTotalTax = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.txtGrandTotal = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.grpGrid.SuspendLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssStatus.SuspendLayout()
        Me.grpItem.SuspendLayout()
        Me.pnlItems.SuspendLayout()
        Me.pnlDiscount.SuspendLayout()
        Me.grpItems.SuspendLayout()
        CType(Me.grdItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommit, Me.mnuCommitClose, Me.mnuCommitUpdate, Me.mnuAdd, Me.mnuSaveAdd, Me.mnuCancel, Me.mnuProcessDesc, Me.mnuEditDiscount, Me.mnuOKToCopy, Me.mnuMoveLines, Me.mnuDescSize, Me.mnuItemPreview, Me.ToolStripSeparator8, Me.mnuGridOutput, Me.mnuPrint, Me.ToolStripSeparator7, Me.mnuFirst, Me.mnuPrevious, Me.mnuNext, Me.mnuLast})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuCommit
        '
        Me.mnuCommit.Name = "mnuCommit"
        Me.mnuCommit.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuCommit.Size = New System.Drawing.Size(252, 22)
        Me.mnuCommit.Text = "Save Item"
        Me.mnuCommit.ToolTipText = "Save this Form"
        '
        'mnuCommitClose
        '
        Me.mnuCommitClose.Name = "mnuCommitClose"
        Me.mnuCommitClose.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuCommitClose.Size = New System.Drawing.Size(252, 22)
        Me.mnuCommitClose.Text = "Save Item/Main"
        Me.mnuCommitClose.ToolTipText = "Save this Form"
        '
        'mnuCommitUpdate
        '
        Me.mnuCommitUpdate.Name = "mnuCommitUpdate"
        Me.mnuCommitUpdate.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuCommitUpdate.Size = New System.Drawing.Size(252, 22)
        Me.mnuCommitUpdate.Text = "Save Item/Main/Save"
        Me.mnuCommitUpdate.ToolTipText = "Save this Form"
        '
        'mnuAdd
        '
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuAdd.Size = New System.Drawing.Size(252, 22)
        Me.mnuAdd.Text = "Add Item"
        '
        'mnuSaveAdd
        '
        Me.mnuSaveAdd.Name = "mnuSaveAdd"
        Me.mnuSaveAdd.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuSaveAdd.Size = New System.Drawing.Size(252, 22)
        Me.mnuSaveAdd.Text = "Save Item/Add Item"
        '
        'mnuCancel
        '
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.mnuCancel.Size = New System.Drawing.Size(252, 22)
        Me.mnuCancel.Text = "Cancel Item"
        '
        'mnuProcessDesc
        '
        Me.mnuProcessDesc.Name = "mnuProcessDesc"
        Me.mnuProcessDesc.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuProcessDesc.Size = New System.Drawing.Size(252, 22)
        Me.mnuProcessDesc.Text = "Process Message Library"
        '
        'mnuEditDiscount
        '
        Me.mnuEditDiscount.Name = "mnuEditDiscount"
        Me.mnuEditDiscount.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuEditDiscount.Size = New System.Drawing.Size(252, 22)
        Me.mnuEditDiscount.Text = "Toggle Discount"
        '
        'mnuOKToCopy
        '
        Me.mnuOKToCopy.Name = "mnuOKToCopy"
        Me.mnuOKToCopy.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuOKToCopy.Size = New System.Drawing.Size(252, 22)
        Me.mnuOKToCopy.Text = "OK To Copy"
        '
        'mnuMoveLines
        '
        Me.mnuMoveLines.Name = "mnuMoveLines"
        Me.mnuMoveLines.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuMoveLines.Size = New System.Drawing.Size(252, 22)
        Me.mnuMoveLines.Text = "Switch Item/Description"
        '
        'mnuDescSize
        '
        Me.mnuDescSize.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSmall, Me.mnuMedium, Me.mnuLarge})
        Me.mnuDescSize.Name = "mnuDescSize"
        Me.mnuDescSize.Size = New System.Drawing.Size(252, 22)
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
        'mnuItemPreview
        '
        Me.mnuItemPreview.Name = "mnuItemPreview"
        Me.mnuItemPreview.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuItemPreview.Size = New System.Drawing.Size(252, 22)
        Me.mnuItemPreview.Text = "Item Preview"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(249, 6)
        '
        'mnuGridOutput
        '
        Me.mnuGridOutput.Name = "mnuGridOutput"
        Me.mnuGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuGridOutput.Size = New System.Drawing.Size(252, 22)
        Me.mnuGridOutput.Text = "Grid Output"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(252, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(249, 6)
        '
        'mnuFirst
        '
        Me.mnuFirst.Name = "mnuFirst"
        Me.mnuFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuFirst.Size = New System.Drawing.Size(252, 22)
        Me.mnuFirst.Text = "First"
        Me.mnuFirst.ToolTipText = "First Employee"
        '
        'mnuPrevious
        '
        Me.mnuPrevious.AutoToolTip = True
        Me.mnuPrevious.Name = "mnuPrevious"
        Me.mnuPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuPrevious.Size = New System.Drawing.Size(252, 22)
        Me.mnuPrevious.Text = "Previous"
        '
        'mnuNext
        '
        Me.mnuNext.AutoToolTip = True
        Me.mnuNext.Name = "mnuNext"
        Me.mnuNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuNext.Size = New System.Drawing.Size(252, 22)
        Me.mnuNext.Text = "Next"
        '
        'mnuLast
        '
        Me.mnuLast.AutoToolTip = True
        Me.mnuLast.Name = "mnuLast"
        Me.mnuLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuLast.Size = New System.Drawing.Size(252, 22)
        Me.mnuLast.Text = "Last"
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
        Me.mnuExit.Size = New System.Drawing.Size(126, 22)
        Me.mnuExit.Text = "Main"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 22)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(897, 24)
        Me.mnuMain.TabIndex = 69
        '
        'tsbMain
        '
        Me.tsbMain.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMain.Name = "tsbMain"
        Me.tsbMain.Size = New System.Drawing.Size(38, 22)
        Me.tsbMain.Text = "Main"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCommit
        '
        Me.tsbCommit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCommit.Name = "tsbCommit"
        Me.tsbCommit.Size = New System.Drawing.Size(62, 22)
        Me.tsbCommit.Text = "Save Item"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCommit, Me.tsbCommitClose, Me.tsbCommitUpdate, Me.tsbMain, Me.ToolStripSeparator2, Me.tsbAdd, Me.tsbSaveAdd, Me.tsbCancel, Me.tsbOKToCopy, Me.ToolStripSeparator4, Me.tsbGridOutput, Me.tsbPrintScreen, Me.ToolStripSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast})
        Me.tsMain.Location = New System.Drawing.Point(0, 46)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(897, 25)
        Me.tsMain.TabIndex = 70
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbCommitClose
        '
        Me.tsbCommitClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCommitClose.Name = "tsbCommitClose"
        Me.tsbCommitClose.Size = New System.Drawing.Size(94, 22)
        Me.tsbCommitClose.Text = "Save Item/Main"
        '
        'tsbCommitUpdate
        '
        Me.tsbCommitUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCommitUpdate.Name = "tsbCommitUpdate"
        Me.tsbCommitUpdate.Size = New System.Drawing.Size(123, 22)
        Me.tsbCommitUpdate.Text = "Save Item/Main/Save"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbAdd
        '
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(60, 22)
        Me.tsbAdd.Text = "Add Item"
        '
        'tsbSaveAdd
        '
        Me.tsbSaveAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAdd.Name = "tsbSaveAdd"
        Me.tsbSaveAdd.Size = New System.Drawing.Size(116, 22)
        Me.tsbSaveAdd.Text = "Save Item/Add Item"
        '
        'tsbCancel
        '
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(74, 22)
        Me.tsbCancel.Text = "Cancel Item"
        '
        'tsbOKToCopy
        '
        Me.tsbOKToCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOKToCopy.Name = "tsbOKToCopy"
        Me.tsbOKToCopy.Size = New System.Drawing.Size(75, 22)
        Me.tsbOKToCopy.Text = "OK To Copy"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(23, 22)
        Me.tsbGridOutput.ToolTipText = "Print Screen [F11]"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(23, 22)
        Me.tsbFirst.ToolTipText = "First Record"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(23, 22)
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(23, 22)
        Me.tsbNext.Text = "ToolStripButton3"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(23, 22)
        Me.tsbLast.Text = "ToolStripButton4"
        '
        'grpGrid
        '
        Me.grpGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGrid.Controls.Add(Me.grdMain)
        Me.grpGrid.Location = New System.Drawing.Point(27, 433)
        Me.grpGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.grpGrid.Name = "grpGrid"
        Me.grpGrid.Padding = New System.Windows.Forms.Padding(0)
        Me.grpGrid.Size = New System.Drawing.Size(843, 133)
        Me.grpGrid.TabIndex = 67
        Me.grpGrid.TabStop = False
        Me.grpGrid.Text = "Accounts"
        '
        'grdMain
        '
        Me.grdMain.AllowAddNew = False
        Me.grdMain.AllowUserToAddRows = False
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
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.TextGrid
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
        Me.grdMain.Size = New System.Drawing.Size(823, 114)
        Me.grdMain.SmartCombo = False
        Me.grdMain.TabIndex = 0
        Me.grdMain.WordWrap = True
        '
        'ssStatus
        '
        Me.ssStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus, Me.tsbChangeOrder, Me.tsbDatePaid, Me.tsbPrinted, Me.tsbAudit})
        Me.ssStatus.Location = New System.Drawing.Point(0, 0)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(897, 22)
        Me.ssStatus.TabIndex = 71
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
        'grpItem
        '
        Me.grpItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpItem.Controls.Add(Me.txtDesc)
        Me.grpItem.Controls.Add(Me.lblDescription)
        Me.grpItem.Controls.Add(Me.lblLinesRemaining)
        Me.grpItem.Controls.Add(Me.pnlItems)
        Me.grpItem.Controls.Add(Me.pnlDiscount)
        Me.grpItem.Location = New System.Drawing.Point(27, 131)
        Me.grpItem.Name = "grpItem"
        Me.grpItem.Size = New System.Drawing.Size(842, 304)
        Me.grpItem.TabIndex = 0
        Me.grpItem.TabStop = False
        Me.grpItem.Text = "Item"
        '
        'txtDesc
        '
        Me.txtDesc.AllowNegativeNumbers = False
        Me.txtDesc.AssociateLabel = Nothing
        Me.txtDesc.AssociateLabelAutoSize = False
        Me.txtDesc.AssociateLabelHighlightOnFocus = False
        Me.txtDesc.AssociateLabelPadding = 0
        Me.txtDesc.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtDesc.AssociateLabelText = Nothing
        Me.txtDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDesc.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDesc.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDesc.ChangeBackColorOnFocus = True
        Me.txtDesc.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.String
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
        Me.pnlItems.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.pnlItems.Size = New System.Drawing.Size(827, 52)
        Me.pnlItems.TabIndex = 0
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
        'txtItem
        '
        Me.txtItem.AllowNegativeNumbers = False
        Me.txtItem.AssociateLabel = Nothing
        Me.txtItem.AssociateLabelAutoSize = False
        Me.txtItem.AssociateLabelHighlightOnFocus = False
        Me.txtItem.AssociateLabelPadding = 0
        Me.txtItem.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtItem.AssociateLabelText = Nothing
        Me.txtItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtItem.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtItem.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtItem.ChangeBackColorOnFocus = True
        Me.txtItem.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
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
        'cboPrint
        '
        Me.cboPrint.AssociateLabel = Nothing
        Me.cboPrint.AssociateLabelAutoSize = False
        Me.cboPrint.AssociateLabelHighlightOnFocus = False
        Me.cboPrint.AssociateLabelPadding = 0
        Me.cboPrint.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboPrint.AssociateLabelText = Nothing
        Me.cboPrint.BackColor = System.Drawing.Color.White
        Me.cboPrint.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPrint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrint.Editable = True
        Me.cboPrint.FormattingEnabled = True
        Me.cboPrint.GrowOnGotFocus = False
        Me.cboPrint.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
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
        'cboSplit
        '
        Me.cboSplit.AssociateLabel = Nothing
        Me.cboSplit.AssociateLabelAutoSize = False
        Me.cboSplit.AssociateLabelHighlightOnFocus = False
        Me.cboSplit.AssociateLabelPadding = 0
        Me.cboSplit.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboSplit.AssociateLabelText = Nothing
        Me.cboSplit.BackColor = System.Drawing.Color.White
        Me.cboSplit.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboSplit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSplit.Editable = True
        Me.cboSplit.FormattingEnabled = True
        Me.cboSplit.GrowOnGotFocus = False
        Me.cboSplit.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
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
        Me.txtQuantity.MinAmount = 0R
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
        Me.txtUnit.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtUnit.AssociateLabelText = Nothing
        Me.txtUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUnit.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUnit.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtUnit.ChangeBackColorOnFocus = True
        Me.txtUnit.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.String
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
        Me.cboFA.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboFA.AssociateLabelText = Nothing
        Me.cboFA.BackColor = System.Drawing.Color.White
        Me.cboFA.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFA.Editable = True
        Me.cboFA.FormattingEnabled = True
        Me.cboFA.GrowOnGotFocus = False
        Me.cboFA.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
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
        Me.txtTotalCost.MinAmount = 0R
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
        Me.txtStockNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtStockNum.AssociateLabelText = Nothing
        Me.txtStockNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtStockNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtStockNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtStockNum.ChangeBackColorOnFocus = True
        Me.txtStockNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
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
        Me.cboTax.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboTax.AssociateLabelText = Nothing
        Me.cboTax.BackColor = System.Drawing.Color.White
        Me.cboTax.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboTax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTax.Editable = True
        Me.cboTax.FormattingEnabled = True
        Me.cboTax.GrowOnGotFocus = False
        Me.cboTax.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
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
        Me.txtUnitCost.MinAmount = 0R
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
        Me.pnlDiscount.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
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
        Me.txtDiscountAmount.MinAmount = 0R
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
        Me.cboDiscountFlag.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboDiscountFlag.AssociateLabelText = Nothing
        Me.cboDiscountFlag.BackColor = System.Drawing.Color.White
        Me.cboDiscountFlag.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDiscountFlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDiscountFlag.Editable = True
        Me.cboDiscountFlag.FormattingEnabled = True
        Me.cboDiscountFlag.GrowOnGotFocus = False
        Me.cboDiscountFlag.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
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
        Me.txtDiscountPercent.MinAmount = 0R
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
        'grpItems
        '
        Me.grpItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpItems.Controls.Add(Me.grdItems)
        Me.grpItems.Location = New System.Drawing.Point(27, 566)
        Me.grpItems.Margin = New System.Windows.Forms.Padding(0)
        Me.grpItems.Name = "grpItems"
        Me.grpItems.Padding = New System.Windows.Forms.Padding(0)
        Me.grpItems.Size = New System.Drawing.Size(843, 159)
        Me.grpItems.TabIndex = 74
        Me.grpItems.TabStop = False
        Me.grpItems.Text = "Items"
        '
        'grdItems
        '
        Me.grdItems.AllowAddNew = False
        Me.grdItems.AllowUserToAddRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdItems.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdItems.AutoTabInReadOnlyCell = False
        Me.grdItems.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdItems.ChangeCellOnRightClick = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItems.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grdItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItems.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.TextGrid
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItems.DefaultCellStyle = DataGridViewCellStyle7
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
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItems.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.grdItems.RowHeight = 22
        Me.grdItems.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdItems.Size = New System.Drawing.Size(823, 140)
        Me.grdItems.SmartCombo = False
        Me.grdItems.TabIndex = 0
        Me.grdItems.TabStop = False
        Me.grdItems.WordWrap = True
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(49, 108)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(75, 13)
        Me.TeltanorLabel7.TabIndex = 65
        Me.TeltanorLabel7.Text = "Subject to tax:"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(248, 108)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(33, 13)
        Me.TeltanorLabel8.TabIndex = 67
        Me.TeltanorLabel8.Text = "Rate:"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'TeltanorLabel22
        '
        Me.TeltanorLabel22.AutoSize = True
        Me.TeltanorLabel22.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel22.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel22.BorderWidth = 1.3!
        Me.TeltanorLabel22.Location = New System.Drawing.Point(341, 108)
        Me.TeltanorLabel22.Name = "TeltanorLabel22"
        Me.TeltanorLabel22.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel22.Size = New System.Drawing.Size(15, 13)
        Me.TeltanorLabel22.TabIndex = 68
        Me.TeltanorLabel22.Text = "%"
        Me.TeltanorLabel22.WillDrawBorder = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(376, 108)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(56, 13)
        Me.TeltanorLabel9.TabIndex = 70
        Me.TeltanorLabel9.Text = "Sub Total:"
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(549, 108)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(55, 13)
        Me.TeltanorLabel10.TabIndex = 72
        Me.TeltanorLabel10.Text = "Total Tax:"
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(721, 108)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(34, 13)
        Me.TeltanorLabel11.TabIndex = 74
        Me.TeltanorLabel11.Text = "Total:"
        Me.TeltanorLabel11.WillDrawBorder = True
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
        Me.txtSubTax.Location = New System.Drawing.Point(130, 105)
        Me.txtSubTax.MaxAmount = 999999999.99R
        Me.txtSubTax.MaxMinErrorChecking = True
        Me.txtSubTax.MinAmount = 0R
        Me.txtSubTax.Name = "txtSubTax"
        Me.txtSubTax.ReadOnly = True
        Me.txtSubTax.ScrollBars = False
        Me.txtSubTax.Size = New System.Drawing.Size(91, 20)
        Me.txtSubTax.TabIndex = 64
        Me.txtSubTax.TabStop = False
        Me.txtSubTax.Text = "0.00"
        Me.txtSubTax.UnformattedLength = 4
        Me.txtSubTax.UnformattedValue = "0000"
        Me.txtSubTax.WordWrap = False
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
        Me.txtRate.Location = New System.Drawing.Point(287, 105)
        Me.txtRate.MaxAmount = 9.999R
        Me.txtRate.MaxMinErrorChecking = True
        Me.txtRate.MinAmount = 0R
        Me.txtRate.MoneyPrecision = 3
        Me.txtRate.Name = "txtRate"
        Me.txtRate.ReadOnly = True
        Me.txtRate.ScrollBars = False
        Me.txtRate.Size = New System.Drawing.Size(48, 20)
        Me.txtRate.TabIndex = 66
        Me.txtRate.TabStop = False
        Me.txtRate.Text = ".000"
        Me.txtRate.UnformattedLength = 4
        Me.txtRate.UnformattedValue = "0000"
        Me.txtRate.WordWrap = False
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
        Me.txtSubTotal.Location = New System.Drawing.Point(438, 105)
        Me.txtSubTotal.MaxAmount = 999999999.99R
        Me.txtSubTotal.MaxMinErrorChecking = True
        Me.txtSubTotal.MinAmount = 0R
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.ScrollBars = False
        Me.txtSubTotal.Size = New System.Drawing.Size(91, 20)
        Me.txtSubTotal.TabIndex = 69
        Me.txtSubTotal.TabStop = False
        Me.txtSubTotal.Text = "0.00"
        Me.txtSubTotal.UnformattedLength = 4
        Me.txtSubTotal.UnformattedValue = "0000"
        Me.txtSubTotal.WordWrap = False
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
        Me.txtTotalTax.Location = New System.Drawing.Point(610, 105)
        Me.txtTotalTax.MaxAmount = 999999999.99R
        Me.txtTotalTax.MaxMinErrorChecking = True
        Me.txtTotalTax.MinAmount = 0R
        Me.txtTotalTax.Name = "txtTotalTax"
        Me.txtTotalTax.ReadOnly = True
        Me.txtTotalTax.ScrollBars = False
        Me.txtTotalTax.Size = New System.Drawing.Size(91, 20)
        Me.txtTotalTax.TabIndex = 71
        Me.txtTotalTax.TabStop = False
        Me.txtTotalTax.Text = "0.00"
        Me.txtTotalTax.UnformattedLength = 4
        Me.txtTotalTax.UnformattedValue = "0000"
        Me.txtTotalTax.WordWrap = False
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
        Me.txtGrandTotal.Location = New System.Drawing.Point(761, 105)
        Me.txtGrandTotal.MaxAmount = 999999999.99R
        Me.txtGrandTotal.MaxMinErrorChecking = True
        Me.txtGrandTotal.MinAmount = 0R
        Me.txtGrandTotal.Name = "txtGrandTotal"
        Me.txtGrandTotal.ReadOnly = True
        Me.txtGrandTotal.ScrollBars = False
        Me.txtGrandTotal.Size = New System.Drawing.Size(87, 20)
        Me.txtGrandTotal.TabIndex = 73
        Me.txtGrandTotal.TabStop = False
        Me.txtGrandTotal.Text = "0.00"
        Me.txtGrandTotal.UnformattedLength = 4
        Me.txtGrandTotal.UnformattedValue = "0000"
        Me.txtGrandTotal.WordWrap = False
        '
        'frmRQItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(897, 746)
        Me.Controls.Add(Me.txtGrandTotal)
        Me.Controls.Add(Me.grpItems)
        Me.Controls.Add(Me.txtTotalTax)
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.txtRate)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.txtSubTax)
        Me.Controls.Add(Me.grpGrid)
        Me.Controls.Add(Me.TeltanorLabel11)
        Me.Controls.Add(Me.TeltanorLabel10)
        Me.Controls.Add(Me.grpItem)
        Me.Controls.Add(Me.TeltanorLabel9)
        Me.Controls.Add(Me.TeltanorLabel7)
        Me.Controls.Add(Me.TeltanorLabel22)
        Me.Controls.Add(Me.TeltanorLabel8)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(905, 725)
        Me.Name = "frmRQItem"
        Me.Text = "frmRQItem"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.grpGrid.ResumeLayout(False)
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.grpItem.ResumeLayout(False)
        Me.grpItem.PerformLayout()
        Me.pnlItems.ResumeLayout(False)
        Me.pnlItems.PerformLayout()
        Me.pnlDiscount.ResumeLayout(False)
        Me.pnlDiscount.PerformLayout()
        Me.grpItems.ResumeLayout(False)
        CType(Me.grdItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
