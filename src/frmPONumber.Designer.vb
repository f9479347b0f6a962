<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPONumber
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
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.btnOK = New TELTANORSystem.GUI.Controls.TELTANORCommandButton
        Me.lblCaption = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.SuspendLayout()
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
        Me.txtPONumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPONumber.ChangeBackColorOnFocus = True
        Me.txtPONumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.ucsUppercaseDigitsAndSpaces
        Me.txtPONumber.Editable = True
        Me.txtPONumber.EnforceLowerCase = False
        Me.txtPONumber.EnforceNormalCase = False
        Me.txtPONumber.EnforceUpperCase = False
        Me.txtPONumber.HasAssociateLabel = False
        Me.txtPONumber.Location = New System.Drawing.Point(170, 75)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.MoneyPrecision = 2
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtPONumber.Size = New System.Drawing.Size(75, 20)
        Me.txtPONumber.TabIndex = 0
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
        Me.btnOK.Location = New System.Drawing.Point(170, 111)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.BorderColor = System.Drawing.Color.Blue
        Me.lblCaption.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblCaption.BorderWidth = 1.3!
        Me.lblCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption.Location = New System.Drawing.Point(83, 21)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblCaption.Size = New System.Drawing.Size(249, 13)
        Me.lblCaption.TabIndex = 2
        Me.lblCaption.Text = "Could not automatically assign PO number."
        Me.lblCaption.WillDrawBorder = True
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.BorderColor = System.Drawing.Color.Blue
        Me.lblLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblLabel2.BorderWidth = 1.3!
        Me.lblLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel2.Location = New System.Drawing.Point(123, 48)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblLabel2.Size = New System.Drawing.Size(159, 13)
        Me.lblLabel2.TabIndex = 3
        Me.lblLabel2.Text = "Please enter a PO number."
        Me.lblLabel2.WillDrawBorder = True
        '
        'frmPONumber
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(415, 164)
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtPONumber)
        Me.Name = "frmPONumber"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Purchase Orders / Requisitions"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents btnOK As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents lblCaption As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel

End Class
