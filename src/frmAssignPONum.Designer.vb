<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssignPONum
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
        Me.btnOK = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPONum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboAutoNum = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.btnCancel = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.SuspendLayout()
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
        Me.btnOK.Location = New System.Drawing.Point(99, 69)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtPONumber
        '
        Me.txtPONumber.AllowNegativeNumbers = False
        Me.txtPONumber.AssociateLabel = Nothing
        Me.txtPONumber.AssociateLabelAutoSize = False
        Me.txtPONumber.AssociateLabelHighlightOnFocus = False
        Me.txtPONumber.AssociateLabelPadding = 0
        Me.txtPONumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.teltanorLeft
        Me.txtPONumber.AssociateLabelText = Nothing
        Me.txtPONumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPONumber.ChangeBackColorOnFocus = True
        Me.txtPONumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.teltanorAny
        Me.txtPONumber.Editable = True
        Me.txtPONumber.EnforceLowerCase = False
        Me.txtPONumber.EnforceNormalCase = False
        Me.txtPONumber.EnforceUpperCase = False
        Me.txtPONumber.HasAssociateLabel = False
        Me.txtPONumber.Location = New System.Drawing.Point(134, 29)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.MoneyPrecision = 2
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtPONumber.Size = New System.Drawing.Size(50, 20)
        Me.txtPONumber.TabIndex = 4
        '
        'lblPONum
        '
        Me.lblPONum.AutoSize = True
        Me.lblPONum.BorderColor = System.Drawing.Color.Blue
        Me.lblPONum.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPONum.BorderWidth = 1.3!
        Me.lblPONum.Location = New System.Drawing.Point(44, 32)
        Me.lblPONum.Name = "lblPONum"
        Me.lblPONum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPONum.Size = New System.Drawing.Size(84, 13)
        Me.lblPONum.TabIndex = 6
        Me.lblPONum.Text = "Purchase Order:"
        Me.lblPONum.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(190, 31)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(85, 13)
        Me.TeltanorLabel4.TabIndex = 56
        Me.TeltanorLabel4.Text = "Autonumber PO:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'cboAutoNum
        '
        Me.cboAutoNum.AssociateLabel = Nothing
        Me.cboAutoNum.AssociateLabelAutoSize = False
        Me.cboAutoNum.AssociateLabelHighlightOnFocus = False
        Me.cboAutoNum.AssociateLabelPadding = 0
        Me.cboAutoNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.teltanorLeft
        Me.cboAutoNum.AssociateLabelText = Nothing
        Me.cboAutoNum.BackColor = System.Drawing.Color.White
        Me.cboAutoNum.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAutoNum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAutoNum.Editable = True
        Me.cboAutoNum.FormattingEnabled = True
        Me.cboAutoNum.GrowOnGotFocus = False
        Me.cboAutoNum.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.growNone
        Me.cboAutoNum.HasAssociateLabel = False
        Me.cboAutoNum.IsMasterFile = False
        Me.cboAutoNum.Location = New System.Drawing.Point(281, 28)
        Me.cboAutoNum.Name = "cboAutoNum"
        Me.cboAutoNum.Size = New System.Drawing.Size(56, 21)
        Me.cboAutoNum.TabIndex = 55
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
        Me.btnCancel.Location = New System.Drawing.Point(191, 69)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 57
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmAssignPONum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(381, 122)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.cboAutoNum)
        Me.Controls.Add(Me.lblPONum)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtPONumber)
        Me.Name = "frmAssignPONum"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Assign PO to Remote Requisition"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents txtPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPONum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboAutoNum As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents btnCancel As TELTANORSystem.GUI.Controls.TELTANORCommandButton
End Class
