<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRQHoldUnapprove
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
        Me.txtReason = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel27 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPerson = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPerson = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.btnCancel = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.btnOK = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboAction = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.SuspendLayout()
        '
        'txtReason
        '
        Me.txtReason.AllowNegativeNumbers = False
        Me.txtReason.AssociateLabel = Nothing
        Me.txtReason.AssociateLabelAutoSize = False
        Me.txtReason.AssociateLabelHighlightOnFocus = False
        Me.txtReason.AssociateLabelPadding = 0
        Me.txtReason.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtReason.AssociateLabelText = Nothing
        Me.txtReason.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReason.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReason.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReason.ChangeBackColorOnFocus = True
        Me.txtReason.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtReason.Editable = True
        Me.txtReason.EnforceLowerCase = False
        Me.txtReason.EnforceNormalCase = False
        Me.txtReason.EnforceUpperCase = False
        Me.txtReason.HasAssociateLabel = False
        Me.txtReason.Location = New System.Drawing.Point(150, 111)
        Me.txtReason.MaxLength = 30
        Me.txtReason.MoneyPrecision = 2
        Me.txtReason.Name = "txtReason"
        Me.txtReason.Size = New System.Drawing.Size(220, 20)
        Me.txtReason.TabIndex = 87
        '
        'TeltanorLabel27
        '
        Me.TeltanorLabel27.AutoSize = True
        Me.TeltanorLabel27.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel27.BorderWidth = 1.3!
        Me.TeltanorLabel27.Location = New System.Drawing.Point(44, 114)
        Me.TeltanorLabel27.Name = "TeltanorLabel27"
        Me.TeltanorLabel27.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.Size = New System.Drawing.Size(100, 13)
        Me.TeltanorLabel27.TabIndex = 95
        Me.TeltanorLabel27.Text = "Purchasing Reason"
        Me.TeltanorLabel27.WillDrawBorder = True
        '
        'txtPerson
        '
        Me.txtPerson.AllowNegativeNumbers = False
        Me.txtPerson.AssociateLabel = Nothing
        Me.txtPerson.AssociateLabelAutoSize = False
        Me.txtPerson.AssociateLabelHighlightOnFocus = False
        Me.txtPerson.AssociateLabelPadding = 0
        Me.txtPerson.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPerson.AssociateLabelText = Nothing
        Me.txtPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPerson.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPerson.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPerson.ChangeBackColorOnFocus = True
        Me.txtPerson.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtPerson.Editable = True
        Me.txtPerson.EnforceLowerCase = False
        Me.txtPerson.EnforceNormalCase = False
        Me.txtPerson.EnforceUpperCase = False
        Me.txtPerson.HasAssociateLabel = False
        Me.txtPerson.Location = New System.Drawing.Point(150, 139)
        Me.txtPerson.MaxLength = 8
        Me.txtPerson.MoneyPrecision = 2
        Me.txtPerson.Name = "txtPerson"
        Me.txtPerson.Size = New System.Drawing.Size(84, 20)
        Me.txtPerson.TabIndex = 88
        '
        'lblPerson
        '
        Me.lblPerson.AutoSize = True
        Me.lblPerson.BorderColor = System.Drawing.Color.Blue
        Me.lblPerson.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPerson.BorderWidth = 1.3!
        Me.lblPerson.Location = New System.Drawing.Point(45, 142)
        Me.lblPerson.Name = "lblPerson"
        Me.lblPerson.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPerson.Size = New System.Drawing.Size(99, 13)
        Me.lblPerson.TabIndex = 94
        Me.lblPerson.Text = "Purchasing Person:"
        Me.lblPerson.WillDrawBorder = True
        '
        'dtpDate
        '
        Me.dtpDate.AssociateLabel = Nothing
        Me.dtpDate.AssociateLabelAutoSize = False
        Me.dtpDate.AssociateLabelHighlightOnFocus = False
        Me.dtpDate.AssociateLabelPadding = 0
        Me.dtpDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.dtpDate.AssociateLabelText = Nothing
        Me.dtpDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpDate.CustomFormat = "MM/dd/yyyy"
        Me.dtpDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.StayDoNotFix
        Me.dtpDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.dtpDate.Editable = True
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDate.HasAssociateLabel = False
        Me.dtpDate.Location = New System.Drawing.Point(150, 85)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANOR
        Me.dtpDate.TabIndex = 86
        Me.dtpDate.TabStop = False
        Me.dtpDate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(55, 89)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(89, 13)
        Me.TeltanorLabel3.TabIndex = 93
        Me.TeltanorLabel3.Text = "Purchasing Date:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'btnCancel
        '
        Me.btnCancel.DisabledImage = Nothing
        Me.btnCancel.DisabledImageFileName = Nothing
        Me.btnCancel.EnabledImage = Nothing
        Me.btnCancel.EnabledImageFileName = Nothing
        Me.btnCancel.HighlightColor = System.Drawing.Color.Blue
        Me.btnCancel.HighlightOnMouseHover = True
        Me.btnCancel.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.btnCancel.HighlightRectOffset = 5
        Me.btnCancel.HighlightWidth = CType(1.0!, Single)
        Me.btnCancel.Location = New System.Drawing.Point(216, 178)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 90
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DisabledImage = Nothing
        Me.btnOK.DisabledImageFileName = Nothing
        Me.btnOK.EnabledImage = Nothing
        Me.btnOK.EnabledImageFileName = Nothing
        Me.btnOK.HighlightColor = System.Drawing.Color.Blue
        Me.btnOK.HighlightOnMouseHover = True
        Me.btnOK.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.btnOK.HighlightRectOffset = 5
        Me.btnOK.HighlightWidth = CType(1.0!, Single)
        Me.btnOK.Location = New System.Drawing.Point(124, 178)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 89
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(48, 61)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(96, 13)
        Me.TeltanorLabel1.TabIndex = 92
        Me.TeltanorLabel1.Text = "Purchasing Action:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'cboAction
        '
        Me.cboAction.AssociateLabel = Nothing
        Me.cboAction.AssociateLabelAutoSize = False
        Me.cboAction.AssociateLabelHighlightOnFocus = False
        Me.cboAction.AssociateLabelPadding = 0
        Me.cboAction.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAction.AssociateLabelText = Nothing
        Me.cboAction.BackColor = System.Drawing.Color.White
        Me.cboAction.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAction.Editable = True
        Me.cboAction.FormattingEnabled = True
        Me.cboAction.GrowOnGotFocus = False
        Me.cboAction.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAction.HasAssociateLabel = False
        Me.cboAction.IsMasterFile = False
        Me.cboAction.Location = New System.Drawing.Point(150, 58)
        Me.cboAction.Name = "cboAction"
        Me.cboAction.Size = New System.Drawing.Size(220, 21)
        Me.cboAction.TabIndex = 85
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
        Me.txtReqNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNum.ChangeBackColorOnFocus = True
        Me.txtReqNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numbers
        Me.txtReqNum.Editable = True
        Me.txtReqNum.EnforceLowerCase = False
        Me.txtReqNum.EnforceNormalCase = False
        Me.txtReqNum.EnforceUpperCase = False
        Me.txtReqNum.HasAssociateLabel = False
        Me.txtReqNum.Location = New System.Drawing.Point(150, 32)
        Me.txtReqNum.MaxLength = 6
        Me.txtReqNum.MoneyPrecision = 2
        Me.txtReqNum.Name = "txtReqNum"
        Me.txtReqNum.Size = New System.Drawing.Size(48, 20)
        Me.txtReqNum.TabIndex = 84
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(82, 35)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel12.TabIndex = 91
        Me.TeltanorLabel12.Text = "Requisition:"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'frmRQHoldUnapprove
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(415, 232)
        Me.Controls.Add(Me.txtReason)
        Me.Controls.Add(Me.TeltanorLabel27)
        Me.Controls.Add(Me.txtPerson)
        Me.Controls.Add(Me.lblPerson)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.cboAction)
        Me.Controls.Add(Me.txtReqNum)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Name = "frmRQHoldUnapprove"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hold/Unapprove PO"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtReason As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel27 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPerson As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPerson As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents btnCancel As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents btnOK As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboAction As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtReqNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
End Class
