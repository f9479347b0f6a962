<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRQBAUpdate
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
        Me.btnCancel = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.btnOK = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboBoardAction = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpBADate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtAgendaItem = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel27 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtApprovalPerson = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPerson = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.SuspendLayout()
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
        Me.btnCancel.HighlightWidth = 1.0!
        Me.btnCancel.Location = New System.Drawing.Point(216, 178)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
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
        Me.btnOK.HighlightWidth = 1.0!
        Me.btnOK.Location = New System.Drawing.Point(124, 178)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(104, 61)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(71, 13)
        Me.TeltanorLabel1.TabIndex = 63
        Me.TeltanorLabel1.Text = "Board Action:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'cboBoardAction
        '
        Me.cboBoardAction.AssociateLabel = Nothing
        Me.cboBoardAction.AssociateLabelAutoSize = False
        Me.cboBoardAction.AssociateLabelHighlightOnFocus = False
        Me.cboBoardAction.AssociateLabelPadding = 0
        Me.cboBoardAction.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.TELTANORLeftOfControl
        Me.cboBoardAction.AssociateLabelText = Nothing
        Me.cboBoardAction.BackColor = System.Drawing.Color.White
        Me.cboBoardAction.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBoardAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBoardAction.Editable = True
        Me.cboBoardAction.FormattingEnabled = True
        Me.cboBoardAction.GrowOnGotFocus = False
        Me.cboBoardAction.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.TELTANORControlGrowToFitNone
        Me.cboBoardAction.HasAssociateLabel = False
        Me.cboBoardAction.IsMasterFile = False
        Me.cboBoardAction.Location = New System.Drawing.Point(181, 58)
        Me.cboBoardAction.Name = "cboBoardAction"
        Me.cboBoardAction.Size = New System.Drawing.Size(211, 21)
        Me.cboBoardAction.TabIndex = 1
        '
        'txtReqNum
        '
        Me.txtReqNum.AllowNegativeNumbers = False
        Me.txtReqNum.AssociateLabel = Nothing
        Me.txtReqNum.AssociateLabelAutoSize = False
        Me.txtReqNum.AssociateLabelHighlightOnFocus = False
        Me.txtReqNum.AssociateLabelPadding = 0
        Me.txtReqNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.TELTANORLeftOfControl
        Me.txtReqNum.AssociateLabelText = Nothing
        Me.txtReqNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNum.ChangeBackColorOnFocus = True
        Me.txtReqNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.IntegersOnly
        Me.txtReqNum.Editable = True
        Me.txtReqNum.EnforceLowerCase = False
        Me.txtReqNum.EnforceNormalCase = False
        Me.txtReqNum.EnforceUpperCase = False
        Me.txtReqNum.HasAssociateLabel = False
        Me.txtReqNum.Location = New System.Drawing.Point(181, 32)
        Me.txtReqNum.MaxLength = 6
        Me.txtReqNum.MoneyPrecision = 2
        Me.txtReqNum.Name = "txtReqNum"
        Me.txtReqNum.Size = New System.Drawing.Size(48, 20)
        Me.txtReqNum.TabIndex = 0
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(113, 35)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel12.TabIndex = 61
        Me.TeltanorLabel12.Text = "Requisition:"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'dtpBADate
        '
        Me.dtpBADate.AssociateLabel = Nothing
        Me.dtpBADate.AssociateLabelAutoSize = False
        Me.dtpBADate.AssociateLabelHighlightOnFocus = False
        Me.dtpBADate.AssociateLabelPadding = 0
        Me.dtpBADate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.TELTANORLeftOfControl
        Me.dtpBADate.AssociateLabelText = Nothing
        Me.dtpBADate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpBADate.CustomFormat = "MM/dd/yyyy"
        Me.dtpBADate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.TELTANORDoNothing
        Me.dtpBADate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.TELTANORDateOnlyShort
        Me.dtpBADate.Editable = True
        Me.dtpBADate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBADate.HasAssociateLabel = False
        Me.dtpBADate.Location = New System.Drawing.Point(181, 85)
        Me.dtpBADate.Name = "dtpBADate"
        Me.dtpBADate.Size = New System.Drawing.Size(84, 20)
        Me.dtpBADate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANORDatePickerStyleText
        Me.dtpBADate.TabIndex = 2
        Me.dtpBADate.TabStop = False
        Me.dtpBADate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(78, 89)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(97, 13)
        Me.TeltanorLabel3.TabIndex = 66
        Me.TeltanorLabel3.Text = "Board Action Date:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'txtAgendaItem
        '
        Me.txtAgendaItem.AllowNegativeNumbers = False
        Me.txtAgendaItem.AssociateLabel = Nothing
        Me.txtAgendaItem.AssociateLabelAutoSize = False
        Me.txtAgendaItem.AssociateLabelHighlightOnFocus = False
        Me.txtAgendaItem.AssociateLabelPadding = 0
        Me.txtAgendaItem.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.TELTANORLeftOfControl
        Me.txtAgendaItem.AssociateLabelText = Nothing
        Me.txtAgendaItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAgendaItem.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAgendaItem.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAgendaItem.ChangeBackColorOnFocus = True
        Me.txtAgendaItem.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharacters
        Me.txtAgendaItem.Editable = True
        Me.txtAgendaItem.EnforceLowerCase = False
        Me.txtAgendaItem.EnforceNormalCase = False
        Me.txtAgendaItem.EnforceUpperCase = False
        Me.txtAgendaItem.HasAssociateLabel = False
        Me.txtAgendaItem.Location = New System.Drawing.Point(181, 111)
        Me.txtAgendaItem.MaxLength = 8
        Me.txtAgendaItem.MoneyPrecision = 2
        Me.txtAgendaItem.Name = "txtAgendaItem"
        Me.txtAgendaItem.Size = New System.Drawing.Size(84, 20)
        Me.txtAgendaItem.TabIndex = 3
        '
        'TeltanorLabel27
        '
        Me.TeltanorLabel27.AutoSize = True
        Me.TeltanorLabel27.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel27.BorderWidth = 1.3!
        Me.TeltanorLabel27.Location = New System.Drawing.Point(41, 114)
        Me.TeltanorLabel27.Name = "TeltanorLabel27"
        Me.TeltanorLabel27.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.Size = New System.Drawing.Size(134, 13)
        Me.TeltanorLabel27.TabIndex = 71
        Me.TeltanorLabel27.Text = "Board Action Agenda Item:"
        Me.TeltanorLabel27.WillDrawBorder = True
        '
        'txtApprovalPerson
        '
        Me.txtApprovalPerson.AllowNegativeNumbers = False
        Me.txtApprovalPerson.AssociateLabel = Nothing
        Me.txtApprovalPerson.AssociateLabelAutoSize = False
        Me.txtApprovalPerson.AssociateLabelHighlightOnFocus = False
        Me.txtApprovalPerson.AssociateLabelPadding = 0
        Me.txtApprovalPerson.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.TELTANORLeftOfControl
        Me.txtApprovalPerson.AssociateLabelText = Nothing
        Me.txtApprovalPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtApprovalPerson.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtApprovalPerson.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtApprovalPerson.ChangeBackColorOnFocus = True
        Me.txtApprovalPerson.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharacters
        Me.txtApprovalPerson.Editable = True
        Me.txtApprovalPerson.EnforceLowerCase = False
        Me.txtApprovalPerson.EnforceNormalCase = False
        Me.txtApprovalPerson.EnforceUpperCase = False
        Me.txtApprovalPerson.HasAssociateLabel = False
        Me.txtApprovalPerson.Location = New System.Drawing.Point(181, 139)
        Me.txtApprovalPerson.MaxLength = 8
        Me.txtApprovalPerson.MoneyPrecision = 2
        Me.txtApprovalPerson.Name = "txtApprovalPerson"
        Me.txtApprovalPerson.Size = New System.Drawing.Size(84, 20)
        Me.txtApprovalPerson.TabIndex = 4
        '
        'lblPerson
        '
        Me.lblPerson.AutoSize = True
        Me.lblPerson.BorderColor = System.Drawing.Color.Blue
        Me.lblPerson.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPerson.BorderWidth = 1.3!
        Me.lblPerson.Location = New System.Drawing.Point(23, 142)
        Me.lblPerson.Name = "lblPerson"
        Me.lblPerson.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPerson.Size = New System.Drawing.Size(152, 13)
        Me.lblPerson.TabIndex = 70
        Me.lblPerson.Text = "Board Action Approval Person:"
        Me.lblPerson.WillDrawBorder = True
        '
        'frmRQBAUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(415, 232)
        Me.Controls.Add(Me.txtAgendaItem)
        Me.Controls.Add(Me.TeltanorLabel27)
        Me.Controls.Add(Me.txtApprovalPerson)
        Me.Controls.Add(Me.lblPerson)
        Me.Controls.Add(Me.dtpBADate)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.cboBoardAction)
        Me.Controls.Add(Me.txtReqNum)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Name = "frmRQBAUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Board Action Update"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents btnOK As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboBoardAction As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtReqNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpBADate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtAgendaItem As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel27 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtApprovalPerson As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPerson As TELTANORSystem.GUI.Controls.TELTANORLabel
End Class
