' Declares the designer-generated half of the main window's form class: the WithEvents menu items,
' toolbar buttons and context-menu entries it exposes, references to child forms, a few cached
' records and shared objects, and fixed column indices for its grids. The Imports line lets types
' from TELTANORNetBase be named without qualification. Every field here starts as Nothing and
' holds nothing until assigned. The integer constants are fixed at compile time and tie each grid
' column's position to a name, so every use of a column must agree with the order in which those
' columns are laid out.
Imports TELTANORSystem.TELTANORNetBase

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form
    Implements ITerminator

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this partial class attach to these items' Click and other events
    ''' with a Handles clause; reassigning one of these fields moves those handlers to the new
    ''' object automatically, and setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents cmnuPMNote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TeltanorRequisitionLayout1 As TELTANORSystem.GUI.Libraries.POReqLookup.TELTANORRequisitionLayout
    Friend WithEvents TeltanorPurchaseOrderLayout1 As TELTANORSystem.GUI.Libraries.POReqLookup.TELTANORPurchaseOrderLayout
    Friend WithEvents mnuSuperuser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowSecurityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListWaiting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyReq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuApprovedPOs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfile1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfile2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfile3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToggleYear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToggleYear1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToggleYear2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAttachments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAttachments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserQueues As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTELTANORManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewAttachments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOPDFSearch As ToolStripMenuItem
    Friend WithEvents mnuSettings As ToolStripMenuItem
    Friend WithEvents mnuGridSettings As ToolStripMenuItem
    Friend WithEvents mnuPOQuickViewSettings As ToolStripMenuItem
    Friend WithEvents tsbAttachments As ToolStripButton
    Friend WithEvents mnuQueueLegend As ToolStripMenuItem
    Friend WithEvents cmnuShow As ToolStripMenuItem
    Friend WithEvents ContextMenu2 As ContextMenuStrip
    ''' <summary>
    ''' The items named with a trailing 2 are distinct objects from cmnuAttachments and cmnuShow, so
    ''' enabling, checking or hiding one leaves its namesake unchanged.
    ''' </summary>
    Friend WithEvents cmnuNotes2 As ToolStripMenuItem
    Friend WithEvents cmnuAttachments2 As ToolStripMenuItem
    Friend WithEvents cmnuApprove As ToolStripMenuItem
    Friend WithEvents cmnuApproveWithNote As ToolStripMenuItem
    Friend WithEvents cmnuRefer As ToolStripMenuItem
    Friend WithEvents cmnuReRoute As ToolStripMenuItem
    Friend WithEvents cmnuInspect2 As ToolStripMenuItem
    Friend WithEvents cmnuView As ToolStripMenuItem
    Friend WithEvents cmnuShow2 As ToolStripMenuItem
    Friend WithEvents cmnuAssnPO As ToolStripMenuItem
    Friend WithEvents cmnuCancel As ToolStripMenuItem
    Friend WithEvents DefaultStartupScreenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuStartupQueue As ToolStripMenuItem
    Friend WithEvents mnuStartupReqs As ToolStripMenuItem
    Friend WithEvents mnuStartupPOs As ToolStripMenuItem
    Friend WithEvents mnuRefreshList As ToolStripMenuItem
    Friend WithEvents mnuRefreshList1 As ToolStripMenuItem
    Friend WithEvents mnuAccountSettings As ToolStripMenuItem
    Friend WithEvents mnuAssignPOs As ToolStripMenuItem
    Friend WithEvents mnuRepairRoute As ToolStripMenuItem
    Friend WithEvents tsbRepairRoute As ToolStripButton
    Friend WithEvents SelectPDFViewerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuQSSPDFReader As ToolStripMenuItem
    Friend WithEvents mnuClassicPDFReader As ToolStripMenuItem
    Friend WithEvents mnuQueueGridColumnSettings As ToolStripMenuItem

    Private _SSManager As TELTANORStatusStripManager

    ''' <summary>
    ''' Each child-form reference is Nothing until a form is created and assigned. A disposed form
    ''' keeps its reference, so code reusing one of these fields has to check both for Nothing and
    ''' for IsDisposed before showing it again.
    ''' </summary>
    Private _frmShow As frmShow
    Private _frmApprovedPOs As frmApprovedPOs
    Private _frmPONumber As frmPONumber
    Private _frmReqNotes As frmReqNotes
    Private _frmAssignPONote As frmAssignPONote
    Private _frmReRoute As frmReRoute
    Private _frmRefer As frmRefer
    Private _frmsecurity As frmSecurity
    Private _frmListWaiting As frmListWaiting
    Private _frmPDFSearch As frmPDFSearch
    Private _frmCopyReq As frmCopyReq
    Private _frmSetAbsence As frmSetAbsence
    Private _frmPOInspect As frmPOInspect
    Private _frmRQInspect As frmRQInspect
    Private _frmSuperuser As frmSuperuser
    ''' <summary>
    ''' Two separate fields of the same form type, so two of these file-view windows can exist at
    ''' once, one held by each field.
    ''' </summary>
    Private _frmMenu1ForViewFiles As frmViewFilesQuick
    Private _frmMenu2ForViewFiles As frmViewFilesQuick

    Private _TraditionalAttachements As GlobalServerCalls.AttachmentData

    ''' <summary>
    ''' Shared, so one socket proxy is held for the whole type and every frmMain instance sees the
    ''' same object.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy



    ''' <summary>
    ''' Friend Shared makes this security record reachable from any class in the assembly as
    ''' frmMain._UsersecRQRQMG without a form instance, and a value stored there outlives any single
    ''' form.
    ''' </summary>
    Friend Shared _UsersecRQRQMG As UserSecurityManager.USERSEC_RQRQMG

    ''' <summary>
    ''' Arrays declared without bounds start as Nothing, so reading Length or indexing before
    ''' assignment throws; the same holds for _QueueRecord below.
    ''' </summary>
    Private _POQuickViewText() As POQuickViewData

    Private _frmPOQuickView As frmPOQuickView
    ''' <summary>
    ''' Two plain strings kept next to the quick-view form; both start as Nothing until set.
    ''' </summary>
    Private _LastPOQuickViewPONum As String
    Private _LastPOQuickViewReqNum As String

    Private _frmNotes As frmNotes

    Private _QueueRecord() As TELTANORSystem.Databases.GLDSYS.M_REQ_QUEUE

#Region "Grid controls"
    'These are for the queue manager grid.
    Private Const LEQueue As Integer = 0
    ''' <summary>
    ''' Queue-manager grid columns run from LEQueue at 0 to LEReturn at 3, so the grid needs at
    ''' least four columns in this order.
    ''' </summary>
    Private Const LEOwner As Integer = 1
    Private Const LEAbsent As Integer = 2
    Private Const LEReturn As Integer = 3


    'These are for the requisition grid.
    Private Const CCheckbox As Integer = 0
    ''' <summary>
    ''' Requisition grid indices run from CCheckbox 0 to CDesc 23 without gaps, twenty-four columns
    ''' in all. Inserting a column means renumbering every constant after it; for example, a new
    ''' column at 5 would push CDateAdded to 6 and CDesc to 24.
    ''' </summary>
    Private Const CSeries As Integer = 1
    Private Const CReqNumber As Integer = 2
    Private Const CVendorName As Integer = 3
    Private Const CAmount As Integer = 4
    Private Const CDateAdded As Integer = 5
    Private Const CDeliveryDate As Integer = 6
    Private Const CSubmittedUser As Integer = 7
    Private Const CSiteCode As Integer = 8
    Private Const CCommodity As Integer = 9
    Private Const CPOAssignFlag As Integer = 10
    Private Const CAppNotesPresent As Integer = 11
    Private Const CRQNotePresent As Integer = 12
    Private Const CATPresent As Integer = 13
    Private Const CQueueSeqNo As Integer = 14
    Private Const CRoutingSeqSuf As Integer = 15
    Private Const CReferredFlag As Integer = 16
    Private Const CQueueName As Integer = 17
    Private Const CNotes As Integer = 18
    Private Const CReqWithoutAccts As Integer = 19
    Private Const CCanApproveWOAccts As Integer = 20
    Private Const CRQARDate As Integer = 21
    Private Const CPOType As Integer = 22
    Private Const CDesc As Integer = 23

    'These are for the  Purchase order grid.
    Private Const POGPONumber As Integer = 0
    ''' <summary>
    ''' Purchase-order grid indices run 0 to 14 without gaps, with POGNotes at 13 and POGAttachments
    ''' at 14 closing the list.
    ''' </summary>
    Private Const POGReqNumber As Integer = 1
    Private Const POGDate As Integer = 2
    Private Const POGDateEntered As Integer = 3
    Private Const POGVendor As Integer = 4
    Private Const POGVendorName As Integer = 5
    Private Const POGAmount As Integer = 6
    Private Const POGDatePrinted As Integer = 7
    Private Const POGSiteNo As Integer = 8
    Private Const POGNoOfLines As Integer = 9
    Private Const POGCancelled As Integer = 10
    Private Const POGDistrict As Integer = 11
    Private Const POGFY As Integer = 12
    Private Const POGNotes As Integer = 13
    Private Const POGAttachments As Integer = 14

    ''' <summary>
    ''' The RQG set repeats the POG names and values from 0 to 13, then differs: index 14 is
    ''' POGAttachments in the purchase-order grid but RQGDateWait here, and attachments sit at 17,
    ''' so the two sets cannot be swapped once past the notes column.
    ''' </summary>
    Private Const RQGPONumber As Integer = 0
    Private Const RQGReqNumber As Integer = 1
    Private Const RQGDate As Integer = 2
    Private Const RQGDateEntered As Integer = 3
    Private Const RQGVendor As Integer = 4
    Private Const RQGVendorName As Integer = 5
    Private Const RQGAmount As Integer = 6
    Private Const RQGDatePrinted As Integer = 7
    Private Const RQGSiteNo As Integer = 8
    Private Const RQGNoOfLines As Integer = 9
    Private Const RQGCancelled As Integer = 10
    Private Const RQGDistrict As Integer = 11
    Private Const RQGFY As Integer = 12
    Private Const RQGNotes As Integer = 13
    Private Const RQGDateWait As Integer = 14
    Private Const RQGWaitQueue As Integer = 15
    Private Const RQGPOType As Integer = 16
    Private Const RQGAttachments As Integer = 17
    Private Const RQGCompleteStatus As Integer = 18

#End Region
End Class
