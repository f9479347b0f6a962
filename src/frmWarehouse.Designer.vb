<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWarehouse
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
        Me.QssLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboWarehouse = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.btnOK = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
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
        Me.btnCancel.Location = New System.Drawing.Point(210, 76)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 63
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'QssLabel4
        '
        Me.QssLabel4.AutoSize = True
        Me.QssLabel4.BorderColor = System.Drawing.Color.Blue
        Me.QssLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.QssLabel4.BorderWidth = 1.3!
        Me.QssLabel4.Location = New System.Drawing.Point(146, 42)
        Me.QssLabel4.Name = "QssLabel4"
        Me.QssLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.QssLabel4.Size = New System.Drawing.Size(65, 13)
        Me.QssLabel4.TabIndex = 62
        Me.QssLabel4.Text = "Warehouse:"
        Me.QssLabel4.WillDrawBorder = True
        '
        'cboWarehouse
        '
        Me.cboWarehouse.AssociateLabel = Nothing
        Me.cboWarehouse.AssociateLabelAutoSize = False
        Me.cboWarehouse.AssociateLabelHighlightOnFocus = False
        Me.cboWarehouse.AssociateLabelPadding = 0
        Me.cboWarehouse.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.None
        Me.cboWarehouse.AssociateLabelText = Nothing
        Me.cboWarehouse.BackColor = System.Drawing.Color.White
        Me.cboWarehouse.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboWarehouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWarehouse.Editable = True
        Me.cboWarehouse.FormattingEnabled = True
        Me.cboWarehouse.GrowOnGotFocus = False
        Me.cboWarehouse.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboWarehouse.HasAssociateLabel = False
        Me.cboWarehouse.IsMasterFile = False
        Me.cboWarehouse.Location = New System.Drawing.Point(217, 39)
        Me.cboWarehouse.Name = "cboWarehouse"
        Me.cboWarehouse.Size = New System.Drawing.Size(39, 21)
        Me.cboWarehouse.TabIndex = 61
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
        Me.btnOK.Location = New System.Drawing.Point(118, 76)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 59
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmWarehouse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 116)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.QssLabel4)
        Me.Controls.Add(Me.cboWarehouse)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmWarehouse"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select a Warehouse"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents QssLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboWarehouse As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents btnOK As TELTANORSystem.GUI.Controls.TELTANORCommandButton
End Class
