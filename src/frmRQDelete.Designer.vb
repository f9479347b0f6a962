<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRQDelete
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
        Me.txtReqNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.cboItem = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.btnCancel = New TELTANORSystem.GUI.Controls.TELTANORCommandButton
        Me.btnOK = New TELTANORSystem.GUI.Controls.TELTANORCommandButton
        Me.SuspendLayout()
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
        Me.txtReqNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NONE
        Me.txtReqNum.Editable = True
        Me.txtReqNum.EnforceLowerCase = False
        Me.txtReqNum.EnforceNormalCase = False
        Me.txtReqNum.EnforceUpperCase = False
        Me.txtReqNum.HasAssociateLabel = False
        Me.txtReqNum.Location = New System.Drawing.Point(128, 34)
        Me.txtReqNum.MaxLength = 6
        Me.txtReqNum.MoneyPrecision = 2
        Me.txtReqNum.Name = "txtReqNum"
        Me.txtReqNum.Size = New System.Drawing.Size(48, 20)
        Me.txtReqNum.TabIndex = 22
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(60, 36)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel12.TabIndex = 23
        Me.TeltanorLabel12.Text = "Requisition:"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'cboItem
        '
        Me.cboItem.AssociateLabel = Nothing
        Me.cboItem.AssociateLabelAutoSize = False
        Me.cboItem.AssociateLabelHighlightOnFocus = False
        Me.cboItem.AssociateLabelPadding = 0
        Me.cboItem.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboItem.AssociateLabelText = Nothing
        Me.cboItem.BackColor = System.Drawing.Color.White
        Me.cboItem.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItem.Editable = True
        Me.cboItem.FormattingEnabled = True
        Me.cboItem.GrowOnGotFocus = False
        Me.cboItem.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NONE
        Me.cboItem.HasAssociateLabel = False
        Me.cboItem.IsMasterFile = False
        Me.cboItem.Location = New System.Drawing.Point(273, 34)
        Me.cboItem.Name = "cboItem"
        Me.cboItem.Size = New System.Drawing.Size(49, 21)
        Me.cboItem.TabIndex = 24
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(199, 37)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(68, 13)
        Me.TeltanorLabel1.TabIndex = 25
        Me.TeltanorLabel1.Text = "Item number:"
        Me.TeltanorLabel1.WillDrawBorder = True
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
        Me.btnCancel.Location = New System.Drawing.Point(200, 75)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 59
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
        Me.btnOK.Location = New System.Drawing.Point(108, 75)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 58
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmRQDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(383, 132)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.cboItem)
        Me.Controls.Add(Me.txtReqNum)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Name = "frmRQDelete"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delete Requisition/Item"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtReqNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboItem As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents btnCancel As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents btnOK As TELTANORSystem.GUI.Controls.TELTANORCommandButton
End Class
