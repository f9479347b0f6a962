' Declares the requisition item dialog as a Windows Forms form, along with the controls it wires
' up and the private state that backs it. The WithEvents fields cover the toolbar buttons, menu
' items, money text boxes, labels, panels and an item grid, so event handlers can bind to them
' with Handles clauses. Dispose releases the designer's component container before handing off to
' the base form. The private fields hold the form's current mode, a status strip manager and
' label, held strings, a grid selection form and a description string. Integer constants fix the
' column positions used for a grid.
Imports System.Data.SqlClient
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Shared
Imports TELTANORSystem.DAC.NameValue
Imports ZalvaLio.GlobalServerCalls
Imports TELTANORSystem.DAC.PurchasingDAC
Imports TELTANORNetRestClients
Imports QSSNETPOReqLookup
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs if disposing the component
        ' container throws, so the form's own resources are released either way.
        Try
            ' Managed components are only touched when disposing is True, which is the explicit
            ' Dispose path, and only if the designer actually created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class releases the window handle and child controls, so this call must run
            ' even when the container step above failed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents exposes each control to the rest of the assembly and lets methods declared
    ''' with Handles attach to its events automatically.
    ''' </summary>
    Friend WithEvents tsbCommitUpdate As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Quantity is entered through the same money text box control used for the discount and total
    ''' fields below.
    ''' </summary>
    Friend WithEvents txtQuantity As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblDiscountFlag As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboDiscountFlag As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblPercent As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblDiscount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtDiscountPercent As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents lblDiscountAmount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtDiscountAmount As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents mnuProcessDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommitClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommitUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditDiscount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSaveAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpItems As System.Windows.Forms.GroupBox
    Friend WithEvents grdItems As TELTANORSystem.GUI.Controls.TELTANORGridNET
    ''' <summary>
    ''' Split buttons act as a normal button when clicked and also open a drop-down list of further
    ''' items.
    ''' </summary>
    Friend WithEvents tsbPrinted As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbDatePaid As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbChangeOrder As System.Windows.Forms.ToolStripSplitButton
    ''' <summary>
    ''' The parent description-size item groups the three size choices declared right after it.
    ''' </summary>
    Friend WithEvents mnuDescSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSmall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLarge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveLines As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlItems As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel22 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    ''' <summary>
    ''' These text boxes use the money control type and show the subtotal, rate, tax and grand total
    ''' figures.
    ''' </summary>
    Friend WithEvents txtSubTax As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents txtRate As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents txtSubTotal As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents txtTotalTax As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents txtGrandTotal As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents pnlDiscount As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents mnuOKToCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbOKToCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuItemPreview As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Holds the form's current mode as a DATA_FORM_MODE enumeration value.
    ''' </summary>
    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE
    ''' <summary>
    ''' Status strip manager kept for the form; its behaviour is defined by the
    ''' TELTANORStatusStripManager type.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager

    Private _tslEmployee As System.Windows.Forms.ToolStripStatusLabel
    '-----------Requisition Item Specific Properties---------
    Private _HoldtxtNote As String
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until an array is assigned to it.
    ''' </summary>
    Private _strHoldArray() As String

    'Refactor added for Discount mode on C grid
    Private _frmSelectGrid As frmSelectGrid
    Private frmRQItemDesc As String

    'Fixed Assets

    'Tax Default

    'Constant for C Grid Column Sort Order
    Private Const CLineNum As Integer = 0
    ''' <summary>
    ''' The values are zero-based and consecutive from 0 to 5, so for example CAccount = 1 picks the
    ''' second column and six columns are addressed in all.
    ''' </summary>
    Private Const CAccount As Integer = 1
    Private Const CItemAmount As Integer = 2
    Private Const CItemPercent As Integer = 3
    ''' <summary>
    ''' CAmount and CPercent sit at positions 4 and 5, directly after the item amount and item
    ''' percent columns at 2 and 3.
    ''' </summary>
    Private Const CAmount As Integer = 4
    Private Const CPercent As Integer = 5
End Class
