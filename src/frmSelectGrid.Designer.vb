<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectGrid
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
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.btnAccounts = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.btnItems = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.btnCancel = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.SuspendLayout()
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(116, 40)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(178, 13)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "Which grid would you like to export?"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'btnAccounts
        '
        Me.btnAccounts.DisabledImage = Nothing
        Me.btnAccounts.DisabledImageFileName = Nothing
        Me.btnAccounts.EnabledImage = Nothing
        Me.btnAccounts.EnabledImageFileName = Nothing
        Me.btnAccounts.HighlightColor = System.Drawing.Color.Blue
        Me.btnAccounts.HighlightOnMouseHover = True
        Me.btnAccounts.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.btnAccounts.HighlightRectOffset = 5
        Me.btnAccounts.HighlightWidth = 1.0!
        Me.btnAccounts.Location = New System.Drawing.Point(45, 72)
        Me.btnAccounts.Name = "btnAccounts"
        Me.btnAccounts.Size = New System.Drawing.Size(103, 31)
        Me.btnAccounts.TabIndex = 1
        Me.btnAccounts.Text = "Accounts"
        Me.btnAccounts.UseVisualStyleBackColor = True
        '
        'btnItems
        '
        Me.btnItems.DisabledImage = Nothing
        Me.btnItems.DisabledImageFileName = Nothing
        Me.btnItems.EnabledImage = Nothing
        Me.btnItems.EnabledImageFileName = Nothing
        Me.btnItems.HighlightColor = System.Drawing.Color.Blue
        Me.btnItems.HighlightOnMouseHover = True
        Me.btnItems.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.btnItems.HighlightRectOffset = 5
        Me.btnItems.HighlightWidth = 1.0!
        Me.btnItems.Location = New System.Drawing.Point(154, 72)
        Me.btnItems.Name = "btnItems"
        Me.btnItems.Size = New System.Drawing.Size(103, 31)
        Me.btnItems.TabIndex = 2
        Me.btnItems.Text = "Items"
        Me.btnItems.UseVisualStyleBackColor = True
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
        Me.btnCancel.Location = New System.Drawing.Point(263, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(103, 31)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSelectGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 143)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnItems)
        Me.Controls.Add(Me.btnAccounts)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Name = "frmSelectGrid"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Grid Output"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents btnAccounts As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents btnItems As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents btnCancel As TELTANORSystem.GUI.Controls.TELTANORCommandButton
End Class
