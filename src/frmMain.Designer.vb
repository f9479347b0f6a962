Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.tsbQueueMgt = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRequisition = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbPurchaseOrder = New System.Windows.Forms.ToolStripButton
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton
        Me.tsbApprove = New System.Windows.Forms.ToolStripButton
        Me.tsbApproveWithNote = New System.Windows.Forms.ToolStripButton
        Me.tsbRefer = New System.Windows.Forms.ToolStripButton
        Me.tsbReRoute = New System.Windows.Forms.ToolStripButton
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton
        Me.tsbView = New System.Windows.Forms.ToolStripButton
        Me.tsbAssnPO = New System.Windows.Forms.ToolStripButton
        Me.tsbShow = New System.Windows.Forms.ToolStripButton
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton
        Me.tsbRepairRoute = New System.Windows.Forms.ToolStripButton
        Me.tsbSetAbsence = New System.Windows.Forms.ToolStripButton
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton
        Me.tsbPOQuickView = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton
        Me.tsbNext = New System.Windows.Forms.ToolStripButton
        Me.tsbLast = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbNotes = New System.Windows.Forms.ToolStripDropDownButton
        Me.MnuPONote = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuRQNote = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuPMNote = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowStatus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClearSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewAttachments = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAccountSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.DefaultStartupScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStartupQueue = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStartupReqs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStartupPOs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGridSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPOQuickViewSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectPDFViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQSSPDFReader = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClassicPDFReader = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQueueLegend = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuApprovedPOs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSuperuser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUserQueues = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuApprove = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuApproveWithNote = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReRoute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInspect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAssnPO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRepairRoute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSetAbsence = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuListWaiting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAssignPOs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPOPDFSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyReq = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProfile1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProfile2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProfile3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToggleYear = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToggleYear1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToggleYear2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuGridOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrintScreen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAttachments = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPOQuickView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFirst = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrevious = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNext = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLast = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowSecurityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTELTANORManual = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.grpResults = New System.Windows.Forms.GroupBox
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.grdPOResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuInspect = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuPOQuickView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuShow = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuNotes = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuPONote = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuRQNote = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuPMNote = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuAttachments = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefreshList = New System.Windows.Forms.ToolStripMenuItem
        Me.grdReqResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblTopBar = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TeltanorPurchaseOrderLayout1 = New TELTANORSystem.GUI.Libraries.POReqLookup.TELTANORPurchaseOrderLayout
        Me.TeltanorRequisitionLayout1 = New TELTANORSystem.GUI.Libraries.POReqLookup.TELTANORRequisitionLayout
        Me.grpQueue = New System.Windows.Forms.GroupBox
        Me.PanelQueue = New System.Windows.Forms.Panel
        Me.grdLegend = New TELTANORSystem.GUI.Controls.TELTANORGridNET
        Me.PanelRequisition = New System.Windows.Forms.Panel
        Me.btnClear = New TELTANORSystem.GUI.Controls.TELTANORCommandButton
        Me.btnSelect = New TELTANORSystem.GUI.Controls.TELTANORCommandButton
        Me.grdQueueResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuApprove = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuApproveWithNote = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuRefer = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuReRoute = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuInspect2 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuAssnPO = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuShow2 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuNotes2 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuAttachments2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefreshList1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelQueuelbl = New System.Windows.Forms.Panel
        Me.lblQueue = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.bgrMasterFiles = New System.ComponentModel.BackgroundWorker()
        Me.mnuQueueGridColumnSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip2.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.grpResults.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.grdPOResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu1.SuspendLayout()
        CType(Me.grdReqResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpQueue.SuspendLayout()
        Me.PanelQueue.SuspendLayout()
        CType(Me.grdLegend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRequisition.SuspendLayout()
        CType(Me.grdQueueResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu2.SuspendLayout()
        Me.PanelQueuelbl.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip2
        '
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbQueueMgt, Me.ToolStripSeparator1, Me.tsbRequisition, Me.ToolStripSeparator2, Me.tsbPurchaseOrder})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 55)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip2.Size = New System.Drawing.Size(846, 55)
        Me.ToolStrip2.TabIndex = 14
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbQueueMgt
        '
        Me.tsbQueueMgt.Checked = True
        Me.tsbQueueMgt.CheckOnClick = True
        Me.tsbQueueMgt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbQueueMgt.Image = CType(resources.GetObject("tsbQueueMgt.Image"), System.Drawing.Image)
        Me.tsbQueueMgt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbQueueMgt.Name = "tsbQueueMgt"
        Me.tsbQueueMgt.Size = New System.Drawing.Size(168, 52)
        Me.tsbQueueMgt.Text = "Queue Management"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 55)
        '
        'tsbRequisition
        '
        Me.tsbRequisition.CheckOnClick = True
        Me.tsbRequisition.Image = CType(resources.GetObject("tsbRequisition.Image"), System.Drawing.Image)
        Me.tsbRequisition.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRequisition.Name = "tsbRequisition"
        Me.tsbRequisition.Size = New System.Drawing.Size(123, 52)
        Me.tsbRequisition.Text = "Requisitions"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 55)
        '
        'tsbPurchaseOrder
        '
        Me.tsbPurchaseOrder.CheckOnClick = True
        Me.tsbPurchaseOrder.Image = CType(resources.GetObject("tsbPurchaseOrder.Image"), System.Drawing.Image)
        Me.tsbPurchaseOrder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPurchaseOrder.Name = "tsbPurchaseOrder"
        Me.tsbPurchaseOrder.Size = New System.Drawing.Size(145, 52)
        Me.tsbPurchaseOrder.Text = "Purchase Orders"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSearch, Me.tsbRefresh, Me.tsbApprove, Me.tsbApproveWithNote, Me.tsbRefer, Me.tsbReRoute, Me.tsbInspect, Me.tsbView, Me.tsbAssnPO, Me.tsbShow, Me.tsbCancel, Me.tsbRepairRoute, Me.tsbSetAbsence, Me.tsbAdd, Me.ToolStripSeparator4, Me.tsbGridOutput, Me.tsbPrintScreen, Me.tsbPOQuickView, Me.ToolStripSeparator5, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator6, Me.tsbNotes, Me.tsbAttachments})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(846, 31)
        Me.tsMain.TabIndex = 20
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbSearch
        '
        Me.tsbSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(28, 28)
        Me.tsbSearch.Text = "ToolStripButton1"
        Me.tsbSearch.ToolTipText = "Search [F3]"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefresh.Image = CType(resources.GetObject("tsbRefresh.Image"), System.Drawing.Image)
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(28, 28)
        Me.tsbRefresh.Text = "Cancel"
        '
        'tsbApprove
        '
        Me.tsbApprove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbApprove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbApprove.Name = "tsbApprove"
        Me.tsbApprove.Size = New System.Drawing.Size(28, 28)
        Me.tsbApprove.Text = "Approve"
        Me.tsbApprove.ToolTipText = "Approve"
        '
        'tsbApproveWithNote
        '
        Me.tsbApproveWithNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbApproveWithNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbApproveWithNote.Name = "tsbApproveWithNote"
        Me.tsbApproveWithNote.Size = New System.Drawing.Size(28, 28)
        Me.tsbApproveWithNote.Text = "Approve with note"
        Me.tsbApproveWithNote.ToolTipText = "Approve with note"
        '
        'tsbRefer
        '
        Me.tsbRefer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefer.Image = CType(resources.GetObject("tsbRefer.Image"), System.Drawing.Image)
        Me.tsbRefer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefer.Name = "tsbRefer"
        Me.tsbRefer.Size = New System.Drawing.Size(28, 28)
        Me.tsbRefer.Text = "Refer"
        '
        'tsbReRoute
        '
        Me.tsbReRoute.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReRoute.Image = CType(resources.GetObject("tsbReRoute.Image"), System.Drawing.Image)
        Me.tsbReRoute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReRoute.Name = "tsbReRoute"
        Me.tsbReRoute.Size = New System.Drawing.Size(28, 28)
        Me.tsbReRoute.Text = "Re-route"
        '
        'tsbInspect
        '
        Me.tsbInspect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInspect.Image = CType(resources.GetObject("tsbInspect.Image"), System.Drawing.Image)
        Me.tsbInspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInspect.Name = "tsbInspect"
        Me.tsbInspect.Size = New System.Drawing.Size(28, 28)
        Me.tsbInspect.Text = "Inspect"
        '
        'tsbView
        '
        Me.tsbView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbView.Image = CType(resources.GetObject("tsbView.Image"), System.Drawing.Image)
        Me.tsbView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbView.Name = "tsbView"
        Me.tsbView.Size = New System.Drawing.Size(28, 28)
        Me.tsbView.Text = "View"
        '
        'tsbAssnPO
        '
        Me.tsbAssnPO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAssnPO.Image = CType(resources.GetObject("tsbAssnPO.Image"), System.Drawing.Image)
        Me.tsbAssnPO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAssnPO.Name = "tsbAssnPO"
        Me.tsbAssnPO.Size = New System.Drawing.Size(28, 28)
        Me.tsbAssnPO.Text = "Assign PO"
        '
        'tsbShow
        '
        Me.tsbShow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbShow.Image = CType(resources.GetObject("tsbShow.Image"), System.Drawing.Image)
        Me.tsbShow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShow.Name = "tsbShow"
        Me.tsbShow.Size = New System.Drawing.Size(28, 28)
        Me.tsbShow.Text = "Show"
        '
        'tsbCancel
        '
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCancel.Image = CType(resources.GetObject("tsbCancel.Image"), System.Drawing.Image)
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(28, 28)
        Me.tsbCancel.Text = "Cancel"
        '
        'tsbRepairRoute
        '
        Me.tsbRepairRoute.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRepairRoute.Image = CType(resources.GetObject("tsbRepairRoute.Image"), System.Drawing.Image)
        Me.tsbRepairRoute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRepairRoute.Name = "tsbRepairRoute"
        Me.tsbRepairRoute.Size = New System.Drawing.Size(28, 28)
        Me.tsbRepairRoute.Text = "Repair Lost Route"
        '
        'tsbSetAbsence
        '
        Me.tsbSetAbsence.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSetAbsence.Image = CType(resources.GetObject("tsbSetAbsence.Image"), System.Drawing.Image)
        Me.tsbSetAbsence.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSetAbsence.Name = "tsbSetAbsence"
        Me.tsbSetAbsence.Size = New System.Drawing.Size(28, 28)
        Me.tsbSetAbsence.Text = "Set Absence"
        '
        'tsbAdd
        '
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdd.Image = CType(resources.GetObject("tsbAdd.Image"), System.Drawing.Image)
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(28, 28)
        Me.tsbAdd.Text = "Add [F9]"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridOutput.Text = "Grid Output [Shift + F11]"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'tsbPOQuickView
        '
        Me.tsbPOQuickView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPOQuickView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPOQuickView.Name = "tsbPOQuickView"
        Me.tsbPOQuickView.Size = New System.Drawing.Size(28, 28)
        Me.tsbPOQuickView.Text = "ToolStripButton4"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 31)
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(28, 28)
        Me.tsbFirst.ToolTipText = "First Record"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(28, 28)
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(28, 28)
        Me.tsbNext.Text = "ToolStripButton3"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(28, 28)
        Me.tsbLast.Text = "ToolStripButton4"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
        '
        'tsbNotes
        '
        Me.tsbNotes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuPONote, Me.MnuRQNote, Me.MnuPMNote})
        Me.tsbNotes.Image = CType(resources.GetObject("tsbNotes.Image"), System.Drawing.Image)
        Me.tsbNotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNotes.Name = "tsbNotes"
        Me.tsbNotes.Size = New System.Drawing.Size(75, 28)
        Me.tsbNotes.Text = "Notes"
        '
        'MnuPONote
        '
        Me.MnuPONote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MnuPONote.Name = "MnuPONote"
        Me.MnuPONote.Size = New System.Drawing.Size(121, 22)
        Me.MnuPONote.Text = "PO Note"
        '
        'MnuRQNote
        '
        Me.MnuRQNote.Name = "MnuRQNote"
        Me.MnuRQNote.Size = New System.Drawing.Size(121, 22)
        Me.MnuRQNote.Text = "RQ Note"
        '
        'MnuPMNote
        '
        Me.MnuPMNote.Name = "MnuPMNote"
        Me.MnuPMNote.Size = New System.Drawing.Size(121, 22)
        Me.MnuPMNote.Text = "PM Note"
        '
        'tsbAttachments
        '
        Me.tsbAttachments.Image = CType(resources.GetObject("tsbAttachments.Image"), System.Drawing.Image)
        Me.tsbAttachments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAttachments.Name = "tsbAttachments"
        Me.tsbAttachments.Size = New System.Drawing.Size(103, 28)
        Me.tsbAttachments.Text = "Attachments"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(846, 24)
        Me.mnuMain.TabIndex = 19
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowStatus, Me.mnuClearSettings, Me.mnuViewAttachments, Me.mnuSettings, Me.ToolStripMenuItem1, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuShowStatus
        '
        Me.mnuShowStatus.Name = "mnuShowStatus"
        Me.mnuShowStatus.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuShowStatus.Size = New System.Drawing.Size(190, 22)
        Me.mnuShowStatus.Text = "Show Status"
        '
        'mnuClearSettings
        '
        Me.mnuClearSettings.Name = "mnuClearSettings"
        Me.mnuClearSettings.Size = New System.Drawing.Size(190, 22)
        Me.mnuClearSettings.Text = "Clear Settings on Exit"
        '
        'mnuViewAttachments
        '
        Me.mnuViewAttachments.Name = "mnuViewAttachments"
        Me.mnuViewAttachments.Size = New System.Drawing.Size(190, 22)
        Me.mnuViewAttachments.Text = "View Attachments"
        '
        'mnuSettings
        '
        Me.mnuSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAccountSettings, Me.DefaultStartupScreenToolStripMenuItem, Me.mnuGridSettings, Me.mnuPOQuickViewSettings, Me.SelectPDFViewerToolStripMenuItem, Me.mnuQueueLegend, Me.mnuQueueGridColumnSettings})
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(190, 22)
        Me.mnuSettings.Text = "Settings"
        '
        'mnuAccountSettings
        '
        Me.mnuAccountSettings.Name = "mnuAccountSettings"
        Me.mnuAccountSettings.Size = New System.Drawing.Size(225, 22)
        Me.mnuAccountSettings.Text = "Account Settings"
        '
        'DefaultStartupScreenToolStripMenuItem
        '
        Me.DefaultStartupScreenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStartupQueue, Me.mnuStartupReqs, Me.mnuStartupPOs})
        Me.DefaultStartupScreenToolStripMenuItem.Name = "DefaultStartupScreenToolStripMenuItem"
        Me.DefaultStartupScreenToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.DefaultStartupScreenToolStripMenuItem.Text = "Default Startup Screen"
        '
        'mnuStartupQueue
        '
        Me.mnuStartupQueue.CheckOnClick = True
        Me.mnuStartupQueue.Name = "mnuStartupQueue"
        Me.mnuStartupQueue.Size = New System.Drawing.Size(183, 22)
        Me.mnuStartupQueue.Text = "Queue Management"
        '
        'mnuStartupReqs
        '
        Me.mnuStartupReqs.CheckOnClick = True
        Me.mnuStartupReqs.Name = "mnuStartupReqs"
        Me.mnuStartupReqs.Size = New System.Drawing.Size(183, 22)
        Me.mnuStartupReqs.Text = "Requisitions"
        '
        'mnuStartupPOs
        '
        Me.mnuStartupPOs.CheckOnClick = True
        Me.mnuStartupPOs.Name = "mnuStartupPOs"
        Me.mnuStartupPOs.Size = New System.Drawing.Size(183, 22)
        Me.mnuStartupPOs.Text = "Purchase Orders"
        '
        'mnuGridSettings
        '
        Me.mnuGridSettings.Name = "mnuGridSettings"
        Me.mnuGridSettings.Size = New System.Drawing.Size(225, 22)
        Me.mnuGridSettings.Text = "Grid Color Settings"
        '
        'mnuPOQuickViewSettings
        '
        Me.mnuPOQuickViewSettings.Name = "mnuPOQuickViewSettings"
        Me.mnuPOQuickViewSettings.Size = New System.Drawing.Size(225, 22)
        Me.mnuPOQuickViewSettings.Text = "PO Quick View Settings"
        '
        'SelectPDFViewerToolStripMenuItem
        '
        Me.SelectPDFViewerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuQSSPDFReader, Me.mnuClassicPDFReader})
        Me.SelectPDFViewerToolStripMenuItem.Name = "SelectPDFViewerToolStripMenuItem"
        Me.SelectPDFViewerToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.SelectPDFViewerToolStripMenuItem.Text = "Select PDF Viewer"
        '
        'mnuQSSPDFReader
        '
        Me.mnuQSSPDFReader.Checked = True
        Me.mnuQSSPDFReader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuQSSPDFReader.Name = "mnuQSSPDFReader"
        Me.mnuQSSPDFReader.Size = New System.Drawing.Size(187, 22)
        Me.mnuQSSPDFReader.Text = "TELTANOR PDF Viewer"
        '
        'mnuClassicPDFReader
        '
        Me.mnuClassicPDFReader.Name = "mnuClassicPDFReader"
        Me.mnuClassicPDFReader.Size = New System.Drawing.Size(187, 22)
        Me.mnuClassicPDFReader.Text = "Classic Adobe Reader"
        '
        'mnuQueueLegend
        '
        Me.mnuQueueLegend.CheckOnClick = True
        Me.mnuQueueLegend.Name = "mnuQueueLegend"
        Me.mnuQueueLegend.Size = New System.Drawing.Size(225, 22)
        Me.mnuQueueLegend.Text = "View Queue Legend"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(187, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(190, 22)
        Me.mnuExit.Text = "Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuApprovedPOs, Me.mnuSearch, Me.mnuRefresh, Me.mnuSuperuser, Me.mnuUserQueues, Me.mnuApprove, Me.mnuApproveWithNote, Me.mnuRefer, Me.mnuReRoute, Me.mnuInspect, Me.mnuView, Me.mnuAssnPO, Me.mnuShow, Me.mnuCancel, Me.mnuRepairRoute, Me.mnuSetAbsence, Me.mnuAdd, Me.mnuListWaiting, Me.mnuAssignPOs, Me.mnuPOPDFSearch, Me.mnuCopyReq, Me.ToolStripMenuItem3, Me.mnuToggleYear, Me.ToolStripSeparator3, Me.mnuGridOutput, Me.mnuPrintScreen, Me.mnuAttachments, Me.mnuPOQuickView, Me.ToolStripMenuItem2, Me.mnuFirst, Me.mnuPrevious, Me.mnuNext, Me.mnuLast, Me.ToolStripSeparator8, Me.ShowSecurityToolStripMenuItem})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuApprovedPOs
        '
        Me.mnuApprovedPOs.Name = "mnuApprovedPOs"
        Me.mnuApprovedPOs.Size = New System.Drawing.Size(264, 22)
        Me.mnuApprovedPOs.Text = "Show Approved POs"
        '
        'mnuSearch
        '
        Me.mnuSearch.Name = "mnuSearch"
        Me.mnuSearch.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuSearch.Size = New System.Drawing.Size(264, 22)
        Me.mnuSearch.Text = "Search"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(264, 22)
        Me.mnuRefresh.Text = "Refresh Queue"
        '
        'mnuSuperuser
        '
        Me.mnuSuperuser.Name = "mnuSuperuser"
        Me.mnuSuperuser.Size = New System.Drawing.Size(264, 22)
        Me.mnuSuperuser.Text = "Select Processing Queue"
        '
        'mnuUserQueues
        '
        Me.mnuUserQueues.Name = "mnuUserQueues"
        Me.mnuUserQueues.Size = New System.Drawing.Size(264, 22)
        Me.mnuUserQueues.Text = "View Users Queues"
        '
        'mnuApprove
        '
        Me.mnuApprove.Name = "mnuApprove"
        Me.mnuApprove.Size = New System.Drawing.Size(264, 22)
        Me.mnuApprove.Text = "Approve"
        '
        'mnuApproveWithNote
        '
        Me.mnuApproveWithNote.Name = "mnuApproveWithNote"
        Me.mnuApproveWithNote.Size = New System.Drawing.Size(264, 22)
        Me.mnuApproveWithNote.Text = "Approve with note"
        '
        'mnuRefer
        '
        Me.mnuRefer.Name = "mnuRefer"
        Me.mnuRefer.Size = New System.Drawing.Size(264, 22)
        Me.mnuRefer.Text = "Refer"
        '
        'mnuReRoute
        '
        Me.mnuReRoute.Name = "mnuReRoute"
        Me.mnuReRoute.Size = New System.Drawing.Size(264, 22)
        Me.mnuReRoute.Text = "Re Route"
        '
        'mnuInspect
        '
        Me.mnuInspect.Name = "mnuInspect"
        Me.mnuInspect.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuInspect.Size = New System.Drawing.Size(264, 22)
        Me.mnuInspect.Text = "Inspect"
        '
        'mnuView
        '
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(264, 22)
        Me.mnuView.Text = "View"
        '
        'mnuAssnPO
        '
        Me.mnuAssnPO.Name = "mnuAssnPO"
        Me.mnuAssnPO.Size = New System.Drawing.Size(264, 22)
        Me.mnuAssnPO.Text = "Assign PO"
        '
        'mnuShow
        '
        Me.mnuShow.Name = "mnuShow"
        Me.mnuShow.Size = New System.Drawing.Size(264, 22)
        Me.mnuShow.Text = "Show"
        '
        'mnuCancel
        '
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Size = New System.Drawing.Size(264, 22)
        Me.mnuCancel.Text = "Cancel"
        '
        'mnuRepairRoute
        '
        Me.mnuRepairRoute.Name = "mnuRepairRoute"
        Me.mnuRepairRoute.Size = New System.Drawing.Size(264, 22)
        Me.mnuRepairRoute.Text = "Repair Lost Route"
        '
        'mnuSetAbsence
        '
        Me.mnuSetAbsence.Name = "mnuSetAbsence"
        Me.mnuSetAbsence.Size = New System.Drawing.Size(264, 22)
        Me.mnuSetAbsence.Text = "Set Absence"
        '
        'mnuAdd
        '
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuAdd.Size = New System.Drawing.Size(264, 22)
        Me.mnuAdd.Text = "Add"
        '
        'mnuListWaiting
        '
        Me.mnuListWaiting.Name = "mnuListWaiting"
        Me.mnuListWaiting.Size = New System.Drawing.Size(264, 22)
        Me.mnuListWaiting.Text = "List Waiting"
        '
        'mnuAssignPOs
        '
        Me.mnuAssignPOs.Name = "mnuAssignPOs"
        Me.mnuAssignPOs.Size = New System.Drawing.Size(264, 22)
        Me.mnuAssignPOs.Text = "Assign PO's to Multiple Requisitions"
        '
        'mnuPOPDFSearch
        '
        Me.mnuPOPDFSearch.Name = "mnuPOPDFSearch"
        Me.mnuPOPDFSearch.Size = New System.Drawing.Size(264, 22)
        Me.mnuPOPDFSearch.Text = "Forms to Vendor"
        '
        'mnuCopyReq
        '
        Me.mnuCopyReq.Name = "mnuCopyReq"
        Me.mnuCopyReq.Size = New System.Drawing.Size(264, 22)
        Me.mnuCopyReq.Text = "Copy Requisition"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProfile1, Me.mnuProfile2, Me.mnuProfile3})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(264, 22)
        Me.ToolStripMenuItem3.Text = "Select User Profile"
        '
        'mnuProfile1
        '
        Me.mnuProfile1.Name = "mnuProfile1"
        Me.mnuProfile1.Size = New System.Drawing.Size(162, 22)
        Me.mnuProfile1.Text = "Profile 1 Settings"
        '
        'mnuProfile2
        '
        Me.mnuProfile2.Name = "mnuProfile2"
        Me.mnuProfile2.Size = New System.Drawing.Size(162, 22)
        Me.mnuProfile2.Text = "Profile 2 Settings"
        '
        'mnuProfile3
        '
        Me.mnuProfile3.Name = "mnuProfile3"
        Me.mnuProfile3.Size = New System.Drawing.Size(162, 22)
        Me.mnuProfile3.Text = "Profile 3 Settings"
        '
        'mnuToggleYear
        '
        Me.mnuToggleYear.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToggleYear1, Me.mnuToggleYear2})
        Me.mnuToggleYear.Name = "mnuToggleYear"
        Me.mnuToggleYear.Size = New System.Drawing.Size(264, 22)
        Me.mnuToggleYear.Text = "Toggle Year"
        '
        'mnuToggleYear1
        '
        Me.mnuToggleYear1.Checked = True
        Me.mnuToggleYear1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuToggleYear1.Name = "mnuToggleYear1"
        Me.mnuToggleYear1.Size = New System.Drawing.Size(102, 22)
        Me.mnuToggleYear1.Text = "Year1"
        '
        'mnuToggleYear2
        '
        Me.mnuToggleYear2.Name = "mnuToggleYear2"
        Me.mnuToggleYear2.Size = New System.Drawing.Size(102, 22)
        Me.mnuToggleYear2.Text = "Year2"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(261, 6)
        '
        'mnuGridOutput
        '
        Me.mnuGridOutput.Name = "mnuGridOutput"
        Me.mnuGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuGridOutput.Size = New System.Drawing.Size(264, 22)
        Me.mnuGridOutput.Text = "Grid Output"
        '
        'mnuPrintScreen
        '
        Me.mnuPrintScreen.Name = "mnuPrintScreen"
        Me.mnuPrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrintScreen.Size = New System.Drawing.Size(264, 22)
        Me.mnuPrintScreen.Text = "Print Screen"
        '
        'mnuAttachments
        '
        Me.mnuAttachments.Name = "mnuAttachments"
        Me.mnuAttachments.Size = New System.Drawing.Size(264, 22)
        Me.mnuAttachments.Text = "Attachments"
        '
        'mnuPOQuickView
        '
        Me.mnuPOQuickView.Name = "mnuPOQuickView"
        Me.mnuPOQuickView.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuPOQuickView.Size = New System.Drawing.Size(264, 22)
        Me.mnuPOQuickView.Text = "PO Quick View"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(261, 6)
        '
        'mnuFirst
        '
        Me.mnuFirst.Name = "mnuFirst"
        Me.mnuFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuFirst.Size = New System.Drawing.Size(264, 22)
        Me.mnuFirst.Text = "First"
        Me.mnuFirst.ToolTipText = "First Employee"
        '
        'mnuPrevious
        '
        Me.mnuPrevious.AutoToolTip = True
        Me.mnuPrevious.Name = "mnuPrevious"
        Me.mnuPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuPrevious.Size = New System.Drawing.Size(264, 22)
        Me.mnuPrevious.Text = "Previous"
        '
        'mnuNext
        '
        Me.mnuNext.AutoToolTip = True
        Me.mnuNext.Name = "mnuNext"
        Me.mnuNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuNext.Size = New System.Drawing.Size(264, 22)
        Me.mnuNext.Text = "Next"
        '
        'mnuLast
        '
        Me.mnuLast.AutoToolTip = True
        Me.mnuLast.Name = "mnuLast"
        Me.mnuLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuLast.Size = New System.Drawing.Size(264, 22)
        Me.mnuLast.Text = "Last"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(261, 6)
        '
        'ShowSecurityToolStripMenuItem
        '
        Me.ShowSecurityToolStripMenuItem.Name = "ShowSecurityToolStripMenuItem"
        Me.ShowSecurityToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ShowSecurityToolStripMenuItem.Size = New System.Drawing.Size(264, 22)
        Me.ShowSecurityToolStripMenuItem.Text = "Show Security"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTELTANORManual, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'tsmTELTANORManual
        '
        Me.tsmTELTANORManual.Name = "tsmTELTANORManual"
        Me.tsmTELTANORManual.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsmTELTANORManual.Size = New System.Drawing.Size(322, 22)
        Me.tsmTELTANORManual.Text = "IXSARIX Accounts Payable/Purchasing Manual"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuAbout.Size = New System.Drawing.Size(322, 22)
        Me.mnuAbout.Text = "About"
        '
        'grpResults
        '
        Me.grpResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpResults.Controls.Add(Me.inpMain)
        Me.grpResults.Controls.Add(Me.Panel4)
        Me.grpResults.Controls.Add(Me.Panel1)
        Me.grpResults.Controls.Add(Me.TeltanorPurchaseOrderLayout1)
        Me.grpResults.Controls.Add(Me.TeltanorRequisitionLayout1)
        Me.grpResults.Location = New System.Drawing.Point(11, 139)
        Me.grpResults.Name = "grpResults"
        Me.grpResults.Size = New System.Drawing.Size(816, 511)
        Me.grpResults.TabIndex = 10
        Me.grpResults.TabStop = False
        '
        'inpMain
        '
        Me.inpMain.Caption = Nothing
        Me.inpMain.FileSaveLocation = Nothing
        Me.inpMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpMain.FormHeight = 0
        Me.inpMain.FormLeft = 0
        Me.inpMain.FormTop = 0
        Me.inpMain.FormWidth = 0
        Me.inpMain.HTMLText = Nothing
        Me.inpMain.Location = New System.Drawing.Point(10, 28)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 24
        Me.inpMain.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.grdPOResults)
        Me.Panel4.Controls.Add(Me.grdReqResults)
        Me.Panel4.Location = New System.Drawing.Point(17, 87)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(781, 418)
        Me.Panel4.TabIndex = 22
        '
        'grdPOResults
        '
        Me.grdPOResults.AllowAddNew = False
        Me.grdPOResults.AllowUserToAddRows = False
        Me.grdPOResults.AllowUserToDeleteRows = False
        Me.grdPOResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdPOResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle46
        Me.grdPOResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdPOResults.AutoTabInReadOnlyCell = False
        Me.grdPOResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdPOResults.ChangeCellOnRightClick = False
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle49.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle49.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle49.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle49.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle49.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdPOResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle49
        Me.grdPOResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPOResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.GridColumn
        Me.grdPOResults.ContextMenuStrip = Me.ContextMenu1
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle50.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle50.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle50.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle50.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle50.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdPOResults.DefaultCellStyle = DataGridViewCellStyle50
        Me.grdPOResults.Editable = False
        Me.grdPOResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdPOResults.FileSaveLocation = ""
        Me.grdPOResults.GlobalGLDSYSDistrict = Nothing
        Me.grdPOResults.GridBold = False
        Me.grdPOResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPOResults.GrowingCombo = False
        Me.grdPOResults.HeaderBold = False
        Me.grdPOResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPOResults.ImportAllowFixedLengthFile = False
        Me.grdPOResults.ImportAppendData = True
        Me.grdPOResults.ImportBypassRowsWithDuplicateData = False
        Me.grdPOResults.ImportColumns = 0
        Me.grdPOResults.ImportFileLocation = Nothing
        Me.grdPOResults.ImportFixedLengthFileFilter = ""
        Me.grdPOResults.ImportFixedLengthFileFilterCol = -1
        Me.grdPOResults.ImportMaximumRows = 10000
        Me.grdPOResults.ImportProcessEveryAcctLine = False
        Me.grdPOResults.ImportRemoveHeader = True
        Me.grdPOResults.ImportReturnFixedLengthFileRow = False
        Me.grdPOResults.InterceptTabs = True
        Me.grdPOResults.JustCalculateNoOfPages = False
        Me.grdPOResults.Location = New System.Drawing.Point(13, 14)
        Me.grdPOResults.MultiSelect = False
        Me.grdPOResults.Name = "grdPOResults"
        Me.grdPOResults.Persistence = False
        Me.grdPOResults.PresetNewAccountClassColumnWithWildCards = False
        Me.grdPOResults.ProcessBackTabKeyPressed = False
        Me.grdPOResults.ReadOnly = True
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle47.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle47.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdPOResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle47
        Me.grdPOResults.RowHeight = 22
        Me.grdPOResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdPOResults.Size = New System.Drawing.Size(750, 387)
        Me.grdPOResults.SmartCombo = False
        Me.grdPOResults.TabIndex = 0
        Me.grdPOResults.WordWrap = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuInspect, Me.cmnuPOQuickView, Me.cmnuShow, Me.cmnuNotes, Me.cmnuAttachments})
        Me.ContextMenu1.Name = "ContextMenuStrip1"
        Me.ContextMenu1.Size = New System.Drawing.Size(153, 114)
        '
        'cmnuInspect
        '
        Me.cmnuInspect.Name = "cmnuInspect"
        Me.cmnuInspect.Size = New System.Drawing.Size(152, 22)
        Me.cmnuInspect.Text = "Inspect"
        '
        'cmnuPOQuickView
        '
        Me.cmnuPOQuickView.Name = "cmnuPOQuickView"
        Me.cmnuPOQuickView.Size = New System.Drawing.Size(152, 22)
        Me.cmnuPOQuickView.Text = "PO Quick View"
        '
        'cmnuShow
        '
        Me.cmnuShow.Name = "cmnuShow"
        Me.cmnuShow.Size = New System.Drawing.Size(152, 22)
        Me.cmnuShow.Text = "Remote Status"
        '
        'cmnuNotes
        '
        Me.cmnuNotes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuPONote, Me.cmnuRQNote, Me.cmnuPMNote})
        Me.cmnuNotes.Name = "cmnuNotes"
        Me.cmnuNotes.Size = New System.Drawing.Size(152, 22)
        Me.cmnuNotes.Text = "Notes"
        '
        'cmnuPONote
        '
        Me.cmnuPONote.Name = "cmnuPONote"
        Me.cmnuPONote.Size = New System.Drawing.Size(121, 22)
        Me.cmnuPONote.Text = "PO Note"
        '
        'cmnuRQNote
        '
        Me.cmnuRQNote.Name = "cmnuRQNote"
        Me.cmnuRQNote.Size = New System.Drawing.Size(121, 22)
        Me.cmnuRQNote.Text = "RQ Note"
        '
        'cmnuPMNote
        '
        Me.cmnuPMNote.Name = "cmnuPMNote"
        Me.cmnuPMNote.Size = New System.Drawing.Size(121, 22)
        Me.cmnuPMNote.Text = "PM Note"
        '
        'cmnuAttachments
        '
        Me.cmnuAttachments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefreshList})
        Me.cmnuAttachments.Name = "cmnuAttachments"
        Me.cmnuAttachments.Size = New System.Drawing.Size(152, 22)
        Me.cmnuAttachments.Text = "Attachments"
        '
        'mnuRefreshList
        '
        Me.mnuRefreshList.Name = "mnuRefreshList"
        Me.mnuRefreshList.Size = New System.Drawing.Size(134, 22)
        Me.mnuRefreshList.Text = "Refresh List"
        '
        'grdReqResults
        '
        Me.grdReqResults.AllowAddNew = False
        Me.grdReqResults.AllowUserToAddRows = False
        Me.grdReqResults.AllowUserToDeleteRows = False
        Me.grdReqResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdReqResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle48
        Me.grdReqResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdReqResults.AutoTabInReadOnlyCell = False
        Me.grdReqResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdReqResults.ChangeCellOnRightClick = False
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle53.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle53.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle53.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle53.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle53.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReqResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle53
        Me.grdReqResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdReqResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.GridColumn
        Me.grdReqResults.ContextMenuStrip = Me.ContextMenu1
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle51.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle51.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle51.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle51.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle51.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReqResults.DefaultCellStyle = DataGridViewCellStyle51
        Me.grdReqResults.Editable = False
        Me.grdReqResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdReqResults.FileSaveLocation = ""
        Me.grdReqResults.GlobalGLDSYSDistrict = Nothing
        Me.grdReqResults.GridBold = False
        Me.grdReqResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReqResults.GrowingCombo = False
        Me.grdReqResults.HeaderBold = False
        Me.grdReqResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReqResults.ImportAllowFixedLengthFile = False
        Me.grdReqResults.ImportAppendData = True
        Me.grdReqResults.ImportBypassRowsWithDuplicateData = False
        Me.grdReqResults.ImportColumns = 0
        Me.grdReqResults.ImportFileLocation = Nothing
        Me.grdReqResults.ImportFixedLengthFileFilter = ""
        Me.grdReqResults.ImportFixedLengthFileFilterCol = -1
        Me.grdReqResults.ImportMaximumRows = 10000
        Me.grdReqResults.ImportProcessEveryAcctLine = False
        Me.grdReqResults.ImportRemoveHeader = True
        Me.grdReqResults.ImportReturnFixedLengthFileRow = False
        Me.grdReqResults.InterceptTabs = True
        Me.grdReqResults.JustCalculateNoOfPages = False
        Me.grdReqResults.Location = New System.Drawing.Point(13, 14)
        Me.grdReqResults.MultiSelect = False
        Me.grdReqResults.Name = "grdReqResults"
        Me.grdReqResults.Persistence = False
        Me.grdReqResults.PresetNewAccountClassColumnWithWildCards = False
        Me.grdReqResults.ProcessBackTabKeyPressed = False
        Me.grdReqResults.ReadOnly = True
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle52.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle52.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle52.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle52.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle52.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReqResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle52
        Me.grdReqResults.RowHeight = 22
        Me.grdReqResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdReqResults.Size = New System.Drawing.Size(750, 387)
        Me.grdReqResults.SmartCombo = False
        Me.grdReqResults.TabIndex = 1
        Me.grdReqResults.WordWrap = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.CadetBlue
        Me.Panel1.Controls.Add(Me.lblTopBar)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(19, 57)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(778, 24)
        Me.Panel1.TabIndex = 19
        '
        'lblTopBar
        '
        Me.lblTopBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopBar.ForeColor = System.Drawing.Color.Moccasin
        Me.lblTopBar.Location = New System.Drawing.Point(90, 0)
        Me.lblTopBar.Name = "lblTopBar"
        Me.lblTopBar.Size = New System.Drawing.Size(585, 24)
        Me.lblTopBar.TabIndex = 0
        Me.lblTopBar.Text = "Search Results"
        Me.lblTopBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Moccasin
        Me.Label1.Location = New System.Drawing.Point(89, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(585, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Search Panel"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TeltanorPurchaseOrderLayout1
        '
        Me.TeltanorPurchaseOrderLayout1.AdvancedSearchMode = TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations.LOOKUP_MODE.Found
        Me.TeltanorPurchaseOrderLayout1.AllowPDFs = False
        Me.TeltanorPurchaseOrderLayout1.Location = New System.Drawing.Point(54, 19)
        Me.TeltanorPurchaseOrderLayout1.Name = "TeltanorPurchaseOrderLayout1"
        Me.TeltanorPurchaseOrderLayout1.Size = New System.Drawing.Size(707, 30)
        Me.TeltanorPurchaseOrderLayout1.TabIndex = 26
        Me.TeltanorPurchaseOrderLayout1.UnpaidOnly = False
        '
        'TeltanorRequisitionLayout1
        '
        Me.TeltanorRequisitionLayout1.AdvancedSearchMode = TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations.LOOKUP_MODE.Found
        Me.TeltanorRequisitionLayout1.AllowPDFs = False
        Me.TeltanorRequisitionLayout1.Location = New System.Drawing.Point(54, 19)
        Me.TeltanorRequisitionLayout1.Name = "TeltanorRequisitionLayout1"
        Me.TeltanorRequisitionLayout1.Size = New System.Drawing.Size(707, 30)
        Me.TeltanorRequisitionLayout1.TabIndex = 25
        Me.TeltanorRequisitionLayout1.UnpaidOnly = False
        '
        'grpQueue
        '
        Me.grpQueue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpQueue.Controls.Add(Me.PanelQueue)
        Me.grpQueue.Controls.Add(Me.PanelRequisition)
        Me.grpQueue.Controls.Add(Me.PanelQueuelbl)
        Me.grpQueue.Controls.Add(Me.Panel5)
        Me.grpQueue.Location = New System.Drawing.Point(12, 139)
        Me.grpQueue.Name = "grpQueue"
        Me.grpQueue.Size = New System.Drawing.Size(816, 511)
        Me.grpQueue.TabIndex = 28
        Me.grpQueue.TabStop = False
        '
        'PanelQueue
        '
        Me.PanelQueue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelQueue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelQueue.Controls.Add(Me.grdLegend)
        Me.PanelQueue.Location = New System.Drawing.Point(17, 307)
        Me.PanelQueue.Name = "PanelQueue"
        Me.PanelQueue.Size = New System.Drawing.Size(781, 194)
        Me.PanelQueue.TabIndex = 28
        '
        'grdLegend
        '
        Me.grdLegend.AllowAddNew = False
        Me.grdLegend.AllowUserToAddRows = False
        Me.grdLegend.AllowUserToDeleteRows = False
        Me.grdLegend.AllowUserToOrderColumns = True
        DataGridViewCellStyle54.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdLegend.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle54
        Me.grdLegend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdLegend.AutoTabInReadOnlyCell = False
        Me.grdLegend.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdLegend.ChangeCellOnRightClick = False
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle57.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle57.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle57.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle57.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle57.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdLegend.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle57
        Me.grdLegend.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdLegend.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.GridColumn
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle58.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle58.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle58.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle58.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle58.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdLegend.DefaultCellStyle = DataGridViewCellStyle58
        Me.grdLegend.Editable = False
        Me.grdLegend.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdLegend.FileSaveLocation = ""
        Me.grdLegend.GlobalGLDSYSDistrict = Nothing
        Me.grdLegend.GridBold = False
        Me.grdLegend.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdLegend.GrowingCombo = False
        Me.grdLegend.HeaderBold = False
        Me.grdLegend.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdLegend.ImportAllowFixedLengthFile = False
        Me.grdLegend.ImportAppendData = True
        Me.grdLegend.ImportBypassRowsWithDuplicateData = False
        Me.grdLegend.ImportColumns = 0
        Me.grdLegend.ImportFileLocation = Nothing
        Me.grdLegend.ImportFixedLengthFileFilter = ""
        Me.grdLegend.ImportFixedLengthFileFilterCol = -1
        Me.grdLegend.ImportMaximumRows = 10000
        Me.grdLegend.ImportProcessEveryAcctLine = False
        Me.grdLegend.ImportRemoveHeader = True
        Me.grdLegend.ImportReturnFixedLengthFileRow = False
        Me.grdLegend.InterceptTabs = True
        Me.grdLegend.JustCalculateNoOfPages = False
        Me.grdLegend.Location = New System.Drawing.Point(13, 14)
        Me.grdLegend.MultiSelect = False
        Me.grdLegend.Name = "grdLegend"
        Me.grdLegend.Persistence = False
        Me.grdLegend.PresetNewAccountClassColumnWithWildCards = False
        Me.grdLegend.ProcessBackTabKeyPressed = False
        Me.grdLegend.ReadOnly = True
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle59.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle59.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle59.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle59.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle59.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdLegend.RowHeadersDefaultCellStyle = DataGridViewCellStyle59
        Me.grdLegend.RowHeadersVisible = False
        Me.grdLegend.RowHeight = 22
        Me.grdLegend.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdLegend.Size = New System.Drawing.Size(750, 163)
        Me.grdLegend.SmartCombo = False
        Me.grdLegend.TabIndex = 2
        Me.grdLegend.WordWrap = True
        '
        'PanelRequisition
        '
        Me.PanelRequisition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelRequisition.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelRequisition.Controls.Add(Me.btnClear)
        Me.PanelRequisition.Controls.Add(Me.btnSelect)
        Me.PanelRequisition.Controls.Add(Me.grdQueueResults)
        Me.PanelRequisition.Location = New System.Drawing.Point(17, 53)
        Me.PanelRequisition.Name = "PanelRequisition"
        Me.PanelRequisition.Size = New System.Drawing.Size(781, 218)
        Me.PanelRequisition.TabIndex = 22
        '
        'btnClear
        '
        Me.btnClear.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClear.DisabledImage = Nothing
        Me.btnClear.DisabledImageFileName = Nothing
        Me.btnClear.EnabledImage = Nothing
        Me.btnClear.EnabledImageFileName = Nothing
        Me.btnClear.HighlightColor = System.Drawing.Color.Blue
        Me.btnClear.HighlightOnMouseHover = True
        Me.btnClear.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.btnClear.HighlightRectOffset = 5
        Me.btnClear.HighlightWidth = 1!
        Me.btnClear.Location = New System.Drawing.Point(397, 181)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(90, 29)
        Me.btnClear.TabIndex = 2
        Me.btnClear.Text = "Clear All"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSelect.DisabledImage = Nothing
        Me.btnSelect.DisabledImageFileName = Nothing
        Me.btnSelect.EnabledImage = Nothing
        Me.btnSelect.EnabledImageFileName = Nothing
        Me.btnSelect.HighlightColor = System.Drawing.Color.Blue
        Me.btnSelect.HighlightOnMouseHover = True
        Me.btnSelect.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.btnSelect.HighlightRectOffset = 5
        Me.btnSelect.HighlightWidth = 1!
        Me.btnSelect.Location = New System.Drawing.Point(291, 181)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(90, 29)
        Me.btnSelect.TabIndex = 1
        Me.btnSelect.Text = "Select All"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'grdQueueResults
        '
        Me.grdQueueResults.AllowAddNew = False
        Me.grdQueueResults.AllowUserToAddRows = False
        Me.grdQueueResults.AllowUserToDeleteRows = False
        Me.grdQueueResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle55.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdQueueResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle55
        Me.grdQueueResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdQueueResults.AutoTabInReadOnlyCell = False
        Me.grdQueueResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdQueueResults.ChangeCellOnRightClick = False
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle56.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle56.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle56.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle56.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle56.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdQueueResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle56
        Me.grdQueueResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdQueueResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.GridColumn
        Me.grdQueueResults.ContextMenuStrip = Me.ContextMenu2
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle60.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle60.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle60.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle60.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle60.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdQueueResults.DefaultCellStyle = DataGridViewCellStyle60
        Me.grdQueueResults.Editable = True
        Me.grdQueueResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdQueueResults.FileSaveLocation = ""
        Me.grdQueueResults.GlobalGLDSYSDistrict = Nothing
        Me.grdQueueResults.GridBold = False
        Me.grdQueueResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdQueueResults.GrowingCombo = False
        Me.grdQueueResults.HeaderBold = False
        Me.grdQueueResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdQueueResults.ImportAllowFixedLengthFile = False
        Me.grdQueueResults.ImportAppendData = True
        Me.grdQueueResults.ImportBypassRowsWithDuplicateData = False
        Me.grdQueueResults.ImportColumns = 0
        Me.grdQueueResults.ImportFileLocation = Nothing
        Me.grdQueueResults.ImportFixedLengthFileFilter = ""
        Me.grdQueueResults.ImportFixedLengthFileFilterCol = -1
        Me.grdQueueResults.ImportMaximumRows = 10000
        Me.grdQueueResults.ImportProcessEveryAcctLine = False
        Me.grdQueueResults.ImportRemoveHeader = True
        Me.grdQueueResults.ImportReturnFixedLengthFileRow = False
        Me.grdQueueResults.InterceptTabs = True
        Me.grdQueueResults.JustCalculateNoOfPages = False
        Me.grdQueueResults.Location = New System.Drawing.Point(13, 14)
        Me.grdQueueResults.MultiSelect = False
        Me.grdQueueResults.Name = "grdQueueResults"
        Me.grdQueueResults.Persistence = False
        Me.grdQueueResults.PresetNewAccountClassColumnWithWildCards = False
        Me.grdQueueResults.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdQueueResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdQueueResults.RowHeight = 22
        Me.grdQueueResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdQueueResults.Size = New System.Drawing.Size(750, 161)
        Me.grdQueueResults.SmartCombo = False
        Me.grdQueueResults.TabIndex = 2
        Me.grdQueueResults.WordWrap = True
        '
        'ContextMenu2
        '
        Me.ContextMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuApprove, Me.cmnuApproveWithNote, Me.cmnuRefer, Me.cmnuReRoute, Me.cmnuInspect2, Me.cmnuView, Me.cmnuAssnPO, Me.cmnuShow2, Me.cmnuCancel, Me.cmnuNotes2, Me.cmnuAttachments2})
        Me.ContextMenu2.Name = "ContextMenuStrip1"
        Me.ContextMenu2.Size = New System.Drawing.Size(173, 246)
        '
        'cmnuApprove
        '
        Me.cmnuApprove.Name = "cmnuApprove"
        Me.cmnuApprove.Size = New System.Drawing.Size(172, 22)
        Me.cmnuApprove.Text = "Approve"
        '
        'cmnuApproveWithNote
        '
        Me.cmnuApproveWithNote.Name = "cmnuApproveWithNote"
        Me.cmnuApproveWithNote.Size = New System.Drawing.Size(172, 22)
        Me.cmnuApproveWithNote.Text = "Approve with note"
        '
        'cmnuRefer
        '
        Me.cmnuRefer.Name = "cmnuRefer"
        Me.cmnuRefer.Size = New System.Drawing.Size(172, 22)
        Me.cmnuRefer.Text = "Refer"
        '
        'cmnuReRoute
        '
        Me.cmnuReRoute.Name = "cmnuReRoute"
        Me.cmnuReRoute.Size = New System.Drawing.Size(172, 22)
        Me.cmnuReRoute.Text = "Re Route"
        '
        'cmnuInspect2
        '
        Me.cmnuInspect2.Name = "cmnuInspect2"
        Me.cmnuInspect2.Size = New System.Drawing.Size(172, 22)
        Me.cmnuInspect2.Text = "Inspect"
        '
        'cmnuView
        '
        Me.cmnuView.Name = "cmnuView"
        Me.cmnuView.Size = New System.Drawing.Size(172, 22)
        Me.cmnuView.Text = "View"
        '
        'cmnuAssnPO
        '
        Me.cmnuAssnPO.Name = "cmnuAssnPO"
        Me.cmnuAssnPO.Size = New System.Drawing.Size(172, 22)
        Me.cmnuAssnPO.Text = "Assign PO"
        '
        'cmnuShow2
        '
        Me.cmnuShow2.Name = "cmnuShow2"
        Me.cmnuShow2.Size = New System.Drawing.Size(172, 22)
        Me.cmnuShow2.Text = "Show"
        '
        'cmnuCancel
        '
        Me.cmnuCancel.Name = "cmnuCancel"
        Me.cmnuCancel.Size = New System.Drawing.Size(172, 22)
        Me.cmnuCancel.Text = "Cancel"
        '
        'cmnuNotes2
        '
        Me.cmnuNotes2.Name = "cmnuNotes2"
        Me.cmnuNotes2.Size = New System.Drawing.Size(172, 22)
        Me.cmnuNotes2.Text = "Notes"
        '
        'cmnuAttachments2
        '
        Me.cmnuAttachments2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefreshList1})
        Me.cmnuAttachments2.Name = "cmnuAttachments2"
        Me.cmnuAttachments2.Size = New System.Drawing.Size(172, 22)
        Me.cmnuAttachments2.Text = "Attachments"
        '
        'mnuRefreshList1
        '
        Me.mnuRefreshList1.Name = "mnuRefreshList1"
        Me.mnuRefreshList1.Size = New System.Drawing.Size(134, 22)
        Me.mnuRefreshList1.Text = "Refresh List"
        '
        'PanelQueuelbl
        '
        Me.PanelQueuelbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelQueuelbl.BackColor = System.Drawing.Color.CadetBlue
        Me.PanelQueuelbl.Controls.Add(Me.lblQueue)
        Me.PanelQueuelbl.Location = New System.Drawing.Point(17, 277)
        Me.PanelQueuelbl.Name = "PanelQueuelbl"
        Me.PanelQueuelbl.Size = New System.Drawing.Size(781, 24)
        Me.PanelQueuelbl.TabIndex = 10
        '
        'lblQueue
        '
        Me.lblQueue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQueue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQueue.ForeColor = System.Drawing.Color.Moccasin
        Me.lblQueue.Location = New System.Drawing.Point(83, 0)
        Me.lblQueue.Name = "lblQueue"
        Me.lblQueue.Size = New System.Drawing.Size(591, 24)
        Me.lblQueue.TabIndex = 0
        Me.lblQueue.Text = "Queue Legend"
        Me.lblQueue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.CadetBlue
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Location = New System.Drawing.Point(17, 28)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(778, 24)
        Me.Panel5.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Moccasin
        Me.Label3.Location = New System.Drawing.Point(89, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(585, 24)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Requisitions Waiting for Action"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Moccasin
        Me.Label4.Location = New System.Drawing.Point(89, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(585, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Search Panel"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnuQueueGridColumnSettings
        '
        Me.mnuQueueGridColumnSettings.Name = "mnuQueueGridColumnSettings"
        Me.mnuQueueGridColumnSettings.Size = New System.Drawing.Size(225, 22)
        Me.mnuQueueGridColumnSettings.Text = "Queue Grid Column Settings"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(846, 690)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.grpQueue)
        Me.Controls.Add(Me.grpResults)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.grpResults.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.grdPOResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu1.ResumeLayout(False)
        CType(Me.grdReqResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.grpQueue.ResumeLayout(False)
        Me.PanelQueue.ResumeLayout(False)
        CType(Me.grdLegend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRequisition.ResumeLayout(False)
        CType(Me.grdQueueResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu2.ResumeLayout(False)
        Me.PanelQueuelbl.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
