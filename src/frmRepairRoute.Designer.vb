<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRepairRoute
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRepairRoute))
		Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuMain = New System.Windows.Forms.MenuStrip()
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
		Me.tsMain = New System.Windows.Forms.ToolStrip()
		Me.tsbSave = New System.Windows.Forms.ToolStripButton()
		Me.tsbClose = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
		Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.txtReqNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
		Me.mnuMain.SuspendLayout()
		Me.tsMain.SuspendLayout()
		Me.SuspendLayout()
		'
		'mnuPrint
		'
		Me.mnuPrint.Name = "mnuPrint"
		Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
		Me.mnuPrint.Size = New System.Drawing.Size(162, 22)
		Me.mnuPrint.Text = "&Print Screen"
		Me.mnuPrint.ToolTipText = "Print the Screen"
		'
		'mnuMain
		'
		Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
		Me.mnuMain.Location = New System.Drawing.Point(0, 0)
		Me.mnuMain.Name = "mnuMain"
		Me.mnuMain.Size = New System.Drawing.Size(384, 24)
		Me.mnuMain.TabIndex = 61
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
		Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSave, Me.mnuPrint})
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
		'tsbPrintScreen
		'
		Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
		Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbPrintScreen.Name = "tsbPrintScreen"
		Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
		Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
		'
		'tsMain
		'
		Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbClose, Me.ToolStripSeparator4, Me.tsbPrintScreen})
		Me.tsMain.Location = New System.Drawing.Point(0, 24)
		Me.tsMain.Name = "tsMain"
		Me.tsMain.Size = New System.Drawing.Size(384, 31)
		Me.tsMain.TabIndex = 62
		Me.tsMain.Text = "ToolStrip1"
		'
		'tsbSave
		'
		Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbSave.Name = "tsbSave"
		Me.tsbSave.Size = New System.Drawing.Size(35, 28)
		Me.tsbSave.Text = "Save"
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
		'lblPONum
		'
		Me.lblPONum.AutoSize = True
		Me.lblPONum.BorderColor = System.Drawing.Color.Blue
		Me.lblPONum.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
		Me.lblPONum.BorderWidth = 1.3!
		Me.lblPONum.Location = New System.Drawing.Point(113, 105)
		Me.lblPONum.Name = "lblPONum"
		Me.lblPONum.OnFocusForeColor = System.Drawing.Color.Blue
		Me.lblPONum.Size = New System.Drawing.Size(102, 13)
		Me.lblPONum.TabIndex = 66
		Me.lblPONum.Text = "Requisition Number:"
		Me.lblPONum.WillDrawBorder = True
		'
		'txtReqNumber
		'
		Me.txtReqNumber.AllowNegativeNumbers = False
		Me.txtReqNumber.AssociateLabel = Nothing
		Me.txtReqNumber.AssociateLabelAutoSize = False
		Me.txtReqNumber.AssociateLabelHighlightOnFocus = False
		Me.txtReqNumber.AssociateLabelPadding = 0
		Me.txtReqNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.None
		Me.txtReqNumber.AssociateLabelText = Nothing
		Me.txtReqNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.txtReqNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.txtReqNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtReqNumber.ChangeBackColorOnFocus = True
		Me.txtReqNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
		Me.txtReqNumber.Editable = True
		Me.txtReqNumber.EnforceLowerCase = False
		Me.txtReqNumber.EnforceNormalCase = False
		Me.txtReqNumber.EnforceUpperCase = False
		Me.txtReqNumber.HasAssociateLabel = False
		Me.txtReqNumber.Location = New System.Drawing.Point(221, 102)
		Me.txtReqNumber.MaxLength = 6
		Me.txtReqNumber.MoneyPrecision = 2
		Me.txtReqNumber.Name = "txtReqNumber"
		Me.txtReqNumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.txtReqNumber.Size = New System.Drawing.Size(50, 20)
		Me.txtReqNumber.StripTabsAndNewlinesFromClipboardText = True
		Me.txtReqNumber.TabIndex = 65
		'
		'frmRepairRoute
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(384, 186)
		Me.Controls.Add(Me.lblPONum)
		Me.Controls.Add(Me.txtReqNumber)
		Me.Controls.Add(Me.tsMain)
		Me.Controls.Add(Me.mnuMain)
		Me.Name = "frmRepairRoute"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Purchase Orders / Requisitions"
		Me.mnuMain.ResumeLayout(False)
		Me.mnuMain.PerformLayout()
		Me.tsMain.ResumeLayout(False)
		Me.tsMain.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
	Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
	Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
	Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
	Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents lblPONum As TELTANORSystem.GUI.Controls.TELTANORLabel
	Friend WithEvents txtReqNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
#End Region
End Class
