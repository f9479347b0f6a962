' Declares the designer-generated part of the frmChangeDelete form: its toolbar, grids, labels and
' status strip controls, plus private state for form mode, status display, held text and delete
' data. Dispose releases the designer's component container before handing off to the base Form.
' Six integer constants at the end give fixed positions numbered 0 through 5.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls.TELTANORGridColumn
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORWindows
Imports TELTANORSystem.TypeConverter
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORConstants.TELTANORDataBases
Imports TELTANORSystem.ConstantsAndStructures.TELTANORConstants.TELTANORDataFields
Imports TELTANORSystem.ConstantsAndStructures.TELTANORNames.Tables
Imports TELTANORSystem.ConstantsAndStructures.TELTANORNames.Fields
Imports TELTANORSystem.ConstantsAndStructures.TELTANORNames.DropDownLists
Imports TELTANORSystem.Enums
Imports TELTANORSystem.ConstantsAndStructures.TELTANORFunctionTimer
Imports TELTANORSystem.TELTANORNetBase.TELTANORApiClientManager
Imports TELTANORSystem.TELTANORNetBase.TELTANORRestClientBaseDAOs
Imports TELTANORSystem.SysConstants
Imports TELTANORNetRestClients.HRMS.Dtos
Imports QSSNETShared
Imports QSSNETShared.QSSNETDataGridManager
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.Core.Models


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangeDelete
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit dispose, not during finalization, and
            ' only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Lets the base Form release its own resources after the form's components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses. Friend access lets other code in
    ''' the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel22 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtGrandTotal As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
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
    Friend WithEvents tsbDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuClearAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbClearAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuDeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDeleteAll As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Holds the form's current mode as a DATA_FORM_MODE value.
    ''' </summary>
    Private _Mode As DATA_FORM_MODE           'Enumeration of Form Modes
    Private _SSManager As TELTANORStatusStripManager 'Status Strip Manager
    ''' <summary>
    ''' Kept as its own label field, separate from the manager held in _SSManager.
    ''' </summary>
    Private _tslEmployee As ToolStripStatusLabel

    Private _HoldtxtNote As String
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until it is assigned or given bounds with
    ''' ReDim.
    ''' </summary>
    Private _strHoldArray() As String

    'Standard Grid Object

    Private _frmSelectGrid As frmSelectGrid

    ''' <summary>
    ''' Also Nothing until sized or assigned, so code must set it before indexing into it.
    ''' </summary>
    Private DeleteFlags() As DeleteData

    Private frmChangeDeleteDesc As String

    ''' <summary>
    ''' The six constants run contiguously from 0 to 5 in the order listed, matching zero-based
    ''' indexing. Because they are Const, each use takes its value at compile time, so changing one
    ''' here changes every reference.
    ''' </summary>
    Private Const CLineNum As Integer = 0
    Private Const CAccount As Integer = 1
    Private Const CItemAmount As Integer = 2
    Private Const CItemPercent As Integer = 3
    Private Const CAmount As Integer = 4
    Private Const CPercent As Integer = 5


End Class
