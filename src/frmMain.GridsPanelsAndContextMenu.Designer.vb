Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpResults As System.Windows.Forms.GroupBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents grdPOResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTopBar As System.Windows.Forms.Label
    Friend WithEvents grdReqResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents grpQueue As System.Windows.Forms.GroupBox
    Friend WithEvents PanelRequisition As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PanelQueuelbl As System.Windows.Forms.Panel
    Friend WithEvents lblQueue As System.Windows.Forms.Label
    Friend WithEvents PanelQueue As System.Windows.Forms.Panel
    Friend WithEvents grdLegend As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents grdQueueResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents btnClear As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents btnSelect As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSetAbsence As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSetAbsence As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgrMasterFiles As System.ComponentModel.BackgroundWorker
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPOQuickView As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPOQuickView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents tsbNotes As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MnuPONote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRQNote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPMNote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuInspect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPOQuickView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuNotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPONote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRQNote As System.Windows.Forms.ToolStripMenuItem
End Class
