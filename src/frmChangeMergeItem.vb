' Partial Windows Forms class that holds the designer-side declarations for a change-and-merge
' item screen, along with the private state the rest of the form uses. Controls are declared
' WithEvents, so handler methods elsewhere in the class can bind to them with Handles clauses.
' These controls include a navigation toolbar, money text boxes for totals, two grids and a status
' strip. Dispose releases the designer's component container before handing off to the base form.
' The column-index constants at the end fix the positions that grid-handling code must agree on.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.DB
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSPOReqLookups

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangeMergeItem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is always disposed, even when disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing when the designer created no container-owned
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in the other parts of this partial class attach to these controls'
    ''' events declaratively through Handles.
    ''' </summary>
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtSubTotal As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtRate As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents txtSubTax As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel22 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtGrandTotal As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    ''' <summary>
    ''' Two grids are declared, grdItems inside grpItems and grdMain inside grpGrid, so column
    ''' constants and handlers must be matched to the right one.
    ''' </summary>
    Friend WithEvents grdItems As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents grpItems As System.Windows.Forms.GroupBox
    Friend WithEvents grpGrid As System.Windows.Forms.GroupBox
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents tsbDatePaid As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbChangeOrder As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents tslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbPrinted As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbAudit As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel

    ''' <summary>
    ''' Holds the form's current data mode as a DATA_FORM_MODE value; it starts at that
    ''' enumeration's default until assigned.
    ''' </summary>
    Private _Mode As DATA_FORM_MODE
    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel
    'used when parsing source item to see how many blank lines were left
    ''' <summary>
    ''' A String field starts as Nothing, not an empty string, so reads before the first assignment
    ''' must allow for Nothing.
    ''' </summary>
    Private _HoldtxtNote As String
    ''' <summary>
    ''' An array field starts as Nothing, so any code that reads it must assign it first.
    ''' </summary>
    Private _strHoldArray() As String
    'Account Number and Class Number controls to be use in the Grid
    Private _frmSelectGrid As frmSelectGrid

    Private frmChangeMergeItemDesc As String

    Private _ViewSizeIs125 As Boolean

    'grid columns
    Private Const CLineNum As Integer = 0
    ''' <summary>
    ''' Grid column positions run from 0 to 5 with no gaps; item amount and percent sit at 2 and 3,
    ''' and amount and percent at 4 and 5.
    ''' </summary>
    Private Const CAccount As Integer = 1
    Private Const CItemAmount As Integer = 2
    Private Const CItemPercent As Integer = 3
    Private Const CAmount As Integer = 4
    Private Const CPercent As Integer = 5

End Class
