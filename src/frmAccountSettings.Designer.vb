<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountSettings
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
        Me.btnReset = New System.Windows.Forms.Button()
        Me.txtNumOfAccts = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtNumOfCodes = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnPRemove = New System.Windows.Forms.Button()
        Me.btnPAdd = New System.Windows.Forms.Button()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lbxPseudoCodes = New System.Windows.Forms.ListBox()
        Me.txtPseudoCode = New System.Windows.Forms.TextBox()
        Me.radPBottomList = New System.Windows.Forms.RadioButton()
        Me.radPTopList = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.btnARemove = New System.Windows.Forms.Button()
        Me.btnAAdd = New System.Windows.Forms.Button()
        Me.lbxAccounts = New System.Windows.Forms.ListBox()
        Me.radABottomList = New System.Windows.Forms.RadioButton()
        Me.radATopList = New System.Windows.Forms.RadioButton()
        Me.btnClearAcct = New System.Windows.Forms.Button()
        Me.btnClearPseudo = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(756, 287)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(113, 25)
        Me.btnReset.TabIndex = 5
        Me.btnReset.Text = "Restore Defaults"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'txtNumOfAccts
        '
        Me.txtNumOfAccts.AllowNegativeNumbers = False
        Me.txtNumOfAccts.AssociateLabel = Nothing
        Me.txtNumOfAccts.AssociateLabelAutoSize = False
        Me.txtNumOfAccts.AssociateLabelHighlightOnFocus = False
        Me.txtNumOfAccts.AssociateLabelPadding = 0
        Me.txtNumOfAccts.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtNumOfAccts.AssociateLabelText = Nothing
        Me.txtNumOfAccts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNumOfAccts.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNumOfAccts.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtNumOfAccts.ChangeBackColorOnFocus = True
        Me.txtNumOfAccts.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NumbersOnly
        Me.txtNumOfAccts.Editable = True
        Me.txtNumOfAccts.EnforceLowerCase = False
        Me.txtNumOfAccts.EnforceNormalCase = False
        Me.txtNumOfAccts.EnforceUpperCase = False
        Me.txtNumOfAccts.HasAssociateLabel = False
        Me.txtNumOfAccts.Location = New System.Drawing.Point(313, 28)
        Me.txtNumOfAccts.MaxLength = 2
        Me.txtNumOfAccts.MoneyPrecision = 0
        Me.txtNumOfAccts.Name = "txtNumOfAccts"
        Me.txtNumOfAccts.Size = New System.Drawing.Size(32, 20)
        Me.txtNumOfAccts.TabIndex = 0
        Me.txtNumOfAccts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(163, 31)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(145, 13)
        Me.TeltanorLabel5.TabIndex = 58
        Me.TeltanorLabel5.Text = "Number of Accounts to save:"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(626, 287)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(113, 25)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtNumOfCodes
        '
        Me.txtNumOfCodes.AllowNegativeNumbers = False
        Me.txtNumOfCodes.AssociateLabel = Nothing
        Me.txtNumOfCodes.AssociateLabelAutoSize = False
        Me.txtNumOfCodes.AssociateLabelHighlightOnFocus = False
        Me.txtNumOfCodes.AssociateLabelPadding = 0
        Me.txtNumOfCodes.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtNumOfCodes.AssociateLabelText = Nothing
        Me.txtNumOfCodes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNumOfCodes.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNumOfCodes.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtNumOfCodes.ChangeBackColorOnFocus = True
        Me.txtNumOfCodes.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NumbersOnly
        Me.txtNumOfCodes.Editable = True
        Me.txtNumOfCodes.EnforceLowerCase = False
        Me.txtNumOfCodes.EnforceNormalCase = False
        Me.txtNumOfCodes.EnforceUpperCase = False
        Me.txtNumOfCodes.HasAssociateLabel = False
        Me.txtNumOfCodes.Location = New System.Drawing.Point(618, 28)
        Me.txtNumOfCodes.MaxLength = 2
        Me.txtNumOfCodes.MoneyPrecision = 0
        Me.txtNumOfCodes.Name = "txtNumOfCodes"
        Me.txtNumOfCodes.Size = New System.Drawing.Size(32, 20)
        Me.txtNumOfCodes.TabIndex = 1
        Me.txtNumOfCodes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(445, 31)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(169, 13)
        Me.TeltanorLabel1.TabIndex = 61
        Me.TeltanorLabel1.Text = "Number of Pseudo Codes to save:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnPRemove)
        Me.GroupBox1.Controls.Add(Me.btnPAdd)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel2)
        Me.GroupBox1.Controls.Add(Me.lbxPseudoCodes)
        Me.GroupBox1.Controls.Add(Me.txtPseudoCode)
        Me.GroupBox1.Controls.Add(Me.radPBottomList)
        Me.GroupBox1.Controls.Add(Me.radPTopList)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 63)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(857, 98)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Favorite Pseudo Codes"
        '
        'btnPRemove
        '
        Me.btnPRemove.Location = New System.Drawing.Point(401, 59)
        Me.btnPRemove.Name = "btnPRemove"
        Me.btnPRemove.Size = New System.Drawing.Size(32, 25)
        Me.btnPRemove.TabIndex = 4
        Me.btnPRemove.Text = "<<"
        Me.btnPRemove.UseVisualStyleBackColor = True
        '
        'btnPAdd
        '
        Me.btnPAdd.Location = New System.Drawing.Point(401, 28)
        Me.btnPAdd.Name = "btnPAdd"
        Me.btnPAdd.Size = New System.Drawing.Size(32, 25)
        Me.btnPAdd.TabIndex = 3
        Me.btnPAdd.Text = ">>"
        Me.btnPAdd.UseVisualStyleBackColor = True
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(36, 31)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(74, 13)
        Me.TeltanorLabel2.TabIndex = 59
        Me.TeltanorLabel2.Text = "Pseudo Code:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'lbxPseudoCodes
        '
        Me.lbxPseudoCodes.AllowDrop = True
        Me.lbxPseudoCodes.FormattingEnabled = True
        Me.lbxPseudoCodes.Location = New System.Drawing.Point(440, 23)
        Me.lbxPseudoCodes.Name = "lbxPseudoCodes"
        Me.lbxPseudoCodes.Size = New System.Drawing.Size(405, 69)
        Me.lbxPseudoCodes.TabIndex = 5
        '
        'txtPseudoCode
        '
        Me.txtPseudoCode.Location = New System.Drawing.Point(116, 28)
        Me.txtPseudoCode.MaxLength = 12
        Me.txtPseudoCode.Name = "txtPseudoCode"
        Me.txtPseudoCode.Size = New System.Drawing.Size(100, 20)
        Me.txtPseudoCode.TabIndex = 0
        '
        'radPBottomList
        '
        Me.radPBottomList.AutoSize = True
        Me.radPBottomList.Location = New System.Drawing.Point(216, 63)
        Me.radPBottomList.Name = "radPBottomList"
        Me.radPBottomList.Size = New System.Drawing.Size(136, 17)
        Me.radPBottomList.TabIndex = 2
        Me.radPBottomList.TabStop = True
        Me.radPBottomList.Text = "At bottom of Pseudo list"
        Me.radPBottomList.UseVisualStyleBackColor = True
        '
        'radPTopList
        '
        Me.radPTopList.AutoSize = True
        Me.radPTopList.Location = New System.Drawing.Point(29, 63)
        Me.radPTopList.Name = "radPTopList"
        Me.radPTopList.Size = New System.Drawing.Size(119, 17)
        Me.radPTopList.TabIndex = 1
        Me.radPTopList.TabStop = True
        Me.radPTopList.Text = "At top of Pseudo list"
        Me.radPTopList.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtAccount)
        Me.GroupBox2.Controls.Add(Me.btnARemove)
        Me.GroupBox2.Controls.Add(Me.btnAAdd)
        Me.GroupBox2.Controls.Add(Me.lbxAccounts)
        Me.GroupBox2.Controls.Add(Me.radABottomList)
        Me.GroupBox2.Controls.Add(Me.radATopList)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 167)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(857, 114)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Favorite Accounts"
        '
        'txtAccount
        '
        Me.txtAccount.AcctTitle = "Set Fields"
        Me.txtAccount.AllowDropList = True
        Me.txtAccount.AllowLookUp = False
        Me.txtAccount.AllowPseudo = True
        Me.txtAccount.AllowQuestionMark = True
        Me.txtAccount.AllowQuestionMarksHistory = False
        Me.txtAccount.AssociateLabelAutoSize = False
        Me.txtAccount.AssociateLabelHighlightOnFocus = True
        Me.txtAccount.AssociateLabelPadding = 5
        Me.txtAccount.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.txtAccount.AssociateLabelText = "Set Fields"
        Me.txtAccount.BackColor = System.Drawing.Color.White
        Me.txtAccount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAccount.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.txtAccount.ChangeBackColorOnFocus = True
        Me.txtAccount.ClipText = ""
        Me.txtAccount.DataName = "Account"
        Me.txtAccount.Editable = True
        Me.txtAccount.FldCount = 0
        Me.txtAccount.FldPresetAllFields = ""
        Me.txtAccount.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtAccount.FormattedText = ""
        Me.txtAccount.FormattingEnabled = True
        Me.txtAccount.GrowOnGotFocus = False
        Me.txtAccount.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.txtAccount.HasAssociateLabel = True
        Me.txtAccount.IsMasterFile = False
        Me.txtAccount.Location = New System.Drawing.Point(27, 41)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.txtAccount.PseudoMode = False
        Me.txtAccount.SelLength = 0
        Me.txtAccount.SelStart = 0
        Me.txtAccount.Size = New System.Drawing.Size(358, 22)
        Me.txtAccount.TabIndex = 0
        '
        'btnARemove
        '
        Me.btnARemove.Location = New System.Drawing.Point(401, 72)
        Me.btnARemove.Name = "btnARemove"
        Me.btnARemove.Size = New System.Drawing.Size(32, 25)
        Me.btnARemove.TabIndex = 4
        Me.btnARemove.Text = "<<"
        Me.btnARemove.UseVisualStyleBackColor = True
        '
        'btnAAdd
        '
        Me.btnAAdd.Location = New System.Drawing.Point(401, 41)
        Me.btnAAdd.Name = "btnAAdd"
        Me.btnAAdd.Size = New System.Drawing.Size(32, 25)
        Me.btnAAdd.TabIndex = 3
        Me.btnAAdd.Text = ">>"
        Me.btnAAdd.UseVisualStyleBackColor = True
        '
        'lbxAccounts
        '
        Me.lbxAccounts.AllowDrop = True
        Me.lbxAccounts.FormattingEnabled = True
        Me.lbxAccounts.Location = New System.Drawing.Point(440, 35)
        Me.lbxAccounts.Name = "lbxAccounts"
        Me.lbxAccounts.Size = New System.Drawing.Size(411, 69)
        Me.lbxAccounts.TabIndex = 5
        '
        'radABottomList
        '
        Me.radABottomList.AutoSize = True
        Me.radABottomList.Location = New System.Drawing.Point(216, 76)
        Me.radABottomList.Name = "radABottomList"
        Me.radABottomList.Size = New System.Drawing.Size(140, 17)
        Me.radABottomList.TabIndex = 2
        Me.radABottomList.TabStop = True
        Me.radABottomList.Text = "At bottom of Account list"
        Me.radABottomList.UseVisualStyleBackColor = True
        '
        'radATopList
        '
        Me.radATopList.AutoSize = True
        Me.radATopList.Location = New System.Drawing.Point(29, 76)
        Me.radATopList.Name = "radATopList"
        Me.radATopList.Size = New System.Drawing.Size(123, 17)
        Me.radATopList.TabIndex = 1
        Me.radATopList.TabStop = True
        Me.radATopList.Text = "At top of Account list"
        Me.radATopList.UseVisualStyleBackColor = True
        '
        'btnClearAcct
        '
        Me.btnClearAcct.Location = New System.Drawing.Point(351, 25)
        Me.btnClearAcct.Name = "btnClearAcct"
        Me.btnClearAcct.Size = New System.Drawing.Size(61, 25)
        Me.btnClearAcct.TabIndex = 62
        Me.btnClearAcct.Text = "Clear List"
        Me.btnClearAcct.UseVisualStyleBackColor = True
        '
        'btnClearPseudo
        '
        Me.btnClearPseudo.Location = New System.Drawing.Point(656, 25)
        Me.btnClearPseudo.Name = "btnClearPseudo"
        Me.btnClearPseudo.Size = New System.Drawing.Size(61, 25)
        Me.btnClearPseudo.TabIndex = 63
        Me.btnClearPseudo.Text = "Clear List"
        Me.btnClearPseudo.UseVisualStyleBackColor = True
        '
        'frmAccountSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(881, 328)
        Me.Controls.Add(Me.btnClearPseudo)
        Me.Controls.Add(Me.btnClearAcct)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtNumOfCodes)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtNumOfAccts)
        Me.Controls.Add(Me.TeltanorLabel5)
        Me.Controls.Add(Me.btnReset)
        Me.Name = "frmAccountSettings"
        Me.Text = "frmAccountSettings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents txtNumOfAccts As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtNumOfCodes As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPRemove As System.Windows.Forms.Button
    Friend WithEvents btnPAdd As System.Windows.Forms.Button
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lbxPseudoCodes As System.Windows.Forms.ListBox
    Friend WithEvents txtPseudoCode As System.Windows.Forms.TextBox
    Friend WithEvents radPBottomList As System.Windows.Forms.RadioButton
    Friend WithEvents radPTopList As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnARemove As System.Windows.Forms.Button
    Friend WithEvents btnAAdd As System.Windows.Forms.Button
    Friend WithEvents lbxAccounts As System.Windows.Forms.ListBox
    Friend WithEvents radABottomList As System.Windows.Forms.RadioButton
    Friend WithEvents radATopList As System.Windows.Forms.RadioButton
    Friend WithEvents txtAccount As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents btnClearAcct As System.Windows.Forms.Button
    Friend WithEvents btnClearPseudo As System.Windows.Forms.Button
End Class
