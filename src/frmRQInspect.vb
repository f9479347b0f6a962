Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures.ReturnStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.ProcParams
Imports TELTANORSystem.TELTANORNetBase


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuClearPOQuickViewSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboWarehouse As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtStores As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents mnuLinkStores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLinkStores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblInactiveVendor As System.Windows.Forms.Label
    Friend WithEvents cboTaxSetting As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TaxableDefaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMixedTax As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAllTax As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAllNonTax As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblconflict As System.Windows.Forms.Label

#Region "Declarations"

    ''' <summary>
    ''' Being Shared, this one proxy belongs to the form class, not to each open form. Every open
    ''' instance of frmRQInspect reads and writes the same field, so assigning it in one form
    ''' replaces it for all the others. It also outlives any single form being closed.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy

    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel

    'gridview columns
    Private Const CLineNum As Integer = 0
    ''' <summary>
    ''' These indexes run 0 to 4 with no gap, one per grid column from the line number through the
    ''' budget balance. A new column needs its own value here, and no two constants may share a
    ''' value. Being Const, each value is fixed when the code is built and cannot be changed while
    ''' the form runs.
    ''' </summary>
    Private Const CAccountLookup As Integer = 1
    Private Const CAccount As Integer = 2
    Private Const CPercent As Integer = 3
    Private Const CBudgetBal As Integer = 4

    'datasets

    'vendor data

    'form
    Private _Mode As DATA_FORM_MODE

    'flags

    'Custom Message
    ''' <summary>
    ''' An array declared with empty parentheses and no bounds starts as Nothing, not as an empty
    ''' array. Calling Length or UBound on it throws until it has been assigned or ReDim'd. This
    ''' holds for _browseShipLocation and _browseMessages as well.
    ''' </summary>
    Private _browseAddtlAddresses() As String
    Private _browseShipLocation() As String
    Private _browseMessages() As String

    'value of current vendor number

    'notes

    'dependent forms
    Private _frmNotes As frmNotes
    Private _frmRQItem As frmRQItem
    Private _frmAssignPONum As frmAssignPONum
    Private _frmPOQuickView As frmPOQuickView
    Private _frmRQDelete As frmRQDelete
    Private _frmRQBAUpdate As frmRQBAUpdate
    Private _frmRQBudgetUpdate As frmRQBudgetUpdate
    Private _frmRQInsBBPFlags As frmRQInsBBPFlags
    Private _frmRQHoldUnapprove As frmRQHoldUnapprove

    'poquickview
    Private _POQuickViewText() As POQuickViewData
    Private _LastPOQuickViewPONum As String
    Private _LastPOQuickViewReqNum As String

    'pointer
    Private _EditPOType As String

    'account class controls

    'auto number

    'for password

    'does user have access

    'Hold Flags

    'Show Form
    Private _frmShow As frmShow

    'routing site functionality

    'Sites and WhseShip Classifications

    Private _CurrentGridRow As Integer

    'PDF Generation Variables

    'For giving a warning if PO# is not setup as anything other than a pseduo value


#End Region

#Region "Properties"

#End Region

End Class
