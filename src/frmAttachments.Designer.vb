<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttachments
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
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenReq = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenPO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbOpenReq = New System.Windows.Forms.ToolStripButton()
        Me.tsbOpenPO = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.grpReq = New System.Windows.Forms.GroupBox()
        Me.lblReqNumber = New System.Windows.Forms.Label()
        Me.txtReqNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblReqPath = New System.Windows.Forms.Label()
        Me.txtReqPath = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblReqComment = New System.Windows.Forms.Label()
        Me.txtReqComment = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.grpPO = New System.Windows.Forms.GroupBox()
        Me.lblPONumber = New System.Windows.Forms.Label()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPOPath = New System.Windows.Forms.Label()
        Me.txtPOPath = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPOComment = New System.Windows.Forms.Label()
        Me.txtPOComment = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.grpReq.SuspendLayout()
        Me.grpPO.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(544, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuClose.Size = New System.Drawing.Size(180, 22)
        Me.mnuClose.Text = "Close"
        Me.mnuClose.ToolTipText = "Close this Form"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenReq, Me.mnuOpenPO, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuOpenReq
        '
        Me.mnuOpenReq.Name = "mnuOpenReq"
        Me.mnuOpenReq.Size = New System.Drawing.Size(220, 22)
        Me.mnuOpenReq.Text = "Open &Requisition Attachment"
        '
        'mnuOpenPO
        '
        Me.mnuOpenPO.Name = "mnuOpenPO"
        Me.mnuOpenPO.Size = New System.Drawing.Size(220, 22)
        Me.mnuOpenPO.Text = "Open P&O Attachment"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(220, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator1, Me.tsbOpenReq, Me.tsbOpenPO, Me.ToolStripSeparator2, Me.tsbPrintScreen})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(544, 31)
        Me.tsMain.TabIndex = 1
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(64, 28)
        Me.tsbClose.Text = "Close"
        Me.tsbClose.ToolTipText = "Close [F12]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbOpenReq
        '
        Me.tsbOpenReq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenReq.Name = "tsbOpenReq"
        Me.tsbOpenReq.Size = New System.Drawing.Size(110, 28)
        Me.tsbOpenReq.Text = "Requisition"
        Me.tsbOpenReq.ToolTipText = "Open the Requisition Attachment"
        '
        'tsbOpenPO
        '
        Me.tsbOpenPO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenPO.Name = "tsbOpenPO"
        Me.tsbOpenPO.Size = New System.Drawing.Size(55, 28)
        Me.tsbOpenPO.Text = "PO"
        Me.tsbOpenPO.ToolTipText = "Open the PO Attachment"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'grpReq
        '
        Me.grpReq.Controls.Add(Me.lblReqNumber)
        Me.grpReq.Controls.Add(Me.txtReqNumber)
        Me.grpReq.Controls.Add(Me.lblReqPath)
        Me.grpReq.Controls.Add(Me.txtReqPath)
        Me.grpReq.Controls.Add(Me.lblReqComment)
        Me.grpReq.Controls.Add(Me.txtReqComment)
        Me.grpReq.Location = New System.Drawing.Point(12, 62)
        Me.grpReq.Name = "grpReq"
        Me.grpReq.Size = New System.Drawing.Size(520, 112)
        Me.grpReq.TabIndex = 2
        Me.grpReq.TabStop = False
        Me.grpReq.Text = "Requisition"
        '
        'lblReqNumber
        '
        Me.lblReqNumber.AutoSize = True
        Me.lblReqNumber.Location = New System.Drawing.Point(10, 22)
        Me.lblReqNumber.Name = "lblReqNumber"
        Me.lblReqNumber.Size = New System.Drawing.Size(47, 13)
        Me.lblReqNumber.TabIndex = 0
        Me.lblReqNumber.Text = "Number:"
        '
        'txtReqNumber
        '
        Me.txtReqNumber.Editable = False
        Me.txtReqNumber.Location = New System.Drawing.Point(80, 19)
        Me.txtReqNumber.MaxLength = 6
        Me.txtReqNumber.Name = "txtReqNumber"
        Me.txtReqNumber.Size = New System.Drawing.Size(60, 20)
        Me.txtReqNumber.TabIndex = 1
        '
        'lblReqPath
        '
        Me.lblReqPath.AutoSize = True
        Me.lblReqPath.Location = New System.Drawing.Point(10, 48)
        Me.lblReqPath.Name = "lblReqPath"
        Me.lblReqPath.Size = New System.Drawing.Size(32, 13)
        Me.lblReqPath.TabIndex = 2
        Me.lblReqPath.Text = "Path:"
        '
        'txtReqPath
        '
        Me.txtReqPath.Editable = False
        Me.txtReqPath.Location = New System.Drawing.Point(80, 45)
        Me.txtReqPath.MaxLength = 100
        Me.txtReqPath.Name = "txtReqPath"
        Me.txtReqPath.Size = New System.Drawing.Size(428, 20)
        Me.txtReqPath.TabIndex = 3
        '
        'lblReqComment
        '
        Me.lblReqComment.AutoSize = True
        Me.lblReqComment.Location = New System.Drawing.Point(10, 74)
        Me.lblReqComment.Name = "lblReqComment"
        Me.lblReqComment.Size = New System.Drawing.Size(54, 13)
        Me.lblReqComment.TabIndex = 4
        Me.lblReqComment.Text = "Comment:"
        '
        'txtReqComment
        '
        Me.txtReqComment.Editable = False
        Me.txtReqComment.Location = New System.Drawing.Point(80, 71)
        Me.txtReqComment.Multiline = True
        Me.txtReqComment.Name = "txtReqComment"
        Me.txtReqComment.Size = New System.Drawing.Size(428, 34)
        Me.txtReqComment.TabIndex = 5
        '
        'grpPO
        '
        Me.grpPO.Controls.Add(Me.lblPONumber)
        Me.grpPO.Controls.Add(Me.txtPONumber)
        Me.grpPO.Controls.Add(Me.lblPOPath)
        Me.grpPO.Controls.Add(Me.txtPOPath)
        Me.grpPO.Controls.Add(Me.lblPOComment)
        Me.grpPO.Controls.Add(Me.txtPOComment)
        Me.grpPO.Location = New System.Drawing.Point(12, 180)
        Me.grpPO.Name = "grpPO"
        Me.grpPO.Size = New System.Drawing.Size(520, 112)
        Me.grpPO.TabIndex = 3
        Me.grpPO.TabStop = False
        Me.grpPO.Text = "Purchase Order"
        '
        'lblPONumber
        '
        Me.lblPONumber.AutoSize = True
        Me.lblPONumber.Location = New System.Drawing.Point(10, 22)
        Me.lblPONumber.Name = "lblPONumber"
        Me.lblPONumber.Size = New System.Drawing.Size(47, 13)
        Me.lblPONumber.TabIndex = 0
        Me.lblPONumber.Text = "Number:"
        '
        'txtPONumber
        '
        Me.txtPONumber.Editable = False
        Me.txtPONumber.Location = New System.Drawing.Point(80, 19)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(60, 20)
        Me.txtPONumber.TabIndex = 1
        '
        'lblPOPath
        '
        Me.lblPOPath.AutoSize = True
        Me.lblPOPath.Location = New System.Drawing.Point(10, 48)
        Me.lblPOPath.Name = "lblPOPath"
        Me.lblPOPath.Size = New System.Drawing.Size(32, 13)
        Me.lblPOPath.TabIndex = 2
        Me.lblPOPath.Text = "Path:"
        '
        'txtPOPath
        '
        Me.txtPOPath.Editable = False
        Me.txtPOPath.Location = New System.Drawing.Point(80, 45)
        Me.txtPOPath.MaxLength = 100
        Me.txtPOPath.Name = "txtPOPath"
        Me.txtPOPath.Size = New System.Drawing.Size(428, 20)
        Me.txtPOPath.TabIndex = 3
        '
        'lblPOComment
        '
        Me.lblPOComment.AutoSize = True
        Me.lblPOComment.Location = New System.Drawing.Point(10, 74)
        Me.lblPOComment.Name = "lblPOComment"
        Me.lblPOComment.Size = New System.Drawing.Size(54, 13)
        Me.lblPOComment.TabIndex = 4
        Me.lblPOComment.Text = "Comment:"
        '
        'txtPOComment
        '
        Me.txtPOComment.Editable = False
        Me.txtPOComment.Location = New System.Drawing.Point(80, 71)
        Me.txtPOComment.Multiline = True
        Me.txtPOComment.Name = "txtPOComment"
        Me.txtPOComment.Size = New System.Drawing.Size(428, 34)
        Me.txtPOComment.TabIndex = 5
        '
        'frmAttachments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 302)
        Me.Controls.Add(Me.grpPO)
        Me.Controls.Add(Me.grpReq)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmAttachments"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attachments"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.grpReq.ResumeLayout(False)
        Me.grpReq.PerformLayout()
        Me.grpPO.ResumeLayout(False)
        Me.grpPO.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenReq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenPO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbOpenReq As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOpenPO As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents grpReq As System.Windows.Forms.GroupBox
    Friend WithEvents lblReqNumber As System.Windows.Forms.Label
    Friend WithEvents txtReqNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblReqPath As System.Windows.Forms.Label
    Friend WithEvents txtReqPath As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblReqComment As System.Windows.Forms.Label
    Friend WithEvents txtReqComment As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents grpPO As System.Windows.Forms.GroupBox
    Friend WithEvents lblPONumber As System.Windows.Forms.Label
    Friend WithEvents txtPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPOPath As System.Windows.Forms.Label
    Friend WithEvents txtPOPath As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPOComment As System.Windows.Forms.Label
    Friend WithEvents txtPOComment As TELTANORSystem.GUI.Controls.TELTANORTextBox
End Class
