' Declares the designer-side half of a Windows Forms form: the Dispose override, the WithEvents
' control fields, private working fields and six integer constants. Dispose releases the
' designer's component container before handing off to the base Form. The controls include money
' text boxes, two grids, group boxes, toolbar and menu items and a status strip. The other half of
' the partial class uses these fields.
Imports TELTANORSystem.TELTANORNetBase
Imports ZalvaLio.Enums
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangeItem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Form dispose run even if disposing the component container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True). During
            ' finalization other managed objects may already be gone, so they are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form dispose releases the window handle and disposes its child controls. It
            ' must run last so the form is torn down after its components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the other partial part bind to these controls. Assigning
    ''' a new control to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents txtDiscountPercent As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents tsbAudit As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents grpItems As System.Windows.Forms.GroupBox
    Friend WithEvents grdItems As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents txtTotalTax As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents txtSubTotal As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents txtRate As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents txtSubTax As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel22 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbPrinted As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents txtGrandTotal As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents tsbDatePaid As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents grpGrid As System.Windows.Forms.GroupBox
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents tslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents tsbChangeOrder As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuOverridePassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbOKToCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuOKToCopy As System.Windows.Forms.ToolStripMenuItem

#Region "Declarations"

#Region "Fields"

    'Search service   
    Private Shared _SearchSocket As TELTANORSocketProxy

    'Browse control mgmt.
    Private _browseMessages() As String
    ''' <summary>
    ''' A per-instance field, unlike the Shared socket above, so each open copy of the form keeps
    ''' its own mode.
    ''' </summary>
    Private _Mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Declared outside the designer list and without WithEvents, so the designer does not create
    ''' it. Any event handlers for it need AddHandler.
    ''' </summary>
    Private _tslEmployee As ToolStripStatusLabel

    'COs

    '-- Used for Item Grid
    Private _HoldtxtNote As String ':069    1/18/2005
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until assigned or ReDim'd. Indexing it first
    ''' raises a NullReferenceException.
    ''' </summary>
    Private _strHoldArray() As String

    '-- Grid Selection Form
    Private _frmSelectGrid As frmSelectGrid  '':010    3/29/2010

    'Boolean for checking on printing auditChanges for Saving and Returning

    '* Form Description String
    Private frmChangeItemDesc As String

#End Region

#Region "Constants"

    ''' <summary>
    ''' The six constants run consecutively from 0 to 5 as zero-based positions, so CAmount = 4
    ''' addresses the fifth position. Inserting a value means renumbering every later constant to
    ''' keep them unique and in order.
    ''' </summary>
    Private Const CLineNum As Integer = 0
    Private Const CAccount As Integer = 1
    Private Const CItemAmount As Integer = 2
    Private Const CItemPercent As Integer = 3
    Private Const CAmount As Integer = 4
    Private Const CPercent As Integer = 5

#End Region

#End Region

End Class
