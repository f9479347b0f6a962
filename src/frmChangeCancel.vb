' Declares the controls and private state of a Windows Forms form that shows no methods of its
' own. The Friend WithEvents fields hold the menu, toolbar, status-strip labels, timer, text
' boxes, combo boxes and labels, so that other parts of this partial class can attach handlers
' with Handles clauses. The private fields below them keep state that lives as long as one form
' instance: a mode value, lookup arrays, references to child forms, Boolean flags, security values
' and a site DataTable. All of this state is shared across the class's partial parts, and only the
' socket field is shared across instances.
#Region "Import List"

Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangeCancel
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields moves every
    ''' Handles-based event handler to the new instance, and setting a field to Nothing detaches
    ''' those handlers.
    ''' </summary>
    Friend WithEvents txtEndText As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtShipping As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtBegText As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtBuyer As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtSite As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPercent As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblDiscount As TELTANORSystem.GUI.Controls.TELTANORLabel
    ''' <summary>
    ''' Unlike the plain text boxes above it, this field uses the library's money text box control
    ''' type, as txtShipPercent does further down.
    ''' </summary>
    Friend WithEvents txtDiscount As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReturnAddr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbOptionsSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TeltanorLabel41 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtShipPercent As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    ''' <summary>
    ''' The toolbar buttons below are separate fields from the mnu menu items, so a change made to
    ''' one command's control does not affect the other.
    ''' </summary>
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnVendorLookup As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents lblMisc As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents txtMisc As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents cboRouting As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblRouting As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboCommodity As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel28 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtProg As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel27 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtRoom As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtRm As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtFOB As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel26 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtTerms As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel25 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOType As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel24 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboPOType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboReleased As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblReleased As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboShipLoc As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel22 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel18 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboSite As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtSubmittedBy As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel17 As TELTANORSystem.GUI.Controls.TELTANORLabel
    ''' <summary>
    ''' These four status-strip labels are declared on their own fields, apart from _tslEmployee,
    ''' which is a private field without WithEvents.
    ''' </summary>
    Friend WithEvents tslChangeOrder As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslDatePaid As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslPrinted As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslAudit As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' As a WithEvents System.Windows.Forms.Timer, its Tick handlers run on the UI thread, and only
    ''' while the timer is enabled.
    ''' </summary>
    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents cboCancel As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtCancelDesc As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TeltanorLabel15 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Because the field is Shared, every open instance of this form reads and writes the same
    ''' socket proxy, and replacing it in one instance replaces it for all.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy
    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel

    ''' <summary>
    ''' The field starts at the zero value of DATA_FORM_MODE until code in the class assigns it.
    ''' </summary>
    Private _Mode As DATA_FORM_MODE

    ''' <summary>
    ''' A Dictionary with the default String comparer matches keys case-sensitively, and calling Add
    ''' with an existing key throws, so updates to an existing key must go through the indexer.
    ''' </summary>
    Private _currVendorAddtlAddresses As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)

    ''' <summary>
    ''' Arrays declared without a size are Nothing until they are assigned, so code that reads these
    ''' fields must handle Nothing before it uses Length or an index.
    ''' </summary>
    Private _browseAddtlAddresses() As String
    Private _browseShipLocation() As String
    Private _browseMessages() As String

    ''' <summary>
    ''' These child-form references stay Nothing until they are assigned, and one field can hold
    ''' only one instance of each form at a time.
    ''' </summary>
    Private _frmNotes As frmNotes
    Private _frmRQItem As frmRQItem
    Private _frmAssignPONum As frmAssignPONum
    Private _frmPOQuickView As frmPOQuickView
    Private _frmRQDelete As frmRQDelete
    Private _frmRQBAUpdate As frmRQBAUpdate
    Private _frmRQBudgetUpdate As frmRQBudgetUpdate
    Private _frmRQInsBBPFlags As frmRQInsBBPFlags
    Private _frmRQHoldUnapprove As frmRQHoldUnapprove
    ''' <summary>
    ''' Like the browse arrays above, this array is Nothing until it is assigned, and the two String
    ''' fields after it also start as Nothing.
    ''' </summary>
    Private _POQuickViewText() As POQuickViewData
    Private _LastPOQuickViewPONum As String
    Private _LastPOQuickViewReqNum As String
    Private _EditPOType As String

    ''' <summary>
    ''' CurrentCO and internalAcctControl both start as Nothing, so any member that reads them
    ''' depends on their being assigned first.
    ''' </summary>
    Private CurrentCO As ChangeOrder
    Private internalAcctControl As TELTANORAccountClass

    ''' <summary>
    ''' All of these Boolean flags start as False for each new form instance, so a flag reads True
    ''' only after code in this class sets it.
    ''' </summary>
    Private _booPOAutoNumbered As Boolean
    Private _booRQAutoNumbered As Boolean
    Private _booWarningGiven As Boolean
    Private _booNeedToCallAgain As Boolean
    Private _holdDefaultGroup As String
    Private _booCellNeedsEdited As Boolean
    Private _frmShow As frmShow
    Private _booNeedToReloadRouting As Boolean

    Private _USERSEC_PXSITE As UserSecurityManager.USERSEC_PXSITE
    Private _USERSEC_POCO As UserSecurityManager.USERSEC_POCO
    ''' <summary>
    ''' The field initializer runs before the constructor body, so this table already exists for
    ''' each instance, with the name "SiteTypeDataSet", before any other code in the form touches
    ''' it.
    ''' </summary>
    Private _dtSite As New DataTable("SiteTypeDataSet")
    ''' <summary>
    ''' This flag starts False and sits beside _dtSite, but no code shown here sets it.
    ''' </summary>
    Private _dtSiteColumnAdded As Boolean
    Private _booREQBlockedBySite As Boolean

End Class
