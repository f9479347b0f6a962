<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGridColumnSettings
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chkSE = New System.Windows.Forms.CheckBox()
        Me.chkReq = New System.Windows.Forms.CheckBox()
        Me.chkVen = New System.Windows.Forms.CheckBox()
        Me.chkDesc = New System.Windows.Forms.CheckBox()
        Me.chkAmt = New System.Windows.Forms.CheckBox()
        Me.chkDateAdded = New System.Windows.Forms.CheckBox()
        Me.chkDelBy = New System.Windows.Forms.CheckBox()
        Me.chkSubtBy = New System.Windows.Forms.CheckBox()
        Me.chkSite = New System.Windows.Forms.CheckBox()
        Me.chkCommodity = New System.Windows.Forms.CheckBox()
        Me.chkPO = New System.Windows.Forms.CheckBox()
        Me.chkAppNotes = New System.Windows.Forms.CheckBox()
        Me.chkRQNotes = New System.Windows.Forms.CheckBox()
        Me.chkAT = New System.Windows.Forms.CheckBox()
        Me.chkQueueName = New System.Windows.Forms.CheckBox()
        Me.chkSpecialNotes = New System.Windows.Forms.CheckBox()
        Me.chkDateQueued = New System.Windows.Forms.CheckBox()
        Me.chkPOType = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(354, 269)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 25)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(240, 269)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(95, 25)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'chkSE
        '
        Me.chkSE.AutoSize = True
        Me.chkSE.Location = New System.Drawing.Point(63, 40)
        Me.chkSE.Name = "chkSE"
        Me.chkSE.Size = New System.Drawing.Size(73, 17)
        Me.chkSE.TabIndex = 16
        Me.chkSE.Text = "SE Visible"
        Me.chkSE.UseVisualStyleBackColor = True
        '
        'chkReq
        '
        Me.chkReq.AutoSize = True
        Me.chkReq.Location = New System.Drawing.Point(63, 63)
        Me.chkReq.Name = "chkReq"
        Me.chkReq.Size = New System.Drawing.Size(86, 17)
        Me.chkReq.TabIndex = 17
        Me.chkReq.Text = "Req# Visible"
        Me.chkReq.UseVisualStyleBackColor = True
        '
        'chkVen
        '
        Me.chkVen.AutoSize = True
        Me.chkVen.Location = New System.Drawing.Point(63, 86)
        Me.chkVen.Name = "chkVen"
        Me.chkVen.Size = New System.Drawing.Size(93, 17)
        Me.chkVen.TabIndex = 18
        Me.chkVen.Text = "Vendor Visible"
        Me.chkVen.UseVisualStyleBackColor = True
        '
        'chkDesc
        '
        Me.chkDesc.AutoSize = True
        Me.chkDesc.Location = New System.Drawing.Point(308, 224)
        Me.chkDesc.Name = "chkDesc"
        Me.chkDesc.Size = New System.Drawing.Size(112, 17)
        Me.chkDesc.TabIndex = 19
        Me.chkDesc.Text = "Description Visible"
        Me.chkDesc.UseVisualStyleBackColor = True
        '
        'chkAmt
        '
        Me.chkAmt.AutoSize = True
        Me.chkAmt.Location = New System.Drawing.Point(63, 109)
        Me.chkAmt.Name = "chkAmt"
        Me.chkAmt.Size = New System.Drawing.Size(95, 17)
        Me.chkAmt.TabIndex = 20
        Me.chkAmt.Text = "Amount Visible"
        Me.chkAmt.UseVisualStyleBackColor = True
        '
        'chkDateAdded
        '
        Me.chkDateAdded.AutoSize = True
        Me.chkDateAdded.Location = New System.Drawing.Point(63, 132)
        Me.chkDateAdded.Name = "chkDateAdded"
        Me.chkDateAdded.Size = New System.Drawing.Size(116, 17)
        Me.chkDateAdded.TabIndex = 21
        Me.chkDateAdded.Text = "Date Added Visible"
        Me.chkDateAdded.UseVisualStyleBackColor = True
        '
        'chkDelBy
        '
        Me.chkDelBy.AutoSize = True
        Me.chkDelBy.Location = New System.Drawing.Point(63, 155)
        Me.chkDelBy.Name = "chkDelBy"
        Me.chkDelBy.Size = New System.Drawing.Size(90, 17)
        Me.chkDelBy.TabIndex = 22
        Me.chkDelBy.Text = "Del By Visible"
        Me.chkDelBy.UseVisualStyleBackColor = True
        '
        'chkSubtBy
        '
        Me.chkSubtBy.AutoSize = True
        Me.chkSubtBy.Location = New System.Drawing.Point(63, 178)
        Me.chkSubtBy.Name = "chkSubtBy"
        Me.chkSubtBy.Size = New System.Drawing.Size(96, 17)
        Me.chkSubtBy.TabIndex = 23
        Me.chkSubtBy.Text = "Subt By Visible"
        Me.chkSubtBy.UseVisualStyleBackColor = True
        '
        'chkSite
        '
        Me.chkSite.AutoSize = True
        Me.chkSite.Location = New System.Drawing.Point(63, 201)
        Me.chkSite.Name = "chkSite"
        Me.chkSite.Size = New System.Drawing.Size(77, 17)
        Me.chkSite.TabIndex = 24
        Me.chkSite.Text = "Site Visible"
        Me.chkSite.UseVisualStyleBackColor = True
        '
        'chkCommodity
        '
        Me.chkCommodity.AutoSize = True
        Me.chkCommodity.Location = New System.Drawing.Point(63, 224)
        Me.chkCommodity.Name = "chkCommodity"
        Me.chkCommodity.Size = New System.Drawing.Size(110, 17)
        Me.chkCommodity.TabIndex = 25
        Me.chkCommodity.Text = "Commodity Visible"
        Me.chkCommodity.UseVisualStyleBackColor = True
        '
        'chkPO
        '
        Me.chkPO.AutoSize = True
        Me.chkPO.Location = New System.Drawing.Point(308, 40)
        Me.chkPO.Name = "chkPO"
        Me.chkPO.Size = New System.Drawing.Size(74, 17)
        Me.chkPO.TabIndex = 26
        Me.chkPO.Text = "PO Visible"
        Me.chkPO.UseVisualStyleBackColor = True
        '
        'chkAppNotes
        '
        Me.chkAppNotes.AutoSize = True
        Me.chkAppNotes.Location = New System.Drawing.Point(308, 63)
        Me.chkAppNotes.Name = "chkAppNotes"
        Me.chkAppNotes.Size = New System.Drawing.Size(109, 17)
        Me.chkAppNotes.TabIndex = 27
        Me.chkAppNotes.Text = "App Notes Visible"
        Me.chkAppNotes.UseVisualStyleBackColor = True
        '
        'chkRQNotes
        '
        Me.chkRQNotes.AutoSize = True
        Me.chkRQNotes.Location = New System.Drawing.Point(308, 86)
        Me.chkRQNotes.Name = "chkRQNotes"
        Me.chkRQNotes.Size = New System.Drawing.Size(106, 17)
        Me.chkRQNotes.TabIndex = 28
        Me.chkRQNotes.Text = "RQ Notes Visible"
        Me.chkRQNotes.UseVisualStyleBackColor = True
        '
        'chkAT
        '
        Me.chkAT.AutoSize = True
        Me.chkAT.Location = New System.Drawing.Point(308, 109)
        Me.chkAT.Name = "chkAT"
        Me.chkAT.Size = New System.Drawing.Size(73, 17)
        Me.chkAT.TabIndex = 29
        Me.chkAT.Text = "AT Visible"
        Me.chkAT.UseVisualStyleBackColor = True
        '
        'chkQueueName
        '
        Me.chkQueueName.AutoSize = True
        Me.chkQueueName.Location = New System.Drawing.Point(308, 132)
        Me.chkQueueName.Name = "chkQueueName"
        Me.chkQueueName.Size = New System.Drawing.Size(122, 17)
        Me.chkQueueName.TabIndex = 31
        Me.chkQueueName.Text = "Queue Name Visible"
        Me.chkQueueName.UseVisualStyleBackColor = True
        '
        'chkSpecialNotes
        '
        Me.chkSpecialNotes.AutoSize = True
        Me.chkSpecialNotes.Location = New System.Drawing.Point(308, 155)
        Me.chkSpecialNotes.Name = "chkSpecialNotes"
        Me.chkSpecialNotes.Size = New System.Drawing.Size(125, 17)
        Me.chkSpecialNotes.TabIndex = 32
        Me.chkSpecialNotes.Text = "Special Notes Visible"
        Me.chkSpecialNotes.UseVisualStyleBackColor = True
        '
        'chkDateQueued
        '
        Me.chkDateQueued.AutoSize = True
        Me.chkDateQueued.Location = New System.Drawing.Point(308, 178)
        Me.chkDateQueued.Name = "chkDateQueued"
        Me.chkDateQueued.Size = New System.Drawing.Size(123, 17)
        Me.chkDateQueued.TabIndex = 33
        Me.chkDateQueued.Text = "Date Queued Visible"
        Me.chkDateQueued.UseVisualStyleBackColor = True
        '
        'chkPOType
        '
        Me.chkPOType.AutoSize = True
        Me.chkPOType.Location = New System.Drawing.Point(308, 201)
        Me.chkPOType.Name = "chkPOType"
        Me.chkPOType.Size = New System.Drawing.Size(101, 17)
        Me.chkPOType.TabIndex = 34
        Me.chkPOType.Text = "PO Type Visible"
        Me.chkPOType.UseVisualStyleBackColor = True
        '
        'frmGridColumnSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 324)
        Me.Controls.Add(Me.chkPOType)
        Me.Controls.Add(Me.chkDateQueued)
        Me.Controls.Add(Me.chkSpecialNotes)
        Me.Controls.Add(Me.chkQueueName)
        Me.Controls.Add(Me.chkAT)
        Me.Controls.Add(Me.chkRQNotes)
        Me.Controls.Add(Me.chkAppNotes)
        Me.Controls.Add(Me.chkPO)
        Me.Controls.Add(Me.chkCommodity)
        Me.Controls.Add(Me.chkSite)
        Me.Controls.Add(Me.chkSubtBy)
        Me.Controls.Add(Me.chkDelBy)
        Me.Controls.Add(Me.chkDateAdded)
        Me.Controls.Add(Me.chkAmt)
        Me.Controls.Add(Me.chkDesc)
        Me.Controls.Add(Me.chkVen)
        Me.Controls.Add(Me.chkReq)
        Me.Controls.Add(Me.chkSE)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmGridColumnSettings"
        Me.Text = "Queue Grid Column Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents chkSE As System.Windows.Forms.CheckBox
    Friend WithEvents chkReq As System.Windows.Forms.CheckBox
    Friend WithEvents chkVen As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkAmt As System.Windows.Forms.CheckBox
    Friend WithEvents chkDateAdded As System.Windows.Forms.CheckBox
    Friend WithEvents chkDelBy As System.Windows.Forms.CheckBox
    Friend WithEvents chkSubtBy As System.Windows.Forms.CheckBox
    Friend WithEvents chkSite As System.Windows.Forms.CheckBox
    Friend WithEvents chkCommodity As System.Windows.Forms.CheckBox
    Friend WithEvents chkPO As System.Windows.Forms.CheckBox
    Friend WithEvents chkAppNotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkRQNotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkAT As System.Windows.Forms.CheckBox
    Friend WithEvents chkQueueName As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpecialNotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkDateQueued As CheckBox
    Friend WithEvents chkPOType As CheckBox
End Class
