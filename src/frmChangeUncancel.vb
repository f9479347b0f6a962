' Declares the menu and toolbar controls and the per-form state of a Windows Forms form: a shared
' socket proxy, a status-strip manager, the data-form mode, address browse arrays, child-form
' references, quick-view data and user security records.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangeUncancel
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are declared WithEvents, so methods can attach to their events with Handles clauses,
    ''' and assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbOptionsSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuReturnAddr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This is Shared, so every instance of this form uses one proxy, and replacing it from one
    ''' form replaces it for all of them.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel

    Private _Mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE


    'Vendor Address info.
    ''' <summary>
    ''' The three browse arrays are Nothing until filled. Any code that reads Length or indexes into
    ''' them must test for Nothing first.
    ''' </summary>
    Private _browseAddtlAddresses As String()
    Private _browseShipLocation As String()
    Private _browseMessages As String()



    Private _frmNotes As frmNotes

    Private _frmRQItem As frmRQItem

    ''' <summary>
    ''' Each field holds one reference, so the form tracks at most one instance of each dialog type.
    ''' </summary>
    Private _frmAssignPONum As frmAssignPONum
    Private _frmPOQuickView As frmPOQuickView
    Private _frmRQDelete As frmRQDelete

    Private _frmRQBAUpdate As frmRQBAUpdate
    Private _frmRQBudgetUpdate As frmRQBudgetUpdate
    Private _frmRQInsBBPFlags As frmRQInsBBPFlags
    Private _frmRQHoldUnapprove As frmRQHoldUnapprove

    ''' <summary>
    ''' Like the browse arrays, this starts as Nothing until assigned, so test for Nothing before
    ''' reading Length.
    ''' </summary>
    Private _POQuickViewText As modGlobal.POQuickViewData()
    Private _LastPOQuickViewPONum As String
    Private _LastPOQuickViewReqNum As String
    Private _EditPOType As String

    Private _frmShow As frmShow

    Private _USERSEC_PXSITE As UserSecurityManager.USERSEC_PXSITE
    Private _USERSEC_POCO As UserSecurityManager.USERSEC_POCO

End Class
