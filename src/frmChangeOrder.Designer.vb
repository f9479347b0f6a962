<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeOrder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeOrder))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtSite = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel24 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel29 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel30 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtVendorDesc = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.txtAmtPaid = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPendingPayments = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTotal = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtNote = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.dtpEffectiveDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.txtPending = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtDateEntered = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPODate = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPaymentsPaid = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtVendor = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.mnuGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUncancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHeaderData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAccounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetPrintDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmPDFMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOCOPDFSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbDetail = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPDFMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdData = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.grpMain.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(283, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'txtSite
        '
        Me.txtSite.AllowNegativeNumbers = False
        Me.txtSite.AssociateLabel = Nothing
        Me.txtSite.AssociateLabelAutoSize = False
        Me.txtSite.AssociateLabelHighlightOnFocus = False
        Me.txtSite.AssociateLabelPadding = 0
        Me.txtSite.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtSite.AssociateLabelText = Nothing
        Me.txtSite.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSite.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSite.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtSite.ChangeBackColorOnFocus = True
        Me.txtSite.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtSite.Editable = False
        Me.txtSite.EnforceLowerCase = False
        Me.txtSite.EnforceNormalCase = False
        Me.txtSite.EnforceUpperCase = False
        Me.txtSite.HasAssociateLabel = False
        Me.txtSite.Location = New System.Drawing.Point(476, 121)
        Me.txtSite.MaxLength = 6
        Me.txtSite.MoneyPrecision = 2
        Me.txtSite.Name = "txtSite"
        Me.txtSite.ReadOnly = True
        Me.txtSite.Size = New System.Drawing.Size(32, 20)
        Me.txtSite.StripTabsAndNewlinesFromClipboardText = False
        Me.txtSite.StripTabsFromClipboardText = True
        Me.txtSite.TabIndex = 8
        Me.txtSite.TabStop = False
        '
        'TeltanorLabel24
        '
        Me.TeltanorLabel24.AutoSize = True
        Me.TeltanorLabel24.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel24.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel24.BorderWidth = 1.3!
        Me.TeltanorLabel24.Location = New System.Drawing.Point(426, 98)
        Me.TeltanorLabel24.Name = "TeltanorLabel24"
        Me.TeltanorLabel24.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel24.Size = New System.Drawing.Size(44, 13)
        Me.TeltanorLabel24.TabIndex = 6
        Me.TeltanorLabel24.Text = "Vendor:"
        Me.TeltanorLabel24.WillDrawBorder = True
        '
        'txtPONumber
        '
        Me.txtPONumber.AllowNegativeNumbers = False
        Me.txtPONumber.AssociateLabel = Nothing
        Me.txtPONumber.AssociateLabelAutoSize = False
        Me.txtPONumber.AssociateLabelHighlightOnFocus = False
        Me.txtPONumber.AssociateLabelPadding = 0
        Me.txtPONumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPONumber.AssociateLabelText = Nothing
        Me.txtPONumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPONumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPONumber.ChangeBackColorOnFocus = True
        Me.txtPONumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtPONumber.Editable = False
        Me.txtPONumber.EnforceLowerCase = False
        Me.txtPONumber.EnforceNormalCase = False
        Me.txtPONumber.EnforceUpperCase = False
        Me.txtPONumber.HasAssociateLabel = False
        Me.txtPONumber.Location = New System.Drawing.Point(283, 26)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.MoneyPrecision = 2
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.ReadOnly = True
        Me.txtPONumber.Size = New System.Drawing.Size(48, 20)
        Me.txtPONumber.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPONumber.StripTabsFromClipboardText = True
        Me.txtPONumber.TabIndex = 0
        Me.txtPONumber.TabStop = False
        '
        'TeltanorLabel29
        '
        Me.TeltanorLabel29.AutoSize = True
        Me.TeltanorLabel29.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel29.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel29.BorderWidth = 1.3!
        Me.TeltanorLabel29.Location = New System.Drawing.Point(407, 29)
        Me.TeltanorLabel29.Name = "TeltanorLabel29"
        Me.TeltanorLabel29.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel29.Size = New System.Drawing.Size(63, 13)
        Me.TeltanorLabel29.TabIndex = 3
        Me.TeltanorLabel29.Text = "Description:"
        Me.TeltanorLabel29.WillDrawBorder = True
        '
        'TeltanorLabel30
        '
        Me.TeltanorLabel30.AutoSize = True
        Me.TeltanorLabel30.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel30.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel30.BorderWidth = 1.3!
        Me.TeltanorLabel30.Location = New System.Drawing.Point(442, 124)
        Me.TeltanorLabel30.Name = "TeltanorLabel30"
        Me.TeltanorLabel30.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel30.Size = New System.Drawing.Size(28, 13)
        Me.TeltanorLabel30.TabIndex = 1
        Me.TeltanorLabel30.Text = "Site:"
        Me.TeltanorLabel30.WillDrawBorder = True
        '
        'txtVendorDesc
        '
        Me.txtVendorDesc.AllowNegativeNumbers = False
        Me.txtVendorDesc.AssociateLabel = Nothing
        Me.txtVendorDesc.AssociateLabelAutoSize = False
        Me.txtVendorDesc.AssociateLabelHighlightOnFocus = False
        Me.txtVendorDesc.AssociateLabelPadding = 0
        Me.txtVendorDesc.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorDesc.AssociateLabelText = Nothing
        Me.txtVendorDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorDesc.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorDesc.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorDesc.ChangeBackColorOnFocus = True
        Me.txtVendorDesc.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.txtVendorDesc.Editable = False
        Me.txtVendorDesc.EnforceLowerCase = False
        Me.txtVendorDesc.EnforceNormalCase = False
        Me.txtVendorDesc.EnforceUpperCase = False
        Me.txtVendorDesc.HasAssociateLabel = False
        Me.txtVendorDesc.Location = New System.Drawing.Point(529, 95)
        Me.txtVendorDesc.MaxLength = 30
        Me.txtVendorDesc.MoneyPrecision = 2
        Me.txtVendorDesc.Name = "txtVendorDesc"
        Me.txtVendorDesc.ReadOnly = True
        Me.txtVendorDesc.Size = New System.Drawing.Size(234, 20)
        Me.txtVendorDesc.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorDesc.StripTabsFromClipboardText = True
        Me.txtVendorDesc.TabIndex = 5
        Me.txtVendorDesc.TabStop = False
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(204, 127)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(73, 13)
        Me.TeltanorLabel3.TabIndex = 6
        Me.TeltanorLabel3.Text = "Date Entered:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'txtDescription
        '
        Me.txtDescription.AllowNegativeNumbers = False
        Me.txtDescription.AssociateLabel = Nothing
        Me.txtDescription.AssociateLabelAutoSize = False
        Me.txtDescription.AssociateLabelHighlightOnFocus = False
        Me.txtDescription.AssociateLabelPadding = 0
        Me.txtDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtDescription.AssociateLabelText = Nothing
        Me.txtDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDescription.ChangeBackColorOnFocus = True
        Me.txtDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.txtDescription.Editable = False
        Me.txtDescription.EnforceLowerCase = False
        Me.txtDescription.EnforceNormalCase = False
        Me.txtDescription.EnforceUpperCase = False
        Me.txtDescription.HasAssociateLabel = False
        Me.txtDescription.Location = New System.Drawing.Point(116, 94)
        Me.txtDescription.MaxLength = 30
        Me.txtDescription.MoneyPrecision = 2
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(234, 20)
        Me.txtDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.txtDescription.StripTabsFromClipboardText = True
        Me.txtDescription.TabIndex = 3
        Me.txtDescription.TabStop = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(47, 95)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(63, 13)
        Me.TeltanorLabel2.TabIndex = 3
        Me.TeltanorLabel2.Text = "Description:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'lblPONum
        '
        Me.lblPONum.AutoSize = True
        Me.lblPONum.BorderColor = System.Drawing.Color.Blue
        Me.lblPONum.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPONum.BorderWidth = 1.3!
        Me.lblPONum.Location = New System.Drawing.Point(153, 29)
        Me.lblPONum.Name = "lblPONum"
        Me.lblPONum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPONum.Size = New System.Drawing.Size(124, 13)
        Me.lblPONum.TabIndex = 1
        Me.lblPONum.Text = "Purchase Order Number:"
        Me.lblPONum.WillDrawBorder = True
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.txtAmtPaid)
        Me.grpMain.Controls.Add(Me.lblPendingPayments)
        Me.grpMain.Controls.Add(Me.txtPOTotal)
        Me.grpMain.Controls.Add(Me.txtNote)
        Me.grpMain.Controls.Add(Me.dtpEffectiveDate)
        Me.grpMain.Controls.Add(Me.txtPending)
        Me.grpMain.Controls.Add(Me.txtDateEntered)
        Me.grpMain.Controls.Add(Me.txtVendorDesc)
        Me.grpMain.Controls.Add(Me.TeltanorLabel1)
        Me.grpMain.Controls.Add(Me.txtPODate)
        Me.grpMain.Controls.Add(Me.txtPaymentsPaid)
        Me.grpMain.Controls.Add(Me.TeltanorLabel4)
        Me.grpMain.Controls.Add(Me.TeltanorLabel11)
        Me.grpMain.Controls.Add(Me.txtPONumber)
        Me.grpMain.Controls.Add(Me.TeltanorLabel9)
        Me.grpMain.Controls.Add(Me.txtVendor)
        Me.grpMain.Controls.Add(Me.TeltanorLabel10)
        Me.grpMain.Controls.Add(Me.TeltanorLabel24)
        Me.grpMain.Controls.Add(Me.TeltanorLabel8)
        Me.grpMain.Controls.Add(Me.lblPONum)
        Me.grpMain.Controls.Add(Me.txtSite)
        Me.grpMain.Controls.Add(Me.txtDescription)
        Me.grpMain.Controls.Add(Me.TeltanorLabel29)
        Me.grpMain.Controls.Add(Me.TeltanorLabel30)
        Me.grpMain.Controls.Add(Me.TeltanorLabel2)
        Me.grpMain.Controls.Add(Me.TeltanorLabel3)
        Me.grpMain.Location = New System.Drawing.Point(12, 106)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(802, 194)
        Me.grpMain.TabIndex = 57
        Me.grpMain.TabStop = False
        '
        'txtAmtPaid
        '
        Me.txtAmtPaid.AllowNegativeNumbers = False
        Me.txtAmtPaid.AssociateLabel = Nothing
        Me.txtAmtPaid.AssociateLabelAutoSize = False
        Me.txtAmtPaid.AssociateLabelHighlightOnFocus = False
        Me.txtAmtPaid.AssociateLabelPadding = 0
        Me.txtAmtPaid.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtAmtPaid.AssociateLabelText = Nothing
        Me.txtAmtPaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAmtPaid.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAmtPaid.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAmtPaid.ChangeBackColorOnFocus = True
        Me.txtAmtPaid.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.txtAmtPaid.Editable = False
        Me.txtAmtPaid.EnforceLowerCase = False
        Me.txtAmtPaid.EnforceNormalCase = False
        Me.txtAmtPaid.EnforceUpperCase = False
        Me.txtAmtPaid.HasAssociateLabel = False
        Me.txtAmtPaid.Location = New System.Drawing.Point(116, 146)
        Me.txtAmtPaid.MaxLength = 30
        Me.txtAmtPaid.MoneyPrecision = 2
        Me.txtAmtPaid.Name = "txtAmtPaid"
        Me.txtAmtPaid.ReadOnly = True
        Me.txtAmtPaid.Size = New System.Drawing.Size(82, 20)
        Me.txtAmtPaid.StripTabsAndNewlinesFromClipboardText = False
        Me.txtAmtPaid.StripTabsFromClipboardText = True
        Me.txtAmtPaid.TabIndex = 9
        Me.txtAmtPaid.TabStop = False
        Me.txtAmtPaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPendingPayments
        '
        Me.lblPendingPayments.AutoSize = True
        Me.lblPendingPayments.BorderColor = System.Drawing.Color.Blue
        Me.lblPendingPayments.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPendingPayments.BorderWidth = 1.3!
        Me.lblPendingPayments.ForeColor = System.Drawing.Color.Red
        Me.lblPendingPayments.Location = New System.Drawing.Point(612, 149)
        Me.lblPendingPayments.Name = "lblPendingPayments"
        Me.lblPendingPayments.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPendingPayments.Size = New System.Drawing.Size(0, 13)
        Me.lblPendingPayments.TabIndex = 85
        Me.lblPendingPayments.WillDrawBorder = True
        '
        'txtPOTotal
        '
        Me.txtPOTotal.AllowNegativeNumbers = False
        Me.txtPOTotal.AssociateLabel = Nothing
        Me.txtPOTotal.AssociateLabelAutoSize = False
        Me.txtPOTotal.AssociateLabelHighlightOnFocus = False
        Me.txtPOTotal.AssociateLabelPadding = 0
        Me.txtPOTotal.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTotal.AssociateLabelText = Nothing
        Me.txtPOTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTotal.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTotal.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTotal.ChangeBackColorOnFocus = True
        Me.txtPOTotal.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.txtPOTotal.Editable = False
        Me.txtPOTotal.EnforceLowerCase = False
        Me.txtPOTotal.EnforceNormalCase = False
        Me.txtPOTotal.EnforceUpperCase = False
        Me.txtPOTotal.HasAssociateLabel = False
        Me.txtPOTotal.Location = New System.Drawing.Point(116, 120)
        Me.txtPOTotal.MaxLength = 30
        Me.txtPOTotal.MoneyPrecision = 2
        Me.txtPOTotal.Name = "txtPOTotal"
        Me.txtPOTotal.ReadOnly = True
        Me.txtPOTotal.Size = New System.Drawing.Size(82, 20)
        Me.txtPOTotal.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTotal.StripTabsFromClipboardText = True
        Me.txtPOTotal.TabIndex = 6
        Me.txtPOTotal.TabStop = False
        Me.txtPOTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNote
        '
        Me.txtNote.AllowNegativeNumbers = False
        Me.txtNote.AssociateLabel = Nothing
        Me.txtNote.AssociateLabelAutoSize = False
        Me.txtNote.AssociateLabelHighlightOnFocus = False
        Me.txtNote.AssociateLabelPadding = 0
        Me.txtNote.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtNote.AssociateLabelText = Nothing
        Me.txtNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNote.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNote.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtNote.ChangeBackColorOnFocus = True
        Me.txtNote.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.txtNote.Editable = True
        Me.txtNote.EnforceLowerCase = False
        Me.txtNote.EnforceNormalCase = False
        Me.txtNote.EnforceUpperCase = False
        Me.txtNote.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNote.HasAssociateLabel = False
        Me.txtNote.Location = New System.Drawing.Point(476, 24)
        Me.txtNote.MoneyPrecision = 2
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(218, 65)
        Me.txtNote.StripTabsAndNewlinesFromClipboardText = False
        Me.txtNote.StripTabsFromClipboardText = True
        Me.txtNote.TabIndex = 2
        '
        'dtpEffectiveDate
        '
        Me.dtpEffectiveDate.AssociateLabel = Nothing
        Me.dtpEffectiveDate.AssociateLabelAutoSize = False
        Me.dtpEffectiveDate.AssociateLabelHighlightOnFocus = False
        Me.dtpEffectiveDate.AssociateLabelPadding = 0
        Me.dtpEffectiveDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.dtpEffectiveDate.AssociateLabelText = Nothing
        Me.dtpEffectiveDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpEffectiveDate.ChangeBackColorOnFocus = True
        Me.dtpEffectiveDate.CustomFormat = "MM/dd/yyyy"
        Me.dtpEffectiveDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.dtpEffectiveDate.DateOnScreen = New Date(2008, 3, 14, 0, 0, 0, 0)
        Me.dtpEffectiveDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.dtpEffectiveDate.Editable = True
        Me.dtpEffectiveDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEffectiveDate.HasAssociateLabel = False
        Me.dtpEffectiveDate.Location = New System.Drawing.Point(283, 52)
        Me.dtpEffectiveDate.Name = "dtpEffectiveDate"
        Me.dtpEffectiveDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpEffectiveDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.dtpEffectiveDate.TabIndex = 1
        Me.dtpEffectiveDate.TabStop = False
        Me.dtpEffectiveDate.Value = New Date(2008, 3, 14, 0, 0, 0, 0)
        '
        'txtPending
        '
        Me.txtPending.AllowNegativeNumbers = False
        Me.txtPending.AssociateLabel = Nothing
        Me.txtPending.AssociateLabelAutoSize = False
        Me.txtPending.AssociateLabelHighlightOnFocus = False
        Me.txtPending.AssociateLabelPadding = 0
        Me.txtPending.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPending.AssociateLabelText = Nothing
        Me.txtPending.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPending.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPending.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPending.ChangeBackColorOnFocus = True
        Me.txtPending.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtPending.Editable = False
        Me.txtPending.EnforceLowerCase = False
        Me.txtPending.EnforceNormalCase = False
        Me.txtPending.EnforceUpperCase = False
        Me.txtPending.HasAssociateLabel = False
        Me.txtPending.Location = New System.Drawing.Point(575, 147)
        Me.txtPending.MaxLength = 6
        Me.txtPending.MoneyPrecision = 2
        Me.txtPending.Name = "txtPending"
        Me.txtPending.ReadOnly = True
        Me.txtPending.Size = New System.Drawing.Size(31, 20)
        Me.txtPending.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPending.StripTabsFromClipboardText = True
        Me.txtPending.TabIndex = 12
        Me.txtPending.TabStop = False
        '
        'txtDateEntered
        '
        Me.txtDateEntered.AllowNegativeNumbers = False
        Me.txtDateEntered.AssociateLabel = Nothing
        Me.txtDateEntered.AssociateLabelAutoSize = False
        Me.txtDateEntered.AssociateLabelHighlightOnFocus = False
        Me.txtDateEntered.AssociateLabelPadding = 0
        Me.txtDateEntered.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtDateEntered.AssociateLabelText = Nothing
        Me.txtDateEntered.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDateEntered.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDateEntered.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDateEntered.ChangeBackColorOnFocus = True
        Me.txtDateEntered.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.txtDateEntered.Editable = False
        Me.txtDateEntered.EnforceLowerCase = False
        Me.txtDateEntered.EnforceNormalCase = False
        Me.txtDateEntered.EnforceUpperCase = False
        Me.txtDateEntered.HasAssociateLabel = False
        Me.txtDateEntered.Location = New System.Drawing.Point(283, 124)
        Me.txtDateEntered.MaxLength = 30
        Me.txtDateEntered.MoneyPrecision = 2
        Me.txtDateEntered.Name = "txtDateEntered"
        Me.txtDateEntered.ReadOnly = True
        Me.txtDateEntered.Size = New System.Drawing.Size(67, 20)
        Me.txtDateEntered.StripTabsAndNewlinesFromClipboardText = False
        Me.txtDateEntered.StripTabsFromClipboardText = True
        Me.txtDateEntered.TabIndex = 7
        Me.txtDateEntered.TabStop = False
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(199, 55)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(78, 13)
        Me.TeltanorLabel1.TabIndex = 78
        Me.TeltanorLabel1.Text = "Effective Date:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'txtPODate
        '
        Me.txtPODate.AllowNegativeNumbers = False
        Me.txtPODate.AssociateLabel = Nothing
        Me.txtPODate.AssociateLabelAutoSize = False
        Me.txtPODate.AssociateLabelHighlightOnFocus = False
        Me.txtPODate.AssociateLabelPadding = 0
        Me.txtPODate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPODate.AssociateLabelText = Nothing
        Me.txtPODate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPODate.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPODate.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPODate.ChangeBackColorOnFocus = True
        Me.txtPODate.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.txtPODate.Editable = False
        Me.txtPODate.EnforceLowerCase = False
        Me.txtPODate.EnforceNormalCase = False
        Me.txtPODate.EnforceUpperCase = False
        Me.txtPODate.HasAssociateLabel = False
        Me.txtPODate.Location = New System.Drawing.Point(283, 150)
        Me.txtPODate.MaxLength = 30
        Me.txtPODate.MoneyPrecision = 2
        Me.txtPODate.Name = "txtPODate"
        Me.txtPODate.ReadOnly = True
        Me.txtPODate.Size = New System.Drawing.Size(67, 20)
        Me.txtPODate.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPODate.StripTabsFromClipboardText = True
        Me.txtPODate.TabIndex = 10
        Me.txtPODate.TabStop = False
        '
        'txtPaymentsPaid
        '
        Me.txtPaymentsPaid.AllowNegativeNumbers = False
        Me.txtPaymentsPaid.AssociateLabel = Nothing
        Me.txtPaymentsPaid.AssociateLabelAutoSize = False
        Me.txtPaymentsPaid.AssociateLabelHighlightOnFocus = False
        Me.txtPaymentsPaid.AssociateLabelPadding = 0
        Me.txtPaymentsPaid.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPaymentsPaid.AssociateLabelText = Nothing
        Me.txtPaymentsPaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPaymentsPaid.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPaymentsPaid.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPaymentsPaid.ChangeBackColorOnFocus = True
        Me.txtPaymentsPaid.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtPaymentsPaid.Editable = False
        Me.txtPaymentsPaid.EnforceLowerCase = False
        Me.txtPaymentsPaid.EnforceNormalCase = False
        Me.txtPaymentsPaid.EnforceUpperCase = False
        Me.txtPaymentsPaid.HasAssociateLabel = False
        Me.txtPaymentsPaid.Location = New System.Drawing.Point(476, 147)
        Me.txtPaymentsPaid.MaxLength = 6
        Me.txtPaymentsPaid.MoneyPrecision = 2
        Me.txtPaymentsPaid.Name = "txtPaymentsPaid"
        Me.txtPaymentsPaid.ReadOnly = True
        Me.txtPaymentsPaid.Size = New System.Drawing.Size(31, 20)
        Me.txtPaymentsPaid.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPaymentsPaid.StripTabsFromClipboardText = True
        Me.txtPaymentsPaid.TabIndex = 11
        Me.txtPaymentsPaid.TabStop = False
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(520, 150)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(49, 13)
        Me.TeltanorLabel4.TabIndex = 84
        Me.TeltanorLabel4.Text = "Pending:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(390, 150)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(80, 13)
        Me.TeltanorLabel11.TabIndex = 82
        Me.TeltanorLabel11.Text = "Payments Paid:"
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(58, 123)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel9.TabIndex = 74
        Me.TeltanorLabel9.Text = "PO Total:"
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'txtVendor
        '
        Me.txtVendor.AcceptsTab = True
        Me.txtVendor.AllowNegativeNumbers = False
        Me.txtVendor.AssociateLabel = Nothing
        Me.txtVendor.AssociateLabelAutoSize = False
        Me.txtVendor.AssociateLabelHighlightOnFocus = False
        Me.txtVendor.AssociateLabelPadding = 0
        Me.txtVendor.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendor.AssociateLabelText = Nothing
        Me.txtVendor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendor.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendor.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendor.ChangeBackColorOnFocus = True
        Me.txtVendor.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtVendor.Editable = False
        Me.txtVendor.EnforceLowerCase = False
        Me.txtVendor.EnforceNormalCase = False
        Me.txtVendor.EnforceUpperCase = False
        Me.txtVendor.HasAssociateLabel = False
        Me.txtVendor.Location = New System.Drawing.Point(476, 95)
        Me.txtVendor.MaxLength = 6
        Me.txtVendor.MoneyPrecision = 2
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.ReadOnly = True
        Me.txtVendor.Size = New System.Drawing.Size(47, 20)
        Me.txtVendor.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendor.StripTabsFromClipboardText = True
        Me.txtVendor.TabIndex = 4
        Me.txtVendor.TabStop = False
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(40, 149)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(70, 13)
        Me.TeltanorLabel10.TabIndex = 76
        Me.TeltanorLabel10.Text = "Amount Paid:"
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(226, 153)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(51, 13)
        Me.TeltanorLabel8.TabIndex = 80
        Me.TeltanorLabel8.Text = "PO Date:"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'mnuGridOutput
        '
        Me.mnuGridOutput.Name = "mnuGridOutput"
        Me.mnuGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuGridOutput.Size = New System.Drawing.Size(283, 22)
        Me.mnuGridOutput.Text = "Grid Output"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(128, 22)
        Me.mnuExit.Text = "Close"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(826, 24)
        Me.mnuMain.TabIndex = 62
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCancel, Me.mnuUncancel, Me.mnuHeaderData, Me.mnuChangeItem, Me.mnuAddItem, Me.mnuDeleteItem, Me.mnuAccounts, Me.mnuMerge, Me.mnuChangeDesc, Me.mnuDetail, Me.mnuResetPrintDate, Me.ToolStripSeparator3, Me.tsmPDFMenu, Me.mnuPOCOPDFSearch, Me.mnuGridOutput, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuCancel
        '
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuCancel.Size = New System.Drawing.Size(283, 22)
        Me.mnuCancel.Text = "Cancel PO"
        '
        'mnuUncancel
        '
        Me.mnuUncancel.Name = "mnuUncancel"
        Me.mnuUncancel.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.mnuUncancel.Size = New System.Drawing.Size(283, 22)
        Me.mnuUncancel.Text = "Uncancel PO"
        '
        'mnuHeaderData
        '
        Me.mnuHeaderData.Name = "mnuHeaderData"
        Me.mnuHeaderData.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuHeaderData.Size = New System.Drawing.Size(283, 22)
        Me.mnuHeaderData.Text = "PO Header Data"
        '
        'mnuChangeItem
        '
        Me.mnuChangeItem.Name = "mnuChangeItem"
        Me.mnuChangeItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnuChangeItem.Size = New System.Drawing.Size(283, 22)
        Me.mnuChangeItem.Text = "Change Item"
        '
        'mnuAddItem
        '
        Me.mnuAddItem.Name = "mnuAddItem"
        Me.mnuAddItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuAddItem.Size = New System.Drawing.Size(283, 22)
        Me.mnuAddItem.Text = "Add Item"
        '
        'mnuDeleteItem
        '
        Me.mnuDeleteItem.Name = "mnuDeleteItem"
        Me.mnuDeleteItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuDeleteItem.Size = New System.Drawing.Size(283, 22)
        Me.mnuDeleteItem.Text = "Delete Item"
        '
        'mnuAccounts
        '
        Me.mnuAccounts.Name = "mnuAccounts"
        Me.mnuAccounts.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuAccounts.Size = New System.Drawing.Size(283, 22)
        Me.mnuAccounts.Text = "Replace/Add Accounts"
        '
        'mnuMerge
        '
        Me.mnuMerge.Name = "mnuMerge"
        Me.mnuMerge.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuMerge.Size = New System.Drawing.Size(283, 22)
        Me.mnuMerge.Text = "Merge Item"
        '
        'mnuChangeDesc
        '
        Me.mnuChangeDesc.Name = "mnuChangeDesc"
        Me.mnuChangeDesc.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuChangeDesc.Size = New System.Drawing.Size(283, 22)
        Me.mnuChangeDesc.Text = "Change Item Description"
        '
        'mnuDetail
        '
        Me.mnuDetail.Name = "mnuDetail"
        Me.mnuDetail.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuDetail.Size = New System.Drawing.Size(283, 22)
        Me.mnuDetail.Text = "View Change Detail"
        '
        'mnuResetPrintDate
        '
        Me.mnuResetPrintDate.Name = "mnuResetPrintDate"
        Me.mnuResetPrintDate.Size = New System.Drawing.Size(283, 22)
        Me.mnuResetPrintDate.Text = "Reset Print Date"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(280, 6)
        '
        'tsmPDFMenu
        '
        Me.tsmPDFMenu.Name = "tsmPDFMenu"
        Me.tsmPDFMenu.Size = New System.Drawing.Size(283, 22)
        Me.tsmPDFMenu.Text = "View PDF Files"
        '
        'mnuPOCOPDFSearch
        '
        Me.mnuPOCOPDFSearch.Name = "mnuPOCOPDFSearch"
        Me.mnuPOCOPDFSearch.Size = New System.Drawing.Size(283, 22)
        Me.mnuPOCOPDFSearch.Text = "Forms to Vendor"
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(23, 28)
        Me.tsbGridOutput.ToolTipText = "Print Screen [F11]"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 28)
        Me.tsbClose.Text = "Close"
        '
        'tslStatus
        '
        Me.tslStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(811, 17)
        Me.tslStatus.Spring = True
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssStatus
        '
        Me.ssStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus})
        Me.ssStatus.Location = New System.Drawing.Point(0, 55)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(826, 22)
        Me.ssStatus.TabIndex = 64
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator1, Me.tsbDetail, Me.ToolStripSeparator2, Me.tsbPDFMenu, Me.tsbGridOutput, Me.tsbPrintScreen})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(826, 31)
        Me.tsMain.TabIndex = 63
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbDetail
        '
        Me.tsbDetail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDetail.Name = "tsbDetail"
        Me.tsbDetail.Size = New System.Drawing.Size(85, 28)
        Me.tsbDetail.Text = "Change Detail"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPDFMenu
        '
        Me.tsbPDFMenu.Image = CType(resources.GetObject("tsbPDFMenu.Image"), System.Drawing.Image)
        Me.tsbPDFMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPDFMenu.Name = "tsbPDFMenu"
        Me.tsbPDFMenu.Size = New System.Drawing.Size(37, 28)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.grdData)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 306)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(802, 252)
        Me.GroupBox2.TabIndex = 65
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Previous Changes"
        '
        'grdData
        '
        Me.grdData.AllowAddNew = False
        Me.grdData.AllowUserToAddRows = False
        Me.grdData.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdData.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdData.AutoTabInReadOnlyCell = False
        Me.grdData.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdData.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Customizeable
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdData.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdData.Editable = False
        Me.grdData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdData.FileSaveLocation = ""
        Me.grdData.GlobalGLDSYSDistrict = Nothing
        Me.grdData.GridBold = False
        Me.grdData.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdData.GrowingCombo = False
        Me.grdData.HeaderBold = False
        Me.grdData.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdData.ImportAllowFixedLengthFile = False
        Me.grdData.ImportAppendData = True
        Me.grdData.ImportBypassRowsWithDuplicateData = False
        Me.grdData.ImportColumns = 0
        Me.grdData.ImportFileLocation = Nothing
        Me.grdData.ImportFixedLengthFileFilter = ""
        Me.grdData.ImportFixedLengthFileFilterCol = -1
        Me.grdData.ImportMaximumRows = 10000
        Me.grdData.ImportProcessEveryAcctLine = False
        Me.grdData.ImportRemoveHeader = True
        Me.grdData.ImportReturnFixedLengthFileRow = False
        Me.grdData.InterceptTabs = True
        Me.grdData.JustCalculateNoOfPages = False
        Me.grdData.Location = New System.Drawing.Point(3, 16)
        Me.grdData.Name = "grdData"
        Me.grdData.Persistence = False
        Me.grdData.PresetNewAccountClassColumnWithWildCards = False
        Me.grdData.ProcessBackTabKeyPressed = False
        Me.grdData.RowHeight = 22
        Me.grdData.Size = New System.Drawing.Size(796, 233)
        Me.grdData.SmartCombo = False
        Me.grdData.TabIndex = 0
        Me.grdData.TabStop = False
        Me.grdData.WordWrap = True
        '
        'frmChangeOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 585)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grpMain)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmChangeOrder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmChangeOrder"
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSite As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel24 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel29 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel30 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtVendorDesc As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblPONum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents mnuGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents txtVendor As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPaymentsPaid As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpEffectiveDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPending As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdData As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents txtNote As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPODate As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtDateEntered As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOTotal As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtAmtPaid As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeaderData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAccounts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDetail As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUncancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPendingPayments As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents mnuResetPrintDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPDFMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmPDFMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOCOPDFSearch As System.Windows.Forms.ToolStripMenuItem
End Class
