Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.RQSYS
Imports TELTANORSystem.Databases.UserSecurityManager
Imports TELTANORSystem.GUI
Imports TELTANORSystem.modTELTANORNetGlobal
Imports ZalvaLio.GlobalServerCalls
Imports ZalvaLio.GlobalServerCalls.ServerCallsBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPOCopy
    Inherits System.Windows.Forms.Form

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Shadows hides any inherited member named txtPONumber. Code that reaches the form through a
    ''' base-type reference does not see this field.
    ''' </summary>
    Friend Shadows WithEvents txtPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    ''' <summary>
    ''' This control is Private, unlike the Friend controls around it, so only this class can reach
    ''' it.
    ''' </summary>
    Private WithEvents tslDatePaid As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslPrinted As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslAudit As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A Windows Forms Timer ticks on the UI thread, so its handler can use grdMain directly. It
    ''' never ticks while that thread is blocked.
    ''' </summary>
    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents txtNewReqNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    ''' <summary>
    ''' This label is also Private, so code outside this class cannot reach it.
    ''' </summary>
    Private WithEvents lblNewReq As TELTANORSystem.GUI.Controls.TELTANORLabel

    'adding shared object for searching
    Private Shared _SearchSocket As TELTANORSocketProxy
    ''' <summary>
    ''' This field is Nothing until it is assigned. It is not Shared, so each open copy of the form
    ''' holds its own.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    'used in the populate label status bar method
    Private _tslEmployee As ToolStripStatusLabel
    'used for the account column... made dynamic with next event
    Private _AcctCol As TELTANORAccountClassColumn
    Private _PercentCol As TELTANORMoneyTextBoxColumn
    ''' <summary>
    ''' A check box cell keeps its new value in edit mode until the cell is left or CommitEdit is
    ''' called, so CellValueChanged for this column can fire later than the click.
    ''' </summary>
    Private _CheckCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    ''' <summary>
    ''' Button cells raise CellContentClick on the grid rather than an event of their own, so clicks
    ''' on this column arrive in the grid's handlers.
    ''' </summary>
    Private _LookupCol As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' A table taken from a DataSet belongs to that DataSet. Adding the same table to a second
    ''' DataSet throws unless it is copied first.
    ''' </summary>
    Private _dsDropDownLists As DataSet
    Private _dtConfirmMsg As DataTable
    Private _dtReleased As DataTable
    Private _dtShippingAddress As DataTable
    Private _dtCommodity As DataTable
    Private _dtRouting As DataTable
    'adding vendor for account lookup
    Private _Vendor As VENDOR
    ''' <summary>
    ''' An enum field starts at the member whose value is 0 until it is set.
    ''' </summary>
    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE
    ''' <summary>
    ''' These flags start as False, and the integer fields below start at 0.
    ''' </summary>
    Private _booNoVendor As Boolean
    Private _booAccountChange As Boolean
    Private _booPercentChange As Boolean
    Private _booLoadingNewReq As Boolean

    Private _booOverrideMode As Boolean
    ''' <summary>
    ''' The indexer throws KeyNotFoundException on a missing key, and Add throws on a duplicate key.
    ''' The field is Nothing until it is assigned, so it has to be created before the first lookup.
    ''' </summary>
    Private _currVendorAddtlAddresses As Dictionary(Of String, VendorAddtlAddressRecord)

    ''' <summary>
    ''' These arrays are Nothing until assigned, so a Length or index check needs a Nothing check
    ''' first.
    ''' </summary>
    Private _browseAddtlAddresses As String()
    Private _browseShipLocation As String()
    Private _browseMessages As String()
    Private _VendorFieldValue As String
    Private _IsDirty As Boolean

    Private _booPONotesExist As Boolean
    Private _booPMNotesExist As Boolean
    Private _booRQNotesExist As Boolean

    Private _frmNotes As frmNotes

    'for show message on account Row Enter
    Private _frmRQItem As frmRQItem
    ''' <summary>
    ''' A child form shown with Show is disposed when it is closed, and these fields keep pointing
    ''' at the disposed instance until they are set again. Each one is Nothing until it is first
    ''' assigned.
    ''' </summary>
    Private _frmAssignPONum As frmAssignPONum
    Private _frmPOQuickView As frmPOQuickView
    Private _frmRQDelete As frmRQDelete
    Private _frmRQBAUpdate As frmRQBAUpdate
    Private _frmRQBudgetUpdate As frmRQBudgetUpdate
    Private _frmRQInsBBPFlags As frmRQInsBBPFlags
    Private _frmRQHoldUnapprove As frmRQHoldUnapprove
    'adding POType to be able to display correctly
    Private _POQuickViewText() As POQuickViewData
    ''' <summary>
    ''' Both start as Nothing, which compares equal to "" under VB's = operator.
    ''' </summary>
    Private _LastPOQuickViewPONum As String
    Private _LastPOQuickViewReqNum As String
    Private _booPOQuickViewHasData As Boolean
    'needed this, was unable to get the record pointer
    Private _RecordPointer As Integer
    ''' <summary>
    ''' VB's = and &lt;&gt; treat a Nothing string as equal to "". String methods called on it
    ''' throw, so a String field that has not been set yet behaves differently depending on how it
    ''' is used.
    ''' </summary>
    Private _EditPOType As String

    'Wanted to store Req Info in a object
    Private CurrentReq As Requisition
    'used for the account formatting... made dynamic with next event
    Private internalAcctControl As TELTANORAccountClass

    'used for AutoNumbering.
    Private _booPOAutoNumbered As Boolean
    ''' <summary>
    ''' These two flags are kept separately, so PO numbering and requisition numbering can differ on
    ''' the same form.
    ''' </summary>
    Private _booRQAutoNumbered As Boolean
    Private _booWarningGiven As Boolean
    Private _booNeedToCallAgain As Boolean
    Private _holdDefaultGroup As String
    Private _booCellNeedsEdited As Boolean
    Private _frmShow As frmShow
    Private _booNeedToReloadRouting As Boolean
    ''' <summary>
    '''     An object representing the rules around the site sort of the program
    ''' </summary>
    ''' <remarks>Added 1/30/18</remarks>
    Private _USERSEC_PXSITE As UserSecurityManager.USERSEC_PXSITE
    ''' <summary>
    ''' A DataTable field is Nothing until it is filled. Columns added to it stay for the life of
    ''' the instance, so adding the same column name again throws.
    ''' </summary>
    Private _dtSite As DataTable
    Private _dtSiteColumnAdded As Boolean
    Private _booREQBlockedBySite As Boolean
    'added controls to let the form be used to copy either the whole PO or PO Unencumbered details.
    Private _CallingMode As CallingMode
    Private _ScreenTitle As String
    ''' <summary>
    ''' There are two separate holders, one for each kind of copy named in the comment above. Each
    ''' is Nothing until it is set.
    ''' </summary>
    Private _POCopyData As POCOPYData
    Private _POUNCopyData As POUNCOPYData
End Class
