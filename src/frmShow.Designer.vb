<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShow
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShow))
        Me.tsbClose = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton
        Me.tsbNext = New System.Windows.Forms.ToolStripButton
        Me.tsbLast = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbNotes = New System.Windows.Forms.ToolStripButton
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmFirst = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmPrevious = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNext = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLast = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lstData = New System.Windows.Forms.ListBox
        Me.chkChange = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.chkApprove = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.chkHistory = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.lblHeadings = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblGroup = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblReqNo = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblTimesPrinted = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblPrinted = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblPONumber = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblAssignedByHeader = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblAssignedBy = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.tsMain.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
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
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator4, Me.tsbPrintScreen, Me.ToolStripSeparator5, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator6, Me.tsbNotes, Me.tsbAttachments})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(954, 31)
        Me.tsMain.TabIndex = 30
        Me.tsMain.Text = "ToolStrip1"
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
        Me.tsbFirst.Size = New System.Drawing.Size(23, 28)
        Me.tsbFirst.ToolTipText = "First Record"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(23, 28)
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(23, 28)
        Me.tsbNext.Text = "ToolStripButton3"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(23, 28)
        Me.tsbLast.Text = "ToolStripButton4"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
        '
        'tsbNotes
        '
        Me.tsbNotes.Image = CType(resources.GetObject("tsbNotes.Image"), System.Drawing.Image)
        Me.tsbNotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNotes.Name = "tsbNotes"
        Me.tsbNotes.Size = New System.Drawing.Size(66, 28)
        Me.tsbNotes.Text = "Notes"
        '
        'tsbAttachments
        '
        Me.tsbAttachments.Image = CType(resources.GetObject("tsbAttachments.Image"), System.Drawing.Image)
        Me.tsbAttachments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAttachments.Name = "tsbAttachments"
        Me.tsbAttachments.Size = New System.Drawing.Size(103, 28)
        Me.tsbAttachments.Text = "Attachments"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(954, 24)
        Me.mnuMain.TabIndex = 29
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint, Me.ToolStripMenuItem2, Me.tsmFirst, Me.tsmPrevious, Me.tsmNext, Me.tsmLast})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(162, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(159, 6)
        '
        'tsmFirst
        '
        Me.tsmFirst.Name = "tsmFirst"
        Me.tsmFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.tsmFirst.Size = New System.Drawing.Size(162, 22)
        Me.tsmFirst.Text = "First"
        Me.tsmFirst.ToolTipText = "First Employee"
        '
        'tsmPrevious
        '
        Me.tsmPrevious.AutoToolTip = True
        Me.tsmPrevious.Name = "tsmPrevious"
        Me.tsmPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmPrevious.Size = New System.Drawing.Size(162, 22)
        Me.tsmPrevious.Text = "Previous"
        '
        'tsmNext
        '
        Me.tsmNext.AutoToolTip = True
        Me.tsmNext.Name = "tsmNext"
        Me.tsmNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.tsmNext.Size = New System.Drawing.Size(162, 22)
        Me.tsmNext.Text = "Next"
        '
        'tsmLast
        '
        Me.tsmLast.AutoToolTip = True
        Me.tsmLast.Name = "tsmLast"
        Me.tsmLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.tsmLast.Size = New System.Drawing.Size(162, 22)
        Me.tsmLast.Text = "Last"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lstData)
        Me.GroupBox1.Controls.Add(Me.chkChange)
        Me.GroupBox1.Controls.Add(Me.chkApprove)
        Me.GroupBox1.Controls.Add(Me.chkHistory)
        Me.GroupBox1.Controls.Add(Me.lblHeadings)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 114)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(937, 386)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        '
        'lstData
        '
        Me.lstData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstData.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstData.FormattingEnabled = True
        Me.lstData.ItemHeight = 18
        Me.lstData.Location = New System.Drawing.Point(21, 33)
        Me.lstData.Name = "lstData"
        Me.lstData.Size = New System.Drawing.Size(896, 328)
        Me.lstData.TabIndex = 16
        '
        'chkChange
        '
        Me.chkChange.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkChange.AutoSize = True
        Me.chkChange.Editable = True
        Me.chkChange.Location = New System.Drawing.Point(551, 363)
        Me.chkChange.Name = "chkChange"
        Me.chkChange.Size = New System.Drawing.Size(114, 17)
        Me.chkChange.TabIndex = 15
        Me.chkChange.Text = "Show Change Log"
        Me.chkChange.UseVisualStyleBackColor = True
        '
        'chkApprove
        '
        Me.chkApprove.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkApprove.AutoSize = True
        Me.chkApprove.Editable = True
        Me.chkApprove.Location = New System.Drawing.Point(417, 363)
        Me.chkApprove.Name = "chkApprove"
        Me.chkApprove.Size = New System.Drawing.Size(104, 17)
        Me.chkApprove.TabIndex = 14
        Me.chkApprove.Text = "Show Approvers"
        Me.chkApprove.UseVisualStyleBackColor = True
        '
        'chkHistory
        '
        Me.chkHistory.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkHistory.AutoSize = True
        Me.chkHistory.Editable = True
        Me.chkHistory.Location = New System.Drawing.Point(299, 363)
        Me.chkHistory.Name = "chkHistory"
        Me.chkHistory.Size = New System.Drawing.Size(88, 17)
        Me.chkHistory.TabIndex = 13
        Me.chkHistory.Text = "Show History"
        Me.chkHistory.UseVisualStyleBackColor = True
        '
        'lblHeadings
        '
        Me.lblHeadings.AutoSize = True
        Me.lblHeadings.BorderColor = System.Drawing.Color.Blue
        Me.lblHeadings.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblHeadings.BorderWidth = 1.3!
        Me.lblHeadings.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadings.Location = New System.Drawing.Point(22, 16)
        Me.lblHeadings.Name = "lblHeadings"
        Me.lblHeadings.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblHeadings.Size = New System.Drawing.Size(98, 18)
        Me.lblHeadings.TabIndex = 12
        Me.lblHeadings.Text = "TeltanorLabel2"
        Me.lblHeadings.WillDrawBorder = True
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
        Me.TeltanorLabel3.Location = New System.Drawing.Point(365, 7)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(45, 13)
        Me.TeltanorLabel3.TabIndex = 4
        Me.TeltanorLabel3.Text = "Group:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.BackColor = System.Drawing.Color.MediumPurple
        Me.lblGroup.BorderColor = System.Drawing.Color.Blue
        Me.lblGroup.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblGroup.BorderWidth = 1.3!
        Me.lblGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.ForeColor = System.Drawing.Color.Moccasin
        Me.lblGroup.Location = New System.Drawing.Point(416, 7)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblGroup.Size = New System.Drawing.Size(66, 13)
        Me.lblGroup.TabIndex = 5
        Me.lblGroup.Text = "TeltanorLabel2"
        Me.lblGroup.WillDrawBorder = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.MediumPurple
        Me.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.Panel1.Controls.Add(Me.lblGroup)
        Me.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.Panel1.Controls.Add(Me.lblReqNo)
        Me.Panel1.Location = New System.Drawing.Point(17, 78)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(923, 30)
        Me.Panel1.TabIndex = 32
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
        'lblTimesPrinted
        '
        Me.lblTimesPrinted.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblTimesPrinted.AutoSize = True
        Me.lblTimesPrinted.BackColor = System.Drawing.Color.MediumPurple
        Me.lblTimesPrinted.BorderColor = System.Drawing.Color.Blue
        Me.lblTimesPrinted.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblTimesPrinted.BorderWidth = 1.3!
        Me.lblTimesPrinted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimesPrinted.ForeColor = System.Drawing.Color.Moccasin
        Me.lblTimesPrinted.Location = New System.Drawing.Point(562, 7)
        Me.lblTimesPrinted.Name = "lblTimesPrinted"
        Me.lblTimesPrinted.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblTimesPrinted.Size = New System.Drawing.Size(66, 13)
        Me.lblTimesPrinted.TabIndex = 38
        Me.lblTimesPrinted.Text = "TeltanorLabel2"
        Me.lblTimesPrinted.WillDrawBorder = True
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BackColor = System.Drawing.Color.MediumPurple
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel6.ForeColor = System.Drawing.Color.Moccasin
        Me.TeltanorLabel6.Location = New System.Drawing.Point(468, 7)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(88, 13)
        Me.TeltanorLabel6.TabIndex = 37
        Me.TeltanorLabel6.Text = "Times Printed:"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'lblPrinted
        '
        Me.lblPrinted.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPrinted.AutoSize = True
        Me.lblPrinted.BackColor = System.Drawing.Color.MediumPurple
        Me.lblPrinted.BorderColor = System.Drawing.Color.Blue
        Me.lblPrinted.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPrinted.BorderWidth = 1.3!
        Me.lblPrinted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrinted.ForeColor = System.Drawing.Color.Moccasin
        Me.lblPrinted.Location = New System.Drawing.Point(343, 7)
        Me.lblPrinted.Name = "lblPrinted"
        Me.lblPrinted.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPrinted.Size = New System.Drawing.Size(66, 13)
        Me.lblPrinted.TabIndex = 36
        Me.lblPrinted.Text = "TeltanorLabel2"
        Me.lblPrinted.WillDrawBorder = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BackColor = System.Drawing.Color.MediumPurple
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel5.ForeColor = System.Drawing.Color.Moccasin
        Me.TeltanorLabel5.Location = New System.Drawing.Point(286, 7)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(51, 13)
        Me.TeltanorLabel5.TabIndex = 35
        Me.TeltanorLabel5.Text = "Printed:"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'lblPONumber
        '
        Me.lblPONumber.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPONumber.AutoSize = True
        Me.lblPONumber.BackColor = System.Drawing.Color.MediumPurple
        Me.lblPONumber.BorderColor = System.Drawing.Color.Blue
        Me.lblPONumber.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPONumber.BorderWidth = 1.3!
        Me.lblPONumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPONumber.ForeColor = System.Drawing.Color.Moccasin
        Me.lblPONumber.Location = New System.Drawing.Point(174, 7)
        Me.lblPONumber.Name = "lblPONumber"
        Me.lblPONumber.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPONumber.Size = New System.Drawing.Size(66, 13)
        Me.lblPONumber.TabIndex = 34
        Me.lblPONumber.Text = "TeltanorLabel2"
        Me.lblPONumber.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BackColor = System.Drawing.Color.MediumPurple
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel4.ForeColor = System.Drawing.Color.Moccasin
        Me.TeltanorLabel4.Location = New System.Drawing.Point(77, 7)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(91, 13)
        Me.TeltanorLabel4.TabIndex = 33
        Me.TeltanorLabel4.Text = "Assigned PO#:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.MediumPurple
        Me.Panel2.Controls.Add(Me.lblAssignedByHeader)
        Me.Panel2.Controls.Add(Me.lblAssignedBy)
        Me.Panel2.Controls.Add(Me.TeltanorLabel4)
        Me.Panel2.Controls.Add(Me.TeltanorLabel5)
        Me.Panel2.Controls.Add(Me.TeltanorLabel6)
        Me.Panel2.Controls.Add(Me.lblTimesPrinted)
        Me.Panel2.Controls.Add(Me.lblPONumber)
        Me.Panel2.Controls.Add(Me.lblPrinted)
        Me.Panel2.Location = New System.Drawing.Point(19, 506)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(923, 30)
        Me.Panel2.TabIndex = 39
        '
        'lblAssignedByHeader
        '
        Me.lblAssignedByHeader.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblAssignedByHeader.AutoSize = True
        Me.lblAssignedByHeader.BackColor = System.Drawing.Color.MediumPurple
        Me.lblAssignedByHeader.BorderColor = System.Drawing.Color.Blue
        Me.lblAssignedByHeader.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblAssignedByHeader.BorderWidth = 1.3!
        Me.lblAssignedByHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssignedByHeader.ForeColor = System.Drawing.Color.Moccasin
        Me.lblAssignedByHeader.Location = New System.Drawing.Point(668, 7)
        Me.lblAssignedByHeader.Name = "lblAssignedByHeader"
        Me.lblAssignedByHeader.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAssignedByHeader.Size = New System.Drawing.Size(101, 13)
        Me.lblAssignedByHeader.TabIndex = 39
        Me.lblAssignedByHeader.Text = "PO Assigned By:"
        Me.lblAssignedByHeader.WillDrawBorder = True
        '
        'lblAssignedBy
        '
        Me.lblAssignedBy.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblAssignedBy.AutoSize = True
        Me.lblAssignedBy.BackColor = System.Drawing.Color.MediumPurple
        Me.lblAssignedBy.BorderColor = System.Drawing.Color.Blue
        Me.lblAssignedBy.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblAssignedBy.BorderWidth = 1.3!
        Me.lblAssignedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssignedBy.ForeColor = System.Drawing.Color.Moccasin
        Me.lblAssignedBy.Location = New System.Drawing.Point(773, 7)
        Me.lblAssignedBy.Name = "lblAssignedBy"
        Me.lblAssignedBy.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAssignedBy.Size = New System.Drawing.Size(66, 13)
        Me.lblAssignedBy.TabIndex = 40
        Me.lblAssignedBy.Text = "TeltanorLabel2"
        Me.lblAssignedBy.WillDrawBorder = True
        '
        'frmShow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 567)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmShow"
        Me.ShowInTaskbar = False
        Me.Text = "frmShow"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblHeadings As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents chkChange As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkApprove As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkHistory As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents lstData As System.Windows.Forms.ListBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblGroup As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblReqNo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblTimesPrinted As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblPrinted As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblPONumber As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblAssignedByHeader As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblAssignedBy As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbNotes As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAttachments As System.Windows.Forms.ToolStripButton
#End Region
End Class
