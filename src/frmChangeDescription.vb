' Declares the designer-generated half of a Windows Forms dialog. It releases the form's component
' container on disposal and declares the controls of an item-entry area: item, stock number,
' description, unit, quantity, unit cost, total cost, and tax, split, print and FA choices. It
' also declares first, previous, next and last menu items. Because the controls are declared
' WithEvents, handler methods can attach to them through Handles clauses. Fixed column-position
' constants and private state for mode, status strip, note text and a selection grid complete the
' class.
Imports TELTANORSystem.ccShared
Imports TELTANORSystem.ccDataEnums
Imports TELTANORSystem.ccBaseClasses
Imports TELTANORNetDatabases.modUtilities
Imports TELTANORNetDatabases.modPOFunctions
Imports TELTANORNetDatabases.modItems
Imports TELTANORNetDatabases.DataAccess
Imports TELTANORNetDatabases.modChangeOrder
Imports TELTANORNetDatabases.MSSQLAccess
Imports TELTANORSystem.GUI
Imports System.Math
Imports TELTANORSystem.GUI.Controls
Imports ZalvaLio.modPrintReports
Imports TELTANORNetDatabases.BaseClasses
Imports TELTANORSystem
Imports QSSNETPOReqLookup.modDesriptor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangeDescription
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees the base Form disposal runs even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call; during finalization
            ' disposing is False and other managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call tears down the window handle and the child controls owned by the form.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These four menu items share the ToolStripMenuItem type, so one handler can serve several of
    ''' them.
    ''' </summary>
    Friend WithEvents mnuFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblPONum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtItem As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents cboPrint As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel16 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboSplit As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtUnit As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtQuantity As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel18 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboFA As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtTotalCost As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents grpItem As System.Windows.Forms.GroupBox
    Friend WithEvents txtDesc As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblDescription As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblLinesRemaining As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents pnlItems As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents txtStockNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboTax As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents txtUnitCost As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl

#Region "Constants"

    ''' <summary>
    ''' The six names map to zero-based positions 0 through 5 in order, so changing one value
    ''' changes which slot that name selects.
    ''' </summary>
    Private Const CLineNum As Integer = 0
    Private Const CAccount As Integer = 1
    Private Const CItemAmount As Integer = 2
    Private Const CItemPercent As Integer = 3
    Private Const CAmount As Integer = 4
    Private Const CPercent As Integer = 5

#End Region

#Region "Module Level Variables"

    ''' <summary>
    ''' Until assigned, this holds the enumeration's zero value.
    ''' </summary>
    Private _Mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Private _SSManager As TELTANORNetBase.TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel
    Private _HoldtxtNote As String
    ''' <summary>
    ''' Declared without a size, so it is Nothing until an array is assigned and must be checked
    ''' before indexing.
    ''' </summary>
    Private _strHoldArray() As String
    Private _frmSelectGrid As frmSelectGrid
    ''' <summary>
    ''' Like the other reference fields here, this stays Nothing until code assigns it.
    ''' </summary>
    Private frmChangeDescriptionDesc As String

#End Region

End Class
