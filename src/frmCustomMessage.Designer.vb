<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomMessage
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
        Me.btnCustom1 = New System.Windows.Forms.Button
        Me.btnCustom3 = New System.Windows.Forms.Button
        Me.lblMessage = New System.Windows.Forms.Label
        Me.btnCustom2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnCustom1
        '
        Me.btnCustom1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCustom1.Location = New System.Drawing.Point(18, 64)
        Me.btnCustom1.Name = "btnCustom1"
        Me.btnCustom1.Size = New System.Drawing.Size(130, 23)
        Me.btnCustom1.TabIndex = 0
        Me.btnCustom1.Text = "Custom1"
        '
        'btnCustom3
        '
        Me.btnCustom3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCustom3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCustom3.Location = New System.Drawing.Point(290, 64)
        Me.btnCustom3.Name = "btnCustom3"
        Me.btnCustom3.Size = New System.Drawing.Size(130, 23)
        Me.btnCustom3.TabIndex = 1
        Me.btnCustom3.Text = "Custom3"
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(30, 9)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(375, 47)
        Me.lblMessage.TabIndex = 2
        Me.lblMessage.Text = "Label1"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCustom2
        '
        Me.btnCustom2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCustom2.Location = New System.Drawing.Point(154, 64)
        Me.btnCustom2.Name = "btnCustom2"
        Me.btnCustom2.Size = New System.Drawing.Size(130, 23)
        Me.btnCustom2.TabIndex = 3
        Me.btnCustom2.Text = "Custom2"
        '
        'frmCustomMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCustom3
        Me.ClientSize = New System.Drawing.Size(435, 99)
        Me.Controls.Add(Me.btnCustom2)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnCustom3)
        Me.Controls.Add(Me.btnCustom1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomMessage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCustom1 As System.Windows.Forms.Button
    Friend WithEvents btnCustom3 As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnCustom2 As System.Windows.Forms.Button
End Class
