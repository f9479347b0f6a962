<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGridSetting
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
        Me.grpNotes = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNotesPreview = New System.Windows.Forms.Label()
        Me.btnNoteForeColor = New System.Windows.Forms.Button()
        Me.btnNoteBackColor = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpAttach = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAttachPreview = New System.Windows.Forms.Label()
        Me.btnAttachForeColor = New System.Windows.Forms.Button()
        Me.btnAttachBackColor = New System.Windows.Forms.Button()
        Me.grpNandA = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblNandAPreview = New System.Windows.Forms.Label()
        Me.btnNandAForeColor = New System.Windows.Forms.Button()
        Me.btnNandABackColor = New System.Windows.Forms.Button()
        Me.grpNotes.SuspendLayout()
        Me.grpAttach.SuspendLayout()
        Me.grpNandA.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpNotes
        '
        Me.grpNotes.Controls.Add(Me.Label3)
        Me.grpNotes.Controls.Add(Me.Label2)
        Me.grpNotes.Controls.Add(Me.lblNotesPreview)
        Me.grpNotes.Controls.Add(Me.btnNoteForeColor)
        Me.grpNotes.Controls.Add(Me.btnNoteBackColor)
        Me.grpNotes.Location = New System.Drawing.Point(26, 30)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(509, 77)
        Me.grpNotes.TabIndex = 6
        Me.grpNotes.TabStop = False
        Me.grpNotes.Text = "Notes Only"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(114, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Font Color"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Row Color"
        '
        'lblNotesPreview
        '
        Me.lblNotesPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNotesPreview.Location = New System.Drawing.Point(241, 34)
        Me.lblNotesPreview.Name = "lblNotesPreview"
        Me.lblNotesPreview.Size = New System.Drawing.Size(245, 34)
        Me.lblNotesPreview.TabIndex = 5
        Me.lblNotesPreview.Text = "Sample Grid Row"
        Me.lblNotesPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNoteForeColor
        '
        Me.btnNoteForeColor.Location = New System.Drawing.Point(114, 43)
        Me.btnNoteForeColor.Name = "btnNoteForeColor"
        Me.btnNoteForeColor.Size = New System.Drawing.Size(79, 25)
        Me.btnNoteForeColor.TabIndex = 4
        Me.btnNoteForeColor.Tag = "1"
        Me.btnNoteForeColor.UseVisualStyleBackColor = True
        '
        'btnNoteBackColor
        '
        Me.btnNoteBackColor.Location = New System.Drawing.Point(14, 43)
        Me.btnNoteBackColor.Name = "btnNoteBackColor"
        Me.btnNoteBackColor.Size = New System.Drawing.Size(79, 25)
        Me.btnNoteBackColor.TabIndex = 3
        Me.btnNoteBackColor.Tag = "1"
        Me.btnNoteBackColor.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(455, 294)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 25)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(341, 294)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(95, 25)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'grpAttach
        '
        Me.grpAttach.Controls.Add(Me.Label1)
        Me.grpAttach.Controls.Add(Me.Label4)
        Me.grpAttach.Controls.Add(Me.lblAttachPreview)
        Me.grpAttach.Controls.Add(Me.btnAttachForeColor)
        Me.grpAttach.Controls.Add(Me.btnAttachBackColor)
        Me.grpAttach.Location = New System.Drawing.Point(26, 113)
        Me.grpAttach.Name = "grpAttach"
        Me.grpAttach.Size = New System.Drawing.Size(509, 77)
        Me.grpAttach.TabIndex = 11
        Me.grpAttach.TabStop = False
        Me.grpAttach.Text = "Attachments Only"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(114, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Font Color"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Row Color"
        '
        'lblAttachPreview
        '
        Me.lblAttachPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAttachPreview.Location = New System.Drawing.Point(241, 34)
        Me.lblAttachPreview.Name = "lblAttachPreview"
        Me.lblAttachPreview.Size = New System.Drawing.Size(245, 34)
        Me.lblAttachPreview.TabIndex = 5
        Me.lblAttachPreview.Text = "Sample Grid Row"
        Me.lblAttachPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAttachForeColor
        '
        Me.btnAttachForeColor.Location = New System.Drawing.Point(114, 43)
        Me.btnAttachForeColor.Name = "btnAttachForeColor"
        Me.btnAttachForeColor.Size = New System.Drawing.Size(79, 25)
        Me.btnAttachForeColor.TabIndex = 4
        Me.btnAttachForeColor.Tag = "1"
        Me.btnAttachForeColor.UseVisualStyleBackColor = True
        '
        'btnAttachBackColor
        '
        Me.btnAttachBackColor.Location = New System.Drawing.Point(14, 43)
        Me.btnAttachBackColor.Name = "btnAttachBackColor"
        Me.btnAttachBackColor.Size = New System.Drawing.Size(79, 25)
        Me.btnAttachBackColor.TabIndex = 3
        Me.btnAttachBackColor.Tag = "1"
        Me.btnAttachBackColor.UseVisualStyleBackColor = True
        '
        'grpNandA
        '
        Me.grpNandA.Controls.Add(Me.Label6)
        Me.grpNandA.Controls.Add(Me.Label7)
        Me.grpNandA.Controls.Add(Me.lblNandAPreview)
        Me.grpNandA.Controls.Add(Me.btnNandAForeColor)
        Me.grpNandA.Controls.Add(Me.btnNandABackColor)
        Me.grpNandA.Location = New System.Drawing.Point(26, 196)
        Me.grpNandA.Name = "grpNandA"
        Me.grpNandA.Size = New System.Drawing.Size(509, 77)
        Me.grpNandA.TabIndex = 12
        Me.grpNandA.TabStop = False
        Me.grpNandA.Text = "Notes and Attachments"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(114, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Font Color"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Row Color"
        '
        'lblNandAPreview
        '
        Me.lblNandAPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNandAPreview.Location = New System.Drawing.Point(241, 34)
        Me.lblNandAPreview.Name = "lblNandAPreview"
        Me.lblNandAPreview.Size = New System.Drawing.Size(245, 34)
        Me.lblNandAPreview.TabIndex = 5
        Me.lblNandAPreview.Text = "Sample Grid Row"
        Me.lblNandAPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNandAForeColor
        '
        Me.btnNandAForeColor.Location = New System.Drawing.Point(114, 43)
        Me.btnNandAForeColor.Name = "btnNandAForeColor"
        Me.btnNandAForeColor.Size = New System.Drawing.Size(79, 25)
        Me.btnNandAForeColor.TabIndex = 4
        Me.btnNandAForeColor.Tag = "1"
        Me.btnNandAForeColor.UseVisualStyleBackColor = True
        '
        'btnNandABackColor
        '
        Me.btnNandABackColor.Location = New System.Drawing.Point(14, 43)
        Me.btnNandABackColor.Name = "btnNandABackColor"
        Me.btnNandABackColor.Size = New System.Drawing.Size(79, 25)
        Me.btnNandABackColor.TabIndex = 3
        Me.btnNandABackColor.Tag = "1"
        Me.btnNandABackColor.UseVisualStyleBackColor = True
        '
        'frmGridSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(562, 331)
        Me.Controls.Add(Me.grpNandA)
        Me.Controls.Add(Me.grpAttach)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpNotes)
        Me.Name = "frmGridSetting"
        Me.Text = "Grid Color Settings"
        Me.grpNotes.ResumeLayout(False)
        Me.grpNotes.PerformLayout()
        Me.grpAttach.ResumeLayout(False)
        Me.grpAttach.PerformLayout()
        Me.grpNandA.ResumeLayout(False)
        Me.grpNandA.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpNotes As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblNotesPreview As Label
    Friend WithEvents btnNoteForeColor As Button
    Friend WithEvents btnNoteBackColor As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents grpAttach As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblAttachPreview As Label
    Friend WithEvents btnAttachForeColor As Button
    Friend WithEvents btnAttachBackColor As Button
    Friend WithEvents grpNandA As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblNandAPreview As Label
    Friend WithEvents btnNandAForeColor As Button
    Friend WithEvents btnNandABackColor As Button
End Class
