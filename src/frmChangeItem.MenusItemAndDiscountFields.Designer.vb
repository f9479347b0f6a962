Partial Class frmChangeItem
    Inherits System.Windows.Forms.Form

    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblPONum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtItem As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents cboPrint As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel16 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboSplit As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtQuantity As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboFA As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtUnit As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel18 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtTotalCost As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProcessDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditDiscount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveLines As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDescSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSmall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLarge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtStockNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents grpItem As System.Windows.Forms.GroupBox
    Friend WithEvents txtDesc As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblDescription As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblLinesRemaining As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents pnlItems As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents cboTax As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtUnitCost As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents pnlDiscount As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents lblDiscountAmount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtDiscountAmount As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents cboDiscountFlag As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblPercent As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblDiscountFlag As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblDiscount As TELTANORSystem.GUI.Controls.TELTANORLabel

End Class
