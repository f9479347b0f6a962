<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRQInsBBPFlags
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
        Me.txtAgendaItem = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblBoard3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtApprovalPerson = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblBoard4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpBADate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.lblBoard2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblBoard1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboBoardAction = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtBudgetReason = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblBudget3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtBudgetPerson = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblBudget4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpBudgetDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.lblBudget2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblBudget1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboBudgetAction = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtPurchReason = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPurch3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPurchPerson = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPurch4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpPurchDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.lblPurch2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblPurch1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboPurchAction = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtBoardMessage = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtBudgetMessage = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPurchMessage = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.SuspendLayout()
        'txtAgendaItem
        Me.txtAgendaItem.AllowNegativeNumbers = False
        Me.txtAgendaItem.AssociateLabel = Nothing
        Me.txtAgendaItem.AssociateLabelAutoSize = False
        Me.txtAgendaItem.AssociateLabelHighlightOnFocus = False
        Me.txtAgendaItem.AssociateLabelPadding = 0
        Me.txtAgendaItem.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtAgendaItem.AssociateLabelText = Nothing
        Me.txtAgendaItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAgendaItem.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAgendaItem.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAgendaItem.ChangeBackColorOnFocus = True
        Me.txtAgendaItem.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtAgendaItem.Editable = False
        Me.txtAgendaItem.EnforceLowerCase = False
        Me.txtAgendaItem.EnforceNormalCase = False
        Me.txtAgendaItem.EnforceUpperCase = False
        Me.txtAgendaItem.HasAssociateLabel = False
        Me.txtAgendaItem.Location = New System.Drawing.Point(263, 147)
        Me.txtAgendaItem.MaxLength = 8
        Me.txtAgendaItem.MoneyPrecision = 2
        Me.txtAgendaItem.Name = "txtAgendaItem"
        Me.txtAgendaItem.ReadOnly = True
        Me.txtAgendaItem.Size = New System.Drawing.Size(84, 20)
        Me.txtAgendaItem.TabIndex = 4
        'lblBoard3
        Me.lblBoard3.AutoSize = True
        Me.lblBoard3.BorderColor = System.Drawing.Color.Blue
        Me.lblBoard3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblBoard3.BorderWidth = 1.3!
        Me.lblBoard3.Location = New System.Drawing.Point(123, 150)
        Me.lblBoard3.Name = "lblBoard3"
        Me.lblBoard3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblBoard3.Size = New System.Drawing.Size(134, 13)
        Me.lblBoard3.TabIndex = 81
        Me.lblBoard3.Text = "Board Action Agenda Item:"
        Me.lblBoard3.WillDrawBorder = True
        'txtApprovalPerson
        Me.txtApprovalPerson.AllowNegativeNumbers = False
        Me.txtApprovalPerson.AssociateLabel = Nothing
        Me.txtApprovalPerson.AssociateLabelAutoSize = False
        Me.txtApprovalPerson.AssociateLabelHighlightOnFocus = False
        Me.txtApprovalPerson.AssociateLabelPadding = 0
        Me.txtApprovalPerson.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtApprovalPerson.AssociateLabelText = Nothing
        Me.txtApprovalPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtApprovalPerson.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtApprovalPerson.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtApprovalPerson.ChangeBackColorOnFocus = True
        Me.txtApprovalPerson.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtApprovalPerson.Editable = False
        Me.txtApprovalPerson.EnforceLowerCase = False
        Me.txtApprovalPerson.EnforceNormalCase = False
        Me.txtApprovalPerson.EnforceUpperCase = False
        Me.txtApprovalPerson.HasAssociateLabel = False
        Me.txtApprovalPerson.Location = New System.Drawing.Point(263, 175)
        Me.txtApprovalPerson.MaxLength = 8
        Me.txtApprovalPerson.MoneyPrecision = 2
        Me.txtApprovalPerson.Name = "txtApprovalPerson"
        Me.txtApprovalPerson.ReadOnly = True
        Me.txtApprovalPerson.Size = New System.Drawing.Size(84, 20)
        Me.txtApprovalPerson.TabIndex = 5
        'lblBoard4
        Me.lblBoard4.AutoSize = True
        Me.lblBoard4.BorderColor = System.Drawing.Color.Blue
        Me.lblBoard4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblBoard4.BorderWidth = 1.3!
        Me.lblBoard4.Location = New System.Drawing.Point(105, 178)
        Me.lblBoard4.Name = "lblBoard4"
        Me.lblBoard4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblBoard4.Size = New System.Drawing.Size(152, 13)
        Me.lblBoard4.TabIndex = 80
        Me.lblBoard4.Text = "Board Action Approval Person:"
        Me.lblBoard4.WillDrawBorder = True
        'dtpBADate
        Me.dtpBADate.AssociateLabel = Nothing
        Me.dtpBADate.AssociateLabelAutoSize = False
        Me.dtpBADate.AssociateLabelHighlightOnFocus = False
        Me.dtpBADate.AssociateLabelPadding = 0
        Me.dtpBADate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.dtpBADate.AssociateLabelText = Nothing
        Me.dtpBADate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpBADate.CustomFormat = "MM/dd/yyyy"
        Me.dtpBADate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.errNone
        Me.dtpBADate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.fmtDate
        Me.dtpBADate.Editable = False
        Me.dtpBADate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBADate.HasAssociateLabel = False
        Me.dtpBADate.Location = New System.Drawing.Point(263, 121)
        Me.dtpBADate.Name = "dtpBADate"
        Me.dtpBADate.Size = New System.Drawing.Size(84, 20)
        Me.dtpBADate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.dptNormal
        Me.dtpBADate.TabIndex = 3
        Me.dtpBADate.TabStop = False
        Me.dtpBADate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        'lblBoard2
        Me.lblBoard2.AutoSize = True
        Me.lblBoard2.BorderColor = System.Drawing.Color.Blue
        Me.lblBoard2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblBoard2.BorderWidth = 1.3!
        Me.lblBoard2.Location = New System.Drawing.Point(160, 125)
        Me.lblBoard2.Name = "lblBoard2"
        Me.lblBoard2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblBoard2.Size = New System.Drawing.Size(97, 13)
        Me.lblBoard2.TabIndex = 79
        Me.lblBoard2.Text = "Board Action Date:"
        Me.lblBoard2.WillDrawBorder = True
        'lblBoard1
        Me.lblBoard1.AutoSize = True
        Me.lblBoard1.BorderColor = System.Drawing.Color.Blue
        Me.lblBoard1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblBoard1.BorderWidth = 1.3!
        Me.lblBoard1.Location = New System.Drawing.Point(186, 97)
        Me.lblBoard1.Name = "lblBoard1"
        Me.lblBoard1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblBoard1.Size = New System.Drawing.Size(71, 13)
        Me.lblBoard1.TabIndex = 78
        Me.lblBoard1.Text = "Board Action:"
        Me.lblBoard1.WillDrawBorder = True
        'cboBoardAction
        Me.cboBoardAction.AssociateLabel = Nothing
        Me.cboBoardAction.AssociateLabelAutoSize = False
        Me.cboBoardAction.AssociateLabelHighlightOnFocus = False
        Me.cboBoardAction.AssociateLabelPadding = 0
        Me.cboBoardAction.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.cboBoardAction.AssociateLabelText = Nothing
        Me.cboBoardAction.BackColor = System.Drawing.Color.LemonChiffon
        Me.cboBoardAction.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBoardAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBoardAction.Editable = False
        Me.cboBoardAction.FormattingEnabled = True
        Me.cboBoardAction.GrowOnGotFocus = False
        Me.cboBoardAction.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.gtfNone
        Me.cboBoardAction.HasAssociateLabel = False
        Me.cboBoardAction.IsMasterFile = False
        Me.cboBoardAction.Location = New System.Drawing.Point(263, 94)
        Me.cboBoardAction.Name = "cboBoardAction"
        Me.cboBoardAction.Size = New System.Drawing.Size(211, 21)
        Me.cboBoardAction.TabIndex = 1
        'txtReqNum
        Me.txtReqNum.AllowNegativeNumbers = False
        Me.txtReqNum.AssociateLabel = Nothing
        Me.txtReqNum.AssociateLabelAutoSize = False
        Me.txtReqNum.AssociateLabelHighlightOnFocus = False
        Me.txtReqNum.AssociateLabelPadding = 0
        Me.txtReqNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtReqNum.AssociateLabelText = Nothing
        Me.txtReqNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNum.ChangeBackColorOnFocus = True
        Me.txtReqNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNumbers
        Me.txtReqNum.Editable = False
        Me.txtReqNum.EnforceLowerCase = False
        Me.txtReqNum.EnforceNormalCase = False
        Me.txtReqNum.EnforceUpperCase = False
        Me.txtReqNum.HasAssociateLabel = False
        Me.txtReqNum.Location = New System.Drawing.Point(263, 48)
        Me.txtReqNum.MaxLength = 6
        Me.txtReqNum.MoneyPrecision = 2
        Me.txtReqNum.Name = "txtReqNum"
        Me.txtReqNum.ReadOnly = True
        Me.txtReqNum.Size = New System.Drawing.Size(48, 20)
        Me.txtReqNum.TabIndex = 0
        'TeltanorLabel12
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(195, 51)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel12.TabIndex = 77
        Me.TeltanorLabel12.Text = "Requisition:"
        Me.TeltanorLabel12.WillDrawBorder = True
        'txtBudgetReason
        Me.txtBudgetReason.AllowNegativeNumbers = False
        Me.txtBudgetReason.AssociateLabel = Nothing
        Me.txtBudgetReason.AssociateLabelAutoSize = False
        Me.txtBudgetReason.AssociateLabelHighlightOnFocus = False
        Me.txtBudgetReason.AssociateLabelPadding = 0
        Me.txtBudgetReason.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtBudgetReason.AssociateLabelText = Nothing
        Me.txtBudgetReason.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBudgetReason.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBudgetReason.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBudgetReason.ChangeBackColorOnFocus = True
        Me.txtBudgetReason.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtBudgetReason.Editable = False
        Me.txtBudgetReason.EnforceLowerCase = False
        Me.txtBudgetReason.EnforceNormalCase = False
        Me.txtBudgetReason.EnforceUpperCase = False
        Me.txtBudgetReason.HasAssociateLabel = False
        Me.txtBudgetReason.Location = New System.Drawing.Point(263, 276)
        Me.txtBudgetReason.MaxLength = 30
        Me.txtBudgetReason.MoneyPrecision = 2
        Me.txtBudgetReason.Name = "txtBudgetReason"
        Me.txtBudgetReason.ReadOnly = True
        Me.txtBudgetReason.Size = New System.Drawing.Size(211, 20)
        Me.txtBudgetReason.TabIndex = 9
        'lblBudget3
        Me.lblBudget3.AutoSize = True
        Me.lblBudget3.BorderColor = System.Drawing.Color.Blue
        Me.lblBudget3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblBudget3.BorderWidth = 1.3!
        Me.lblBudget3.Location = New System.Drawing.Point(143, 279)
        Me.lblBudget3.Name = "lblBudget3"
        Me.lblBudget3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblBudget3.Size = New System.Drawing.Size(114, 13)
        Me.lblBudget3.TabIndex = 91
        Me.lblBudget3.Text = "Budget Action Reason"
        Me.lblBudget3.WillDrawBorder = True
        'txtBudgetPerson
        Me.txtBudgetPerson.AllowNegativeNumbers = False
        Me.txtBudgetPerson.AssociateLabel = Nothing
        Me.txtBudgetPerson.AssociateLabelAutoSize = False
        Me.txtBudgetPerson.AssociateLabelHighlightOnFocus = False
        Me.txtBudgetPerson.AssociateLabelPadding = 0
        Me.txtBudgetPerson.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtBudgetPerson.AssociateLabelText = Nothing
        Me.txtBudgetPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBudgetPerson.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBudgetPerson.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBudgetPerson.ChangeBackColorOnFocus = True
        Me.txtBudgetPerson.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtBudgetPerson.Editable = False
        Me.txtBudgetPerson.EnforceLowerCase = False
        Me.txtBudgetPerson.EnforceNormalCase = False
        Me.txtBudgetPerson.EnforceUpperCase = False
        Me.txtBudgetPerson.HasAssociateLabel = False
        Me.txtBudgetPerson.Location = New System.Drawing.Point(263, 304)
        Me.txtBudgetPerson.MaxLength = 8
        Me.txtBudgetPerson.MoneyPrecision = 2
        Me.txtBudgetPerson.Name = "txtBudgetPerson"
        Me.txtBudgetPerson.ReadOnly = True
        Me.txtBudgetPerson.Size = New System.Drawing.Size(84, 20)
        Me.txtBudgetPerson.TabIndex = 10
        'lblBudget4
        Me.lblBudget4.AutoSize = True
        Me.lblBudget4.BorderColor = System.Drawing.Color.Blue
        Me.lblBudget4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblBudget4.BorderWidth = 1.3!
        Me.lblBudget4.Location = New System.Drawing.Point(99, 307)
        Me.lblBudget4.Name = "lblBudget4"
        Me.lblBudget4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblBudget4.Size = New System.Drawing.Size(158, 13)
        Me.lblBudget4.TabIndex = 90
        Me.lblBudget4.Text = "Budget Action Approval Person:"
        Me.lblBudget4.WillDrawBorder = True
        'dtpBudgetDate
        Me.dtpBudgetDate.AssociateLabel = Nothing
        Me.dtpBudgetDate.AssociateLabelAutoSize = False
        Me.dtpBudgetDate.AssociateLabelHighlightOnFocus = False
        Me.dtpBudgetDate.AssociateLabelPadding = 0
        Me.dtpBudgetDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.dtpBudgetDate.AssociateLabelText = Nothing
        Me.dtpBudgetDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpBudgetDate.CustomFormat = "MM/dd/yyyy"
        Me.dtpBudgetDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.errNone
        Me.dtpBudgetDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.fmtDate
        Me.dtpBudgetDate.Editable = False
        Me.dtpBudgetDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBudgetDate.HasAssociateLabel = False
        Me.dtpBudgetDate.Location = New System.Drawing.Point(263, 250)
        Me.dtpBudgetDate.Name = "dtpBudgetDate"
        Me.dtpBudgetDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpBudgetDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.dptNormal
        Me.dtpBudgetDate.TabIndex = 8
        Me.dtpBudgetDate.TabStop = False
        Me.dtpBudgetDate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        'lblBudget2
        Me.lblBudget2.AutoSize = True
        Me.lblBudget2.BorderColor = System.Drawing.Color.Blue
        Me.lblBudget2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblBudget2.BorderWidth = 1.3!
        Me.lblBudget2.Location = New System.Drawing.Point(154, 254)
        Me.lblBudget2.Name = "lblBudget2"
        Me.lblBudget2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblBudget2.Size = New System.Drawing.Size(103, 13)
        Me.lblBudget2.TabIndex = 89
        Me.lblBudget2.Text = "Budget Action Date:"
        Me.lblBudget2.WillDrawBorder = True
        'lblBudget1
        Me.lblBudget1.AutoSize = True
        Me.lblBudget1.BorderColor = System.Drawing.Color.Blue
        Me.lblBudget1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblBudget1.BorderWidth = 1.3!
        Me.lblBudget1.Location = New System.Drawing.Point(180, 226)
        Me.lblBudget1.Name = "lblBudget1"
        Me.lblBudget1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblBudget1.Size = New System.Drawing.Size(77, 13)
        Me.lblBudget1.TabIndex = 88
        Me.lblBudget1.Text = "Budget Action:"
        Me.lblBudget1.WillDrawBorder = True
        'cboBudgetAction
        Me.cboBudgetAction.AssociateLabel = Nothing
        Me.cboBudgetAction.AssociateLabelAutoSize = False
        Me.cboBudgetAction.AssociateLabelHighlightOnFocus = False
        Me.cboBudgetAction.AssociateLabelPadding = 0
        Me.cboBudgetAction.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.cboBudgetAction.AssociateLabelText = Nothing
        Me.cboBudgetAction.BackColor = System.Drawing.Color.LemonChiffon
        Me.cboBudgetAction.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBudgetAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetAction.Editable = False
        Me.cboBudgetAction.FormattingEnabled = True
        Me.cboBudgetAction.GrowOnGotFocus = False
        Me.cboBudgetAction.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.gtfNone
        Me.cboBudgetAction.HasAssociateLabel = False
        Me.cboBudgetAction.IsMasterFile = False
        Me.cboBudgetAction.Location = New System.Drawing.Point(263, 223)
        Me.cboBudgetAction.Name = "cboBudgetAction"
        Me.cboBudgetAction.Size = New System.Drawing.Size(211, 21)
        Me.cboBudgetAction.TabIndex = 6
        'txtPurchReason
        Me.txtPurchReason.AllowNegativeNumbers = False
        Me.txtPurchReason.AssociateLabel = Nothing
        Me.txtPurchReason.AssociateLabelAutoSize = False
        Me.txtPurchReason.AssociateLabelHighlightOnFocus = False
        Me.txtPurchReason.AssociateLabelPadding = 0
        Me.txtPurchReason.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtPurchReason.AssociateLabelText = Nothing
        Me.txtPurchReason.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPurchReason.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPurchReason.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPurchReason.ChangeBackColorOnFocus = True
        Me.txtPurchReason.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtPurchReason.Editable = False
        Me.txtPurchReason.EnforceLowerCase = False
        Me.txtPurchReason.EnforceNormalCase = False
        Me.txtPurchReason.EnforceUpperCase = False
        Me.txtPurchReason.HasAssociateLabel = False
        Me.txtPurchReason.Location = New System.Drawing.Point(262, 402)
        Me.txtPurchReason.MaxLength = 30
        Me.txtPurchReason.MoneyPrecision = 2
        Me.txtPurchReason.Name = "txtPurchReason"
        Me.txtPurchReason.ReadOnly = True
        Me.txtPurchReason.Size = New System.Drawing.Size(220, 20)
        Me.txtPurchReason.TabIndex = 14
        'lblPurch3
        Me.lblPurch3.AutoSize = True
        Me.lblPurch3.BorderColor = System.Drawing.Color.Blue
        Me.lblPurch3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPurch3.BorderWidth = 1.3!
        Me.lblPurch3.Location = New System.Drawing.Point(156, 405)
        Me.lblPurch3.Name = "lblPurch3"
        Me.lblPurch3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPurch3.Size = New System.Drawing.Size(100, 13)
        Me.lblPurch3.TabIndex = 103
        Me.lblPurch3.Text = "Purchasing Reason"
        Me.lblPurch3.WillDrawBorder = True
        'txtPurchPerson
        Me.txtPurchPerson.AllowNegativeNumbers = False
        Me.txtPurchPerson.AssociateLabel = Nothing
        Me.txtPurchPerson.AssociateLabelAutoSize = False
        Me.txtPurchPerson.AssociateLabelHighlightOnFocus = False
        Me.txtPurchPerson.AssociateLabelPadding = 0
        Me.txtPurchPerson.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtPurchPerson.AssociateLabelText = Nothing
        Me.txtPurchPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPurchPerson.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPurchPerson.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPurchPerson.ChangeBackColorOnFocus = True
        Me.txtPurchPerson.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtPurchPerson.Editable = False
        Me.txtPurchPerson.EnforceLowerCase = False
        Me.txtPurchPerson.EnforceNormalCase = False
        Me.txtPurchPerson.EnforceUpperCase = False
        Me.txtPurchPerson.HasAssociateLabel = False
        Me.txtPurchPerson.Location = New System.Drawing.Point(262, 430)
        Me.txtPurchPerson.MaxLength = 8
        Me.txtPurchPerson.MoneyPrecision = 2
        Me.txtPurchPerson.Name = "txtPurchPerson"
        Me.txtPurchPerson.ReadOnly = True
        Me.txtPurchPerson.Size = New System.Drawing.Size(84, 20)
        Me.txtPurchPerson.TabIndex = 15
        'lblPurch4
        Me.lblPurch4.AutoSize = True
        Me.lblPurch4.BorderColor = System.Drawing.Color.Blue
        Me.lblPurch4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPurch4.BorderWidth = 1.3!
        Me.lblPurch4.Location = New System.Drawing.Point(157, 433)
        Me.lblPurch4.Name = "lblPurch4"
        Me.lblPurch4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPurch4.Size = New System.Drawing.Size(99, 13)
        Me.lblPurch4.TabIndex = 102
        Me.lblPurch4.Text = "Purchasing Person:"
        Me.lblPurch4.WillDrawBorder = True
        'dtpPurchDate
        Me.dtpPurchDate.AssociateLabel = Nothing
        Me.dtpPurchDate.AssociateLabelAutoSize = False
        Me.dtpPurchDate.AssociateLabelHighlightOnFocus = False
        Me.dtpPurchDate.AssociateLabelPadding = 0
        Me.dtpPurchDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.dtpPurchDate.AssociateLabelText = Nothing
        Me.dtpPurchDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpPurchDate.CustomFormat = "MM/dd/yyyy"
        Me.dtpPurchDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.errNone
        Me.dtpPurchDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.fmtDate
        Me.dtpPurchDate.Editable = False
        Me.dtpPurchDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPurchDate.HasAssociateLabel = False
        Me.dtpPurchDate.Location = New System.Drawing.Point(262, 376)
        Me.dtpPurchDate.Name = "dtpPurchDate"
        Me.dtpPurchDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpPurchDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.dptNormal
        Me.dtpPurchDate.TabIndex = 13
        Me.dtpPurchDate.TabStop = False
        Me.dtpPurchDate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        'lblPurch2
        Me.lblPurch2.AutoSize = True
        Me.lblPurch2.BorderColor = System.Drawing.Color.Blue
        Me.lblPurch2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPurch2.BorderWidth = 1.3!
        Me.lblPurch2.Location = New System.Drawing.Point(167, 380)
        Me.lblPurch2.Name = "lblPurch2"
        Me.lblPurch2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPurch2.Size = New System.Drawing.Size(89, 13)
        Me.lblPurch2.TabIndex = 101
        Me.lblPurch2.Text = "Purchasing Date:"
        Me.lblPurch2.WillDrawBorder = True
        'lblPurch1
        Me.lblPurch1.AutoSize = True
        Me.lblPurch1.BorderColor = System.Drawing.Color.Blue
        Me.lblPurch1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPurch1.BorderWidth = 1.3!
        Me.lblPurch1.Location = New System.Drawing.Point(160, 352)
        Me.lblPurch1.Name = "lblPurch1"
        Me.lblPurch1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPurch1.Size = New System.Drawing.Size(96, 13)
        Me.lblPurch1.TabIndex = 100
        Me.lblPurch1.Text = "Purchasing Action:"
        Me.lblPurch1.WillDrawBorder = True
        'cboPurchAction
        Me.cboPurchAction.AssociateLabel = Nothing
        Me.cboPurchAction.AssociateLabelAutoSize = False
        Me.cboPurchAction.AssociateLabelHighlightOnFocus = False
        Me.cboPurchAction.AssociateLabelPadding = 0
        Me.cboPurchAction.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.cboPurchAction.AssociateLabelText = Nothing
        Me.cboPurchAction.BackColor = System.Drawing.Color.LemonChiffon
        Me.cboPurchAction.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPurchAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPurchAction.Editable = False
        Me.cboPurchAction.FormattingEnabled = True
        Me.cboPurchAction.GrowOnGotFocus = False
        Me.cboPurchAction.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.gtfNone
        Me.cboPurchAction.HasAssociateLabel = False
        Me.cboPurchAction.IsMasterFile = False
        Me.cboPurchAction.Location = New System.Drawing.Point(262, 349)
        Me.cboPurchAction.Name = "cboPurchAction"
        Me.cboPurchAction.Size = New System.Drawing.Size(220, 21)
        Me.cboPurchAction.TabIndex = 11
        'txtBoardMessage
        Me.txtBoardMessage.AllowNegativeNumbers = False
        Me.txtBoardMessage.AssociateLabel = Nothing
        Me.txtBoardMessage.AssociateLabelAutoSize = False
        Me.txtBoardMessage.AssociateLabelHighlightOnFocus = False
        Me.txtBoardMessage.AssociateLabelPadding = 0
        Me.txtBoardMessage.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtBoardMessage.AssociateLabelText = Nothing
        Me.txtBoardMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBoardMessage.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBoardMessage.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBoardMessage.ChangeBackColorOnFocus = True
        Me.txtBoardMessage.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtBoardMessage.Editable = False
        Me.txtBoardMessage.EnforceLowerCase = False
        Me.txtBoardMessage.EnforceNormalCase = False
        Me.txtBoardMessage.EnforceUpperCase = False
        Me.txtBoardMessage.HasAssociateLabel = False
        Me.txtBoardMessage.Location = New System.Drawing.Point(44, 121)
        Me.txtBoardMessage.MaxLength = 80
        Me.txtBoardMessage.MoneyPrecision = 2
        Me.txtBoardMessage.Name = "txtBoardMessage"
        Me.txtBoardMessage.ReadOnly = True
        Me.txtBoardMessage.Size = New System.Drawing.Size(493, 20)
        Me.txtBoardMessage.TabIndex = 2
        'txtBudgetMessage
        Me.txtBudgetMessage.AllowNegativeNumbers = False
        Me.txtBudgetMessage.AssociateLabel = Nothing
        Me.txtBudgetMessage.AssociateLabelAutoSize = False
        Me.txtBudgetMessage.AssociateLabelHighlightOnFocus = False
        Me.txtBudgetMessage.AssociateLabelPadding = 0
        Me.txtBudgetMessage.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtBudgetMessage.AssociateLabelText = Nothing
        Me.txtBudgetMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBudgetMessage.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBudgetMessage.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBudgetMessage.ChangeBackColorOnFocus = True
        Me.txtBudgetMessage.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtBudgetMessage.Editable = False
        Me.txtBudgetMessage.EnforceLowerCase = False
        Me.txtBudgetMessage.EnforceNormalCase = False
        Me.txtBudgetMessage.EnforceUpperCase = False
        Me.txtBudgetMessage.HasAssociateLabel = False
        Me.txtBudgetMessage.Location = New System.Drawing.Point(44, 250)
        Me.txtBudgetMessage.MaxLength = 80
        Me.txtBudgetMessage.MoneyPrecision = 2
        Me.txtBudgetMessage.Name = "txtBudgetMessage"
        Me.txtBudgetMessage.ReadOnly = True
        Me.txtBudgetMessage.Size = New System.Drawing.Size(493, 20)
        Me.txtBudgetMessage.TabIndex = 7
        'txtPurchMessage
        Me.txtPurchMessage.AllowNegativeNumbers = False
        Me.txtPurchMessage.AssociateLabel = Nothing
        Me.txtPurchMessage.AssociateLabelAutoSize = False
        Me.txtPurchMessage.AssociateLabelHighlightOnFocus = False
        Me.txtPurchMessage.AssociateLabelPadding = 0
        Me.txtPurchMessage.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.cpsRight
        Me.txtPurchMessage.AssociateLabelText = Nothing
        Me.txtPurchMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPurchMessage.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPurchMessage.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPurchMessage.ChangeBackColorOnFocus = True
        Me.txtPurchMessage.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.textNone
        Me.txtPurchMessage.Editable = False
        Me.txtPurchMessage.EnforceLowerCase = False
        Me.txtPurchMessage.EnforceNormalCase = False
        Me.txtPurchMessage.EnforceUpperCase = False
        Me.txtPurchMessage.HasAssociateLabel = False
        Me.txtPurchMessage.Location = New System.Drawing.Point(44, 376)
        Me.txtPurchMessage.MaxLength = 80
        Me.txtPurchMessage.MoneyPrecision = 2
        Me.txtPurchMessage.Name = "txtPurchMessage"
        Me.txtPurchMessage.ReadOnly = True
        Me.txtPurchMessage.Size = New System.Drawing.Size(493, 20)
        Me.txtPurchMessage.TabIndex = 12
        'frmRQInsBBPFlags
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 499)
        Me.Controls.Add(Me.txtPurchReason)
        Me.Controls.Add(Me.lblPurch3)
        Me.Controls.Add(Me.txtPurchPerson)
        Me.Controls.Add(Me.lblPurch4)
        Me.Controls.Add(Me.dtpPurchDate)
        Me.Controls.Add(Me.lblPurch2)
        Me.Controls.Add(Me.lblPurch1)
        Me.Controls.Add(Me.cboPurchAction)
        Me.Controls.Add(Me.txtBudgetReason)
        Me.Controls.Add(Me.lblBudget3)
        Me.Controls.Add(Me.txtBudgetPerson)
        Me.Controls.Add(Me.lblBudget4)
        Me.Controls.Add(Me.dtpBudgetDate)
        Me.Controls.Add(Me.lblBudget2)
        Me.Controls.Add(Me.lblBudget1)
        Me.Controls.Add(Me.cboBudgetAction)
        Me.Controls.Add(Me.txtAgendaItem)
        Me.Controls.Add(Me.lblBoard3)
        Me.Controls.Add(Me.txtApprovalPerson)
        Me.Controls.Add(Me.lblBoard4)
        Me.Controls.Add(Me.dtpBADate)
        Me.Controls.Add(Me.lblBoard2)
        Me.Controls.Add(Me.lblBoard1)
        Me.Controls.Add(Me.cboBoardAction)
        Me.Controls.Add(Me.txtReqNum)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Controls.Add(Me.txtBoardMessage)
        Me.Controls.Add(Me.txtBudgetMessage)
        Me.Controls.Add(Me.txtPurchMessage)
        Me.Name = "frmRQInsBBPFlags"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inspect Budget/Board/Purchasing Flags"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAgendaItem As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblBoard3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtApprovalPerson As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblBoard4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpBADate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents lblBoard2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblBoard1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboBoardAction As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtReqNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtBudgetReason As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblBudget3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtBudgetPerson As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblBudget4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpBudgetDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents lblBudget2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblBudget1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboBudgetAction As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtPurchReason As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPurch3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPurchPerson As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPurch4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpPurchDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents lblPurch2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblPurch1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboPurchAction As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtBoardMessage As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtBudgetMessage As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPurchMessage As TELTANORSystem.GUI.Controls.TELTANORTextBox
End Class
