<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeDetail))
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.lstData = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblPONo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblReqNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblHeadings = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbQuickView = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExpanded = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCondensed = New System.Windows.Forms.ToolStripMenuItem()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.mnuQuickView = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsbClose
        '
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(64, 28)
        Me.tsbClose.Text = "Close"
        '
        'lstData
        '
        Me.lstData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstData.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstData.FormattingEnabled = True
        Me.lstData.ItemHeight = 16
        Me.lstData.Location = New System.Drawing.Point(21, 33)
        Me.lstData.Name = "lstData"
        Me.lstData.Size = New System.Drawing.Size(766, 292)
        Me.lstData.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.MediumPurple
        Me.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.Panel1.Controls.Add(Me.lblPONo)
        Me.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.Panel1.Controls.Add(Me.lblReqNo)
        Me.Panel1.Location = New System.Drawing.Point(17, 93)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(793, 30)
        Me.Panel1.TabIndex = 43
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BackColor = System.Drawing.Color.MediumPurple
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel3.ForeColor = System.Drawing.Color.Moccasin
        Me.TeltanorLabel3.Location = New System.Drawing.Point(327, 7)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(146, 13)
        Me.TeltanorLabel3.TabIndex = 4
        Me.TeltanorLabel3.Text = "Purchase Order Number:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'lblPONo
        '
        Me.lblPONo.AutoSize = True
        Me.lblPONo.BackColor = System.Drawing.Color.MediumPurple
        Me.lblPONo.BorderColor = System.Drawing.Color.Blue
        Me.lblPONo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPONo.BorderWidth = 1.3!
        Me.lblPONo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPONo.ForeColor = System.Drawing.Color.Moccasin
        Me.lblPONo.Location = New System.Drawing.Point(479, 7)
        Me.lblPONo.Name = "lblPONo"
        Me.lblPONo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPONo.Size = New System.Drawing.Size(66, 13)
        Me.lblPONo.TabIndex = 5
        Me.lblPONo.Text = "TeltanorLabel2"
        Me.lblPONo.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BackColor = System.Drawing.Color.MediumPurple
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel1.ForeColor = System.Drawing.Color.Moccasin
        Me.TeltanorLabel1.Location = New System.Drawing.Point(12, 7)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(121, 13)
        Me.TeltanorLabel1.TabIndex = 2
        Me.TeltanorLabel1.Text = "Requisition Number:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'lblReqNo
        '
        Me.lblReqNo.AutoSize = True
        Me.lblReqNo.BackColor = System.Drawing.Color.MediumPurple
        Me.lblReqNo.BorderColor = System.Drawing.Color.Blue
        Me.lblReqNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblReqNo.BorderWidth = 1.3!
        Me.lblReqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReqNo.ForeColor = System.Drawing.Color.Moccasin
        Me.lblReqNo.Location = New System.Drawing.Point(139, 7)
        Me.lblReqNo.Name = "lblReqNo"
        Me.lblReqNo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblReqNo.Size = New System.Drawing.Size(66, 13)
        Me.lblReqNo.TabIndex = 3
        Me.lblReqNo.Text = "TeltanorLabel2"
        Me.lblReqNo.WillDrawBorder = True
        '
        'lblHeadings
        '
        Me.lblHeadings.AutoSize = True
        Me.lblHeadings.BorderColor = System.Drawing.Color.Blue
        Me.lblHeadings.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblHeadings.BorderWidth = 1.3!
        Me.lblHeadings.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadings.Location = New System.Drawing.Point(22, 16)
        Me.lblHeadings.Name = "lblHeadings"
        Me.lblHeadings.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblHeadings.Size = New System.Drawing.Size(72, 16)
        Me.lblHeadings.TabIndex = 12
        Me.lblHeadings.Text = "Headings"
        Me.lblHeadings.WillDrawBorder = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lstData)
        Me.GroupBox1.Controls.Add(Me.lblHeadings)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 129)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(807, 342)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Previous Changes"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator4, Me.tsbQuickView, Me.tsbPrintScreen})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(824, 31)
        Me.tsMain.TabIndex = 41
        Me.tsMain.Text = "ToolStrip1"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbQuickView
        '
        Me.tsbQuickView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbQuickView.Image = CType(resources.GetObject("tsbQuickView.Image"), System.Drawing.Image)
        Me.tsbQuickView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbQuickView.Name = "tsbQuickView"
        Me.tsbQuickView.Size = New System.Drawing.Size(28, 28)
        Me.tsbQuickView.ToolTipText = "Print Screen [F11]"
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
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(185, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(824, 24)
        Me.mnuMain.TabIndex = 40
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LayoutToolStripMenuItem, Me.mnuQuickView, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'LayoutToolStripMenuItem
        '
        Me.LayoutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExpanded, Me.mnuCondensed})
        Me.LayoutToolStripMenuItem.Name = "LayoutToolStripMenuItem"
        Me.LayoutToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.LayoutToolStripMenuItem.Text = "Layout"
        '
        'mnuExpanded
        '
        Me.mnuExpanded.Checked = True
        Me.mnuExpanded.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuExpanded.Name = "mnuExpanded"
        Me.mnuExpanded.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuExpanded.Size = New System.Drawing.Size(153, 22)
        Me.mnuExpanded.Text = "Expanded"
        '
        'mnuCondensed
        '
        Me.mnuCondensed.Name = "mnuCondensed"
        Me.mnuCondensed.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuCondensed.Size = New System.Drawing.Size(153, 22)
        Me.mnuCondensed.Text = "Condensed"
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
        Me.inpMain.Location = New System.Drawing.Point(17, 77)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 62
        Me.inpMain.Visible = False
        '
        'mnuQuickView
        '
        Me.mnuQuickView.Name = "mnuQuickView"
        Me.mnuQuickView.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuQuickView.Size = New System.Drawing.Size(185, 22)
        Me.mnuQuickView.Text = "&Quick View"
        Me.mnuQuickView.ToolTipText = "Print the Screen"
        '
        'frmChangeDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 493)
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmChangeDetail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmChangeDetail"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstData As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblPONo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblReqNo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblHeadings As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExpanded As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCondensed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents tsbQuickView As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuQuickView As System.Windows.Forms.ToolStripMenuItem
End Class
