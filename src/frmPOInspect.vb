Imports System.ComponentModel
Imports TELTANORSystem ' NETDATABASE
Imports TELTANORSystem.TELTANORNetBase  'TELTANORNetDATABASE
Imports TELTANORSystem.ConstantsAndStructures ' tconstants
Imports TELTANORSystem.Databases ' tGL
Imports TELTANORSystem.Databases.GLDSYS ' tGL
Imports TELTANORSystem.NetBase ' Socket Error Handler
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocket
Imports TELTANORSystem.DatabaseSupport ' SQL Job
Imports TELTANORSystem.Support
Imports TELTANORSystem.GUI.Controls ' tGui.controls
Imports TELTANORSystem.GUI.Support ' tgui.support
Imports TELTANORSystem.GUI.Skins ' tgui.skins
Imports TELTANORSystem.GUI.Support.Berry ' tgui.support.berry
Imports TELTANORSystem.RESTClient.GLDSYS
Imports System.Net.Mail
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.PrintVer1

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuAddAccount As ToolStripMenuItem
    Friend WithEvents mnuChangeAccount As ToolStripMenuItem
    Friend WithEvents tsbChangeAccount As ToolStripButton
    Friend WithEvents mnuExtend As ToolStripMenuItem
    Friend WithEvents tsbExtend As ToolStripButton
    Friend WithEvents tslAudit As ToolStripStatusLabel
    Friend WithEvents tslPrinted As ToolStripStatusLabel
    Friend WithEvents tslDatePaid As ToolStripStatusLabel
    Friend WithEvents tslChangeOrder As ToolStripStatusLabel
    Friend WithEvents mnuChangeOrder As ToolStripMenuItem
    Friend WithEvents mnuSaveAndReturn As ToolStripMenuItem
    Friend WithEvents mnuSave As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuOverridePassword As ToolStripMenuItem
    Friend WithEvents tsbChangeOrder As ToolStripButton
    Friend WithEvents lnkAttachments As LinkLabel
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmTELTANORManual As ToolStripMenuItem
    Friend WithEvents mnuAbout As ToolStripMenuItem
    Friend WithEvents tsmPDFMenu As ToolStripMenuItem
    Friend WithEvents tsbPDFMenu As ToolStripDropDownButton
    Friend WithEvents mnuPOCopy As ToolStripMenuItem
    Friend WithEvents mnuPOUnCopy As ToolStripMenuItem
    Friend WithEvents mnuMassSynch As ToolStripMenuItem
    Friend WithEvents lblconflict As Label

    ''' <summary>
    ''' Shared, so every open instance of this form uses this one socket proxy; replacing or closing
    ''' it from one instance changes it for all the others as well.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy
    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel
    Private _AdditionalAddress As AdditionalAddress
    Private _Mode As DATA_FORM_MODE
    'Security Access - used to handle for form based security on added feature for making notes
    'inside the purchase order component

    ''' <summary>
    ''' There is a single field per child form, so only one instance of each is reachable from here
    ''' at a time. Assigning a new instance drops the reference to the previous one.
    ''' </summary>
    Private _frmPONumber As frmPONumber
    Private _frmPOAccount As frmPOAccount

    'Work Item # 5773 - Performance issues on the purchase orders.
    Private _currVendorAddtlAddresses As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    ''' <summary>
    ''' Nothing until assigned, so reading its Length or indexing it before then throws.
    ''' </summary>
    Private _browseAddtlAddresses() As String
    'Work Item # 18281 - Enhancement - if only 1 additional address, auto-populate the address

    Private _frmNotes As frmNotes
    Private _frmPOQuickView As frmPOQuickView
    ''' <summary>
    ''' Nothing until assigned, just like the address array above, so it needs an Is Nothing check
    ''' before it is read.
    ''' </summary>
    Private _POQuickViewText() As POQuickViewData

    ''' <summary>
    ''' Start as Nothing, so the first comparison against a real PO or requisition number never
    ''' matches.
    ''' </summary>
    Private _LastPOQuickViewPONum As String
    Private _LastPOQuickViewReqNum As String

    ' The purchase order object for the PO that we are working on.
    ' The Account Control

    ' The grid column indexes

    Private Const CLineNum As Integer = 0
    ''' <summary>
    ''' With CLineNum these constants run 0 through 7 without gaps or repeats. They are fixed
    ''' positions rather than column names, so any change to the order of the grid's columns has to
    ''' be matched here.
    ''' </summary>
    Private Const CAccountLookup As Integer = 1
    Private Const CAccount As Integer = 2
    Private Const CAmount As Integer = 3
    Private Const CStatus As Integer = 4
    Private Const CAcctVerified As Integer = 5
    Private Const CAmountVerified As Integer = 6
    Private Const CRecordPointer As Integer = 7
End Class
