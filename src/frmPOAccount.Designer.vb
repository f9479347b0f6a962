<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOAccount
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
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblVendor = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtVendor = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblLine = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtLine = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblAccount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.acctAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.lblAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtAmount = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.lblStatus = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboStatus = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.btnOK = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.btnCancel = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.SuspendLayout()
        '
        'lblPONum
        '
        Me.lblPONum.AutoSize = True
        Me.lblPONum.Location = New System.Drawing.Point(20, 18)
        Me.lblPONum.Name = "lblPONum"
        Me.lblPONum.Size = New System.Drawing.Size(84, 13)
        Me.lblPONum.TabIndex = 10
        Me.lblPONum.Text = "Purchase Order:"
        '
        'txtPONumber
        '
        Me.txtPONumber.Editable = False
        Me.txtPONumber.Location = New System.Drawing.Point(110, 15)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.Size = New System.Drawing.Size(60, 20)
        Me.txtPONumber.TabIndex = 11
        Me.txtPONumber.TabStop = False
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.Location = New System.Drawing.Point(60, 44)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(44, 13)
        Me.lblVendor.TabIndex = 12
        Me.lblVendor.Text = "Vendor:"
        '
        'txtVendor
        '
        Me.txtVendor.Editable = False
        Me.txtVendor.Location = New System.Drawing.Point(110, 41)
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.Size = New System.Drawing.Size(358, 20)
        Me.txtVendor.TabIndex = 13
        Me.txtVendor.TabStop = False
        '
        'lblLine
        '
        Me.lblLine.AutoSize = True
        Me.lblLine.Location = New System.Drawing.Point(74, 70)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(30, 13)
        Me.lblLine.TabIndex = 14
        Me.lblLine.Text = "Line:"
        '
        'txtLine
        '
        Me.txtLine.Editable = False
        Me.txtLine.Location = New System.Drawing.Point(110, 67)
        Me.txtLine.Name = "txtLine"
        Me.txtLine.Size = New System.Drawing.Size(60, 20)
        Me.txtLine.TabIndex = 15
        Me.txtLine.TabStop = False
        '
        'lblAccount
        '
        Me.lblAccount.AutoSize = True
        Me.lblAccount.Location = New System.Drawing.Point(54, 98)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(50, 13)
        Me.lblAccount.TabIndex = 16
        Me.lblAccount.Text = "Account:"
        '
        'acctAccount
        '
        Me.acctAccount.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.acctAccount.Location = New System.Drawing.Point(110, 94)
        Me.acctAccount.Name = "acctAccount"
        Me.acctAccount.Size = New System.Drawing.Size(358, 22)
        Me.acctAccount.TabIndex = 0
        '
        'lblAmount
        '
        Me.lblAmount.AutoSize = True
        Me.lblAmount.Location = New System.Drawing.Point(58, 127)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(46, 13)
        Me.lblAmount.TabIndex = 17
        Me.lblAmount.Text = "Amount:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(110, 124)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(130, 20)
        Me.txtAmount.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(42, 156)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(62, 13)
        Me.lblStatus.TabIndex = 18
        Me.lblStatus.Text = "Pay Status:"
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.Location = New System.Drawing.Point(110, 152)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(240, 21)
        Me.cboStatus.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(160, 190)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(252, 190)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmPOAccount
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(488, 228)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.acctAccount)
        Me.Controls.Add(Me.lblAccount)
        Me.Controls.Add(Me.txtLine)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.txtVendor)
        Me.Controls.Add(Me.lblVendor)
        Me.Controls.Add(Me.txtPONumber)
        Me.Controls.Add(Me.lblPONum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPOAccount"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Purchase Order Account"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPONum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblVendor As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtVendor As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblLine As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtLine As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblAccount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents acctAccount As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents lblAmount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtAmount As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents lblStatus As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboStatus As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents btnOK As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents btnCancel As TELTANORSystem.GUI.Controls.TELTANORCommandButton
End Class
