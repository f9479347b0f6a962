Partial Class frmRQInspect
    Inherits System.Windows.Forms.Form

    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents tslAudit As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslPrinted As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslDatePaid As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslChangeOrder As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslCancelled As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAndReturn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOverridePassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbReturnToOrigin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnkAttachments As System.Windows.Forms.LinkLabel
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTELTANORManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkPOOverride As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsbAddRow As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuAddRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents tsbPDFMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmPDFMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveDraft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSaveDraft As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuItemPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReqOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssignPOToReq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBoardActionUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBudgetAction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancelReq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteReq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReturnToOrigin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHoldReq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHoldUnapprove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInspectBBP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetPrintDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSignOffToPurch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTransferBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPOQuickViewSettings As System.Windows.Forms.ToolStripMenuItem
End Class
