<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOQuickView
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ckbHIVendorShipping = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.ckbHIVendorPhone = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.ckbHIHeader = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.ckbHIHeaderLabels = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ckbIIItemReceipt = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.ckbIIItemDesc = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.ckbIIItemAccount = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.ckbIIItemData = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.ckbIIHeaderLabels = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ckbASItemAccount = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.ckbASHeaderLabels = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnFullText = New System.Windows.Forms.RadioButton
        Me.btnCodes = New System.Windows.Forms.RadioButton
        Me.btnHide = New System.Windows.Forms.RadioButton
        Me.btnReset = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ckbHIVendorShipping)
        Me.GroupBox1.Controls.Add(Me.ckbHIVendorPhone)
        Me.GroupBox1.Controls.Add(Me.ckbHIHeader)
        Me.GroupBox1.Controls.Add(Me.ckbHIHeaderLabels)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(174, 119)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header Info"
        '
        'ckbHIVendorShipping
        '
        Me.ckbHIVendorShipping.AutoSize = True
        Me.ckbHIVendorShipping.Editable = True
        Me.ckbHIVendorShipping.Location = New System.Drawing.Point(19, 88)
        Me.ckbHIVendorShipping.Name = "ckbHIVendorShipping"
        Me.ckbHIVendorShipping.Size = New System.Drawing.Size(125, 17)
        Me.ckbHIVendorShipping.TabIndex = 3
        Me.ckbHIVendorShipping.Text = "Include Shipping info"
        Me.ckbHIVendorShipping.UseVisualStyleBackColor = True
        '
        'ckbHIVendorPhone
        '
        Me.ckbHIVendorPhone.AutoSize = True
        Me.ckbHIVendorPhone.Editable = True
        Me.ckbHIVendorPhone.Location = New System.Drawing.Point(19, 65)
        Me.ckbHIVendorPhone.Name = "ckbHIVendorPhone"
        Me.ckbHIVendorPhone.Size = New System.Drawing.Size(132, 17)
        Me.ckbHIVendorPhone.TabIndex = 2
        Me.ckbHIVendorPhone.Text = "Include Vendor Phone"
        Me.ckbHIVendorPhone.UseVisualStyleBackColor = True
        '
        'ckbHIHeader
        '
        Me.ckbHIHeader.AutoSize = True
        Me.ckbHIHeader.Editable = True
        Me.ckbHIHeader.Location = New System.Drawing.Point(19, 42)
        Me.ckbHIHeader.Name = "ckbHIHeader"
        Me.ckbHIHeader.Size = New System.Drawing.Size(99, 17)
        Me.ckbHIHeader.TabIndex = 1
        Me.ckbHIHeader.Text = "Include Header"
        Me.ckbHIHeader.UseVisualStyleBackColor = True
        '
        'ckbHIHeaderLabels
        '
        Me.ckbHIHeaderLabels.AutoSize = True
        Me.ckbHIHeaderLabels.Editable = True
        Me.ckbHIHeaderLabels.Location = New System.Drawing.Point(19, 19)
        Me.ckbHIHeaderLabels.Name = "ckbHIHeaderLabels"
        Me.ckbHIHeaderLabels.Size = New System.Drawing.Size(133, 17)
        Me.ckbHIHeaderLabels.TabIndex = 0
        Me.ckbHIHeaderLabels.Text = "Include Header Labels"
        Me.ckbHIHeaderLabels.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ckbIIItemReceipt)
        Me.GroupBox2.Controls.Add(Me.ckbIIItemDesc)
        Me.GroupBox2.Controls.Add(Me.ckbIIItemAccount)
        Me.GroupBox2.Controls.Add(Me.ckbIIItemData)
        Me.GroupBox2.Controls.Add(Me.ckbIIHeaderLabels)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 137)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 141)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Item Info"
        '
        'ckbIIItemReceipt
        '
        Me.ckbIIItemReceipt.AutoSize = True
        Me.ckbIIItemReceipt.Editable = True
        Me.ckbIIItemReceipt.Location = New System.Drawing.Point(19, 111)
        Me.ckbIIItemReceipt.Name = "ckbIIItemReceipt"
        Me.ckbIIItemReceipt.Size = New System.Drawing.Size(124, 17)
        Me.ckbIIItemReceipt.TabIndex = 14
        Me.ckbIIItemReceipt.Text = "Include Item Receipt"
        Me.ckbIIItemReceipt.UseVisualStyleBackColor = True
        '
        'ckbIIItemDesc
        '
        Me.ckbIIItemDesc.AutoSize = True
        Me.ckbIIItemDesc.Editable = True
        Me.ckbIIItemDesc.Location = New System.Drawing.Point(19, 88)
        Me.ckbIIItemDesc.Name = "ckbIIItemDesc"
        Me.ckbIIItemDesc.Size = New System.Drawing.Size(140, 17)
        Me.ckbIIItemDesc.TabIndex = 10
        Me.ckbIIItemDesc.Text = "Include Item Description"
        Me.ckbIIItemDesc.UseVisualStyleBackColor = True
        '
        'ckbIIItemAccount
        '
        Me.ckbIIItemAccount.AutoSize = True
        Me.ckbIIItemAccount.Editable = True
        Me.ckbIIItemAccount.Location = New System.Drawing.Point(19, 65)
        Me.ckbIIItemAccount.Name = "ckbIIItemAccount"
        Me.ckbIIItemAccount.Size = New System.Drawing.Size(127, 17)
        Me.ckbIIItemAccount.TabIndex = 6
        Me.ckbIIItemAccount.Text = "Include Item Account"
        Me.ckbIIItemAccount.UseVisualStyleBackColor = True
        '
        'ckbIIItemData
        '
        Me.ckbIIItemData.AutoSize = True
        Me.ckbIIItemData.Editable = True
        Me.ckbIIItemData.Location = New System.Drawing.Point(19, 42)
        Me.ckbIIItemData.Name = "ckbIIItemData"
        Me.ckbIIItemData.Size = New System.Drawing.Size(110, 17)
        Me.ckbIIItemData.TabIndex = 2
        Me.ckbIIItemData.Text = "Include Item Data"
        Me.ckbIIItemData.UseVisualStyleBackColor = True
        '
        'ckbIIHeaderLabels
        '
        Me.ckbIIHeaderLabels.AutoSize = True
        Me.ckbIIHeaderLabels.Editable = True
        Me.ckbIIHeaderLabels.Location = New System.Drawing.Point(19, 19)
        Me.ckbIIHeaderLabels.Name = "ckbIIHeaderLabels"
        Me.ckbIIHeaderLabels.Size = New System.Drawing.Size(133, 17)
        Me.ckbIIHeaderLabels.TabIndex = 1
        Me.ckbIIHeaderLabels.Text = "Include Header Labels"
        Me.ckbIIHeaderLabels.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ckbASItemAccount)
        Me.GroupBox3.Controls.Add(Me.ckbASHeaderLabels)
        Me.GroupBox3.Location = New System.Drawing.Point(200, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(174, 73)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "PO Acct Summary"
        '
        'ckbASItemAccount
        '
        Me.ckbASItemAccount.AutoSize = True
        Me.ckbASItemAccount.Editable = True
        Me.ckbASItemAccount.Location = New System.Drawing.Point(19, 42)
        Me.ckbASItemAccount.Name = "ckbASItemAccount"
        Me.ckbASItemAccount.Size = New System.Drawing.Size(147, 17)
        Me.ckbASItemAccount.TabIndex = 18
        Me.ckbASItemAccount.Text = "Include Req/PO Account"
        Me.ckbASItemAccount.UseVisualStyleBackColor = True
        '
        'ckbASHeaderLabels
        '
        Me.ckbASHeaderLabels.AutoSize = True
        Me.ckbASHeaderLabels.Editable = True
        Me.ckbASHeaderLabels.Location = New System.Drawing.Point(19, 19)
        Me.ckbASHeaderLabels.Name = "ckbASHeaderLabels"
        Me.ckbASHeaderLabels.Size = New System.Drawing.Size(133, 17)
        Me.ckbASHeaderLabels.TabIndex = 1
        Me.ckbASHeaderLabels.Text = "Include Header Labels"
        Me.ckbASHeaderLabels.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnFullText)
        Me.GroupBox4.Controls.Add(Me.btnCodes)
        Me.GroupBox4.Controls.Add(Me.btnHide)
        Me.GroupBox4.Location = New System.Drawing.Point(200, 88)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(174, 88)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Beg/End Messages"
        '
        'btnFullText
        '
        Me.btnFullText.AutoSize = True
        Me.btnFullText.Location = New System.Drawing.Point(19, 65)
        Me.btnFullText.Name = "btnFullText"
        Me.btnFullText.Size = New System.Drawing.Size(91, 17)
        Me.btnFullText.TabIndex = 2
        Me.btnFullText.TabStop = True
        Me.btnFullText.Text = "View Full Text"
        Me.btnFullText.UseVisualStyleBackColor = True
        '
        'btnCodes
        '
        Me.btnCodes.AutoSize = True
        Me.btnCodes.Location = New System.Drawing.Point(19, 42)
        Me.btnCodes.Name = "btnCodes"
        Me.btnCodes.Size = New System.Drawing.Size(81, 17)
        Me.btnCodes.TabIndex = 1
        Me.btnCodes.TabStop = True
        Me.btnCodes.Text = "View Codes"
        Me.btnCodes.UseVisualStyleBackColor = True
        '
        'btnHide
        '
        Me.btnHide.AutoSize = True
        Me.btnHide.Location = New System.Drawing.Point(19, 19)
        Me.btnHide.Name = "btnHide"
        Me.btnHide.Size = New System.Drawing.Size(98, 17)
        Me.btnHide.TabIndex = 0
        Me.btnHide.TabStop = True
        Me.btnHide.Text = "Hide Messages"
        Me.btnHide.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(253, 225)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(113, 23)
        Me.btnReset.TabIndex = 4
        Me.btnReset.Text = "Restore Defaults"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'frmPOQuickView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(396, 333)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmPOQuickView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PO Quick View Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ckbHIHeader As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbHIHeaderLabels As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIHeaderLabels As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIItemData As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIItemReceipt As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIItemDesc As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIItemAccount As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbASHeaderLabels As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbASItemAccount As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFullText As System.Windows.Forms.RadioButton
    Friend WithEvents btnCodes As System.Windows.Forms.RadioButton
    Friend WithEvents btnHide As System.Windows.Forms.RadioButton
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents ckbHIVendorShipping As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbHIVendorPhone As TELTANORSystem.GUI.Controls.TELTANORCheckBox
End Class
