' Shows the approval routing of one requisition in a read-only window: its routing steps with
' their comments, and optionally history rows, authorized approvers and change-log lines, plus
' buttons for notes and attachments. GetDataRecords runs four server requests in a fixed order:
' routing, approvers, change log, then note flags. Each request method registers
' ProcessDatabaseReturn on the shared socket callback, sends, and pumps messages until an end
' packet or HandleTimeout clears _IsProcessing, so requests never overlap. ProcessDatabaseReturn
' parses the fixed-width replies into the header fields and the _RoutingData, _ApprovalData and
' _ChangeData arrays, which DisplayData turns into fixed-column list lines filtered by three
' shared checkbox flags kept in saved settings. The requisition comes from _CurrentReq when opened
' by frmRQInspect, and otherwise from the owning frmMain's selected queue row.
Option Strict On
Option Explicit On

Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI

Public Class frmShow
    Inherits System.Windows.Forms.Form

    Private _XDSBusy As Boolean = False
    Private WithEvents _XDSCB As New MyXDSCallBack       'Handle database requests
    ''' <summary>
    ''' Shared by all instances, and overwritten by each request method with the proxy it sends on,
    ''' so it holds the proxy of the latest request from any frmShow.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy     'Saves the socket used for the requests
    ''' <summary>
    ''' Index of the last element filled in whichever reply array is being loaded. Each start packet
    ''' (status 01) resets it to -1, so the first data record lands at index 0. Routing, approver
    ''' and change replies all use this one counter, which only works because the requests run one
    ''' at a time.
    ''' </summary>
    Private _intRecordCount As Integer = 0
    ''' <summary>
    ''' Marks the first data packet of a routing reply, whose first 620-character slot holds the
    ''' requisition header rather than a routing step.
    ''' </summary>
    Private _booHeaderReceived As Boolean               'True when the header has returned from the server
    ''' <summary>
    ''' These three flags are Shared, so the display choices carry across every frmShow opened in
    ''' the process. The shared constructor seeds them from saved settings, and SaveSettings writes
    ''' them back on each close.
    ''' </summary>
    Private Shared _booShowHistory As Boolean = False        'True when the user wants to display history
    Private Shared _booShowApprove As Boolean = False        'True when the user wants to display approvers
    Private Shared _booShowChange As Boolean = False         'True when the user wants to display the change log
    ''' <summary>
    ''' Read only for frmRQInspect callers. A routing end-of-transmission reply (status 04) sets it,
    ''' so DisplayData shows a placeholder line instead of a message box.
    ''' </summary>
    Private _booNoHistory As Boolean = False            'Set to true when there is no history to display
    ''' <summary>
    ''' Guards the checkbox handlers while LoadSettings sets the boxes, so they don't redraw the
    ''' list before any data has been fetched.
    ''' </summary>
    Private _IsLoading As Boolean = False               'Set to true when the form is loading
    ''' <summary>
    ''' Header values from the first routing data packet. Mid copies them with their padding intact,
    ''' and DisplayData puts them in the labels.
    ''' </summary>
    Private _ReqDescription As String = ""              'Saves the requisition description
    Private _AssignedPO As String = ""                  'Saves the assigned PO number to the requisition
    Private _DatePrinted As String = ""                 'Date Printed returned from the rules
    Private _TimesPrinted As String = ""                'Times Printed returned from the rules
    Private _RountingGroupID As String = ""             'Routing Group ID returned from the rules
    Private _RountingGroupDesc As String = ""           'Routing Group Description returned from the rules
    Private _POAssignedBy As String = ""                'PO Assigned to XXXX returned from teh rules
    ''' <summary>
    ''' Each reply array grows one element at a time with ReDim Preserve as data packets arrive.
    ''' _RoutingData stays Nothing until a routing record has been parsed.
    ''' </summary>
    Private _RoutingData() As RoutingData             'Holds the data returned from socket service 01 = Rules
    Private _ApprovalData() As ApprovalData             'Holds the data returned from socket service 02 = Approval Remarks
    Private _ChangeData() As ChangeData                 'Holds the data returned from socket service 03 = Change Log Remarks
    ''' <summary>
    ''' Set from the three Y flags of a notes reply. Its start packet resets all three to False and
    ''' later packets only set them to True. GetDataRecords reads only the RQ flag.
    ''' </summary>
    Private _booPONotesExist As Boolean = False         'Indicates if there are notes for the PO
    Private _booPMNotesExist As Boolean = False         'Indicates if there are PM Notes
    Private _booRQNotesExist As Boolean = False         'Indicates if there are Req Notes
    ''' <summary>
    ''' _CallingProgram decides the requisition source throughout. "frmRQInspect" reads _CurrentReq,
    ''' and any other value reads the owner frmMain's selected row. EnableDisableFields enables
    ''' navigation only when it is empty.
    ''' </summary>
    Private _CurrentReq As Requisition
    Private _CallingProgram As String = ""

    ''' <summary>
    ''' One 620-character routing record: fixed fields in its first 70 characters, up to ten
    ''' 50-character comment lines from offset 70, and RuleField at offset 570. Fields stay as raw
    ''' padded strings; NumberOfComments is converted with CInt wherever it is used.
    ''' </summary>
    Friend Structure RoutingData 'Structure for holding data returned from socket service 01 = Rules
        Dim SeriesValue As String
        Dim SequenceValue As String
        Dim SuffixVaule As String
        Dim QueueName As String
        Dim ReferredQueueName As String
        Dim ApprovalUser As String
        Dim ReferredSequence As String
        Dim ApproveWaitingDate As String
        Dim ApproveWaitingTime As String
        Dim Status As String
        Dim NumberOfComments As String
        Dim Comments() As String
        Dim RuleField As String
    End Structure
    ''' <summary>
    ''' One 148-character approver record. SerSeqSufKey is matched against a routing row's series,
    ''' sequence and suffix joined together; for example "01" &amp; "02" &amp; "00" gives "010200".
    ''' </summary>
    Friend Structure ApprovalData    'Structure for holding data returned from socket service 02 = Approval Remarks
        Dim RequisitionNumber As String
        Dim SerSeqSufKey As String
        Dim ApprovalUserName As String
        Dim ApprovalUserComment As String
    End Structure
    ''' <summary>
    ''' One 134-character change-log record. DisplayLine is added to the list unchanged, under the
    ''' routing row whose joined key equals SerSeqSufKey.
    ''' </summary>
    Friend Structure ChangeData    'Structure for holding data returned from socket service 03 = Change Log Remarks
        Dim SerSeqSufKey As String
        Dim DisplayLine As String
    End Structure
    ''' <summary>
    ''' Class constructor
    ''' Loads the settings from XDS
    ''' </summary>
    ''' <remarks></remarks>
    Shared Sub New()
        ' Runs once per process, so later instances start from the flags as last left in memory
        ' rather than rereading settings. Only exactly "Y" turns a flag on; the empty default or
        ' any other value turns it off.
        If QSSXDSProxy.SettingValue("GENERAL", "frmShowHistory", "") = "Y" Then
            _booShowHistory = True
        Else
            _booShowHistory = False
        End If
        If QSSXDSProxy.SettingValue("GENERAL", "frmShowApprovers", "") = "Y" Then
            _booShowApprove = True
        Else
            _booShowApprove = False
        End If
        If QSSXDSProxy.SettingValue("GENERAL", "frmShowChangeLog", "") = "Y" Then
            _booShowChange = True
        Else
            _booShowChange = False
        End If
    End Sub


    ''' <summary>
    ''' Constructor for callers that pass their own requisition. With callingProgram "frmRQInspect",
    ''' every lookup reads req instead of the owner's grid, and any non-empty value disables
    ''' navigation.
    ''' </summary>
    Public Sub New(ByVal callingProgram As String, ByRef req As Requisition)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        'Pass the requisition object that contains the PO.
        _CurrentReq = req
        _CallingProgram = callingProgram

    End Sub

    'Public Sub New() Calling program is from the Requistion queue.

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' Handles the closing event
    ''' Closes this form and clean up objects
    ''' </summary>
    ''' <param name="sender">Caller of this method</param>
    ''' <param name="e">Event arguments passed to this method</param>
    ''' <remarks></remarks>
    Private Sub frmShow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the three flags and the window settings on every close, whichever button or menu
        ' item started it.
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Handles the load event
    ''' Initializes the form with custom settings
    ''' </summary>
    ''' <param name="sender">Caller of this method</param>
    ''' <param name="e">Event arguments passed to this method</param>
    ''' <remarks></remarks>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Closes any progress display left open by the opener before this form shows its own wait
        ' window.
        TELTANORGlobal.CloseProgress()
        SeupToolbar()
        SetupMenuIcons()
        ' Must run before GetDataRecords: it sets the checkboxes under the _IsLoading guard, so
        ' their handlers don't redraw an empty list.
        LoadSettings()
        'Added on 2.0.17.500
        If booChangeLogDisplay = "D" Then
            ' booChangeLogDisplay "D" forces the change log on regardless of the saved flag.
            ' _IsLoading is already cleared here, so if the box was unchecked, its handler also
            ' runs and calls DisplayData before any data has been fetched.
            chkChange.Checked = True
            _booShowChange = True
        End If
        ' The status strips must exist before GetDataRecords, because the request methods report
        ' progress through DisplayStatus.
        TELTANORStatusStripManager.SetUpStatusStrips(Me, True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Standard, TELTANOREnumerations.DATA_FORM_MODE.READ_RECORD)
        ' Blocks, pumping messages, until all four server requests end or time out.
        GetDataRecords()
        BuildFormCaption()
    End Sub

    ''' <summary>
    ''' Moves the owner's grid selection, then refetches everything for the newly selected row. The
    ''' owner must be frmMain. EnableDisableFields enables these buttons only when _CallingProgram
    ''' is empty, the mode in which the form reads that grid.
    ''' </summary>
    Private Sub tsbFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbFirst.Click
        Dim objMine As frmMain = CType(Me.Owner, frmMain)
        objMine.MoveToFirstInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click
        Dim objMine As frmMain = CType(Me.Owner, frmMain)
        objMine.MoveToPreviousInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click
        Dim objMine As frmMain = CType(Me.Owner, frmMain)
        objMine.MoveToNextInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click
        Dim objMine As frmMain = CType(Me.Owner, frmMain)
        objMine.MoveToLastInGrid()
        GetDataRecords()
    End Sub

    ''' <summary>
    ''' Menu versions of the toolbar navigation buttons, with the same owner requirement and full
    ''' refetch.
    ''' </summary>
    Private Sub tsmFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFirst.Click
        Dim objMine As frmMain = CType(Me.Owner, frmMain)
        objMine.MoveToFirstInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsmPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrevious.Click
        Dim objMine As frmMain = CType(Me.Owner, frmMain)
        objMine.MoveToPreviousInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsmNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNext.Click
        Dim objMine As frmMain = CType(Me.Owner, frmMain)
        objMine.MoveToNextInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsmLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmLast.Click
        Dim objMine As frmMain = CType(Me.Owner, frmMain)
        objMine.MoveToLastInGrid()
        GetDataRecords()
    End Sub

    ''' <summary>
    ''' A checkbox change only refilters data already loaded: DisplayData redraws from the stored
    ''' arrays and sends no request. The shared flag changes for every open frmShow, but the others
    ''' redraw only on their next DisplayData.
    ''' </summary>
    Private Sub chkHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHistory.CheckedChanged
        If _IsLoading = False Then
            If chkHistory.Checked = True Then
                _booShowHistory = True
            Else
                _booShowHistory = False
            End If
            DisplayData()
        End If
    End Sub


    ''' <summary>
    ''' Same pattern as chkHistory: updates the shared approver flag and redraws from stored data.
    ''' </summary>
    Private Sub chkApprove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApprove.CheckedChanged
        If _IsLoading = False Then
            If chkApprove.Checked = True Then
                _booShowApprove = True
            Else
                _booShowApprove = False
            End If
            DisplayData()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern again, for the change-log flag.
    ''' </summary>
    Private Sub chkChange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChange.CheckedChanged
        If _IsLoading = False Then
            If chkChange.Checked = True Then
                _booShowChange = True
            Else
                _booShowChange = False
            End If
            DisplayData()
        End If
    End Sub
    ''' <summary>
    ''' Handles the click event for Close button
    ''' </summary>
    ''' <param name="sender">Caller of this method</param>
    ''' <param name="e">Event arguments passed to this method</param>
    ''' <remarks></remarks>
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        ' Closing goes through frmShow_FormClosing, which saves the display flags and form
        ' settings.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles the click event for Exit (Close) menu item
    ''' </summary>
    ''' <param name="sender">Caller of this method</param>
    ''' <param name="e">Event arguments passed to this method</param>
    ''' <remarks></remarks>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    ''' <summary>
    ''' Builds a new requisition object loaded through RequisitionRecord rather than reusing
    ''' _CurrentReq, so the keys passed to the viewer come from that load. The key source follows
    ''' the same calling-program rule as the other lookups.
    ''' </summary>
    Private Sub tsbAttachments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAttachments.Click
        'Get the requisition object.
        Dim req As New Requisition

        If _CallingProgram = "frmRQInspect" Then
            req.RequisitionRecord(_CurrentReq.District, _CurrentReq.Year, _CurrentReq.ReqNumber, "000000")
        Else
            ' In queue mode, district and year come from the signed-in user's UserDiNo and
            ' UserYear, and only the requisition number comes from the owner's grid.
            req.RequisitionRecord(UserDiNo, UserYear, CType(Me.Owner, frmMain).QueueSelectedReq, "000000")
        End If

        ' The server data type picks the viewer: "QDBI", after trimming, opens frmViewFilesQuick,
        ' and anything else opens frmAttachments. Exceptions from either are caught and ignored,
        ' so a failure simply shows nothing.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
            Try
                Dim frm As New frmViewFilesQuick
                frm.GetAttachmentData(frmViewFilesQuick.FormMode.Requisition, req.ReqNumber, req.PONumber, req.District, req.Year)
                frm.ShowDialog()
            Catch ex As Exception

            End Try
        Else
            Try
                Dim frm As New frmAttachments(req.District, req.Year, req.ReqNumber, req.PONumber)
                frm.ShowDialog()
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Opens the RQ notes for the current requisition. GetDataRecords set the notes button's bold
    ''' font from the RQ flag, so adding notes here does not bold it until the next fetch.
    ''' </summary>
    Private Sub tsbNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNotes.Click
        Try
            Dim strNotesRequisition As String = ""
            Dim strNotesDistrict As String = ""
            Dim strNotesYear As String = ""
            If _CallingProgram = "frmRQInspect" Then
                strNotesDistrict = _CurrentReq.District
                strNotesYear = _CurrentReq.Year
                strNotesRequisition = _CurrentReq.ReqNumber
            Else
                strNotesDistrict = TELTANORClass.UserDiNo
                strNotesYear = TELTANORClass.UserYear
                strNotesRequisition = CType(Me.Owner, frmMain).QueueSelectedReq
            End If


            ' Only the ViewOnly note mode opens the notes read-only; every other mode opens them
            ' editable.
            If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                Dim NewEntry As New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.READ_RECORD, "RQ", strNotesRequisition, strNotesYear, strNotesDistrict)
                NewEntry.ShowDialog(Me)
            Else
                Dim NewEntry As New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.EDIT_RECORD, "RQ", strNotesRequisition, strNotesYear, strNotesDistrict)
                NewEntry.ShowDialog(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub
#Region "Custom Methods"
    ''' <summary>
    ''' Enables or disables the fields based on security
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableDisableFields()
        ' Copies the owner grid's position onto the toolbar and menu navigation items together.
        ' The owner's Last state also drives Next, so at the last row both turn off, while First
        ' and Previous each follow their own state. Any non-empty calling program disables all
        ' eight, because the form is then not reading an owner grid.
        Dim obj As frmMain
        Try
            'ADDED ON 20081030 START
            'THIS CODE IS ADDED TO DISABLE MOVEMENT THROUGH THE APVALS TABLE
            'FROM THE CALLING PROGRAM    
            If _CallingProgram.Trim = "" Then
                obj = CType(Me.Owner, frmMain)
                If obj.FirstButtonEnabled = True Then
                    tsbFirst.Enabled = True
                    tsmFirst.Enabled = True
                Else
                    tsbFirst.Enabled = False
                    tsmFirst.Enabled = False
                End If

                If obj.PreviousButtonEnabled = True Then
                    tsbPrevious.Enabled = True
                    tsmPrevious.Enabled = True
                Else
                    tsbPrevious.Enabled = False
                    tsmPrevious.Enabled = False
                End If

                If obj.LastButtonEnabled = True Then
                    tsbLast.Enabled = True
                    tsmLast.Enabled = True
                    tsbNext.Enabled = True
                    tsmNext.Enabled = True
                Else
                    tsbNext.Enabled = False
                    tsmNext.Enabled = False
                    tsbLast.Enabled = False
                    tsmLast.Enabled = False
                End If
            Else
                tsbFirst.Enabled = False
                tsmFirst.Enabled = False
                tsbNext.Enabled = False
                tsmNext.Enabled = False
                tsbPrevious.Enabled = False
                tsmPrevious.Enabled = False
                tsbLast.Enabled = False
                tsmLast.Enabled = False
            End If
            'ADDED ON 20081030 END
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves settings to XDS
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveSettings()
        ' Writes each shared flag as "Y" or "N", the values the shared constructor tests for, then
        ' saves the window's form settings. The flags are shared, so the last frmShow to close
        ' decides what is stored.
        Dim strSave As String = ""
        If _booShowHistory = True Then
            strSave = "Y"
        Else
            strSave = "N"
        End If
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmShowHistory", strSave, "frmShowHistory", False)
        If _booShowApprove = True Then
            strSave = "Y"
        Else
            strSave = "N"
        End If
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmShowApprovers", strSave, "frmShowApprovers", False)
        If _booShowChange = True Then
            strSave = "Y"
        Else
            strSave = "N"
        End If
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmShowChangeLog", strSave, "frmShowChangeLog", False)
        QSSXDSProxy.UpdateSettings()
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    ''' <summary>
    ''' Loads settings from XDS, initializes the form with the user defined settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadSettings()
        ' The Finally clears _IsLoading even if setting a box throws, so the checkbox handlers are
        ' never left switched off.
        Try
            _IsLoading = True
            If _booShowHistory = True Then
                chkHistory.Checked = True
            Else
                chkHistory.Checked = False
            End If

            If _booShowApprove = True Then
                chkApprove.Checked = True
            Else
                chkApprove.Checked = False
            End If

            If _booShowChange = True Then
                chkChange.Checked = True
            Else
                chkChange.Checked = False
            End If

        Catch ex As Exception
        Finally
            _IsLoading = False
        End Try

        SaveCustomSettings.LoadFormSettings(Me, 970, 601, "")
    End Sub

    ''' <summary>
    ''' Builds the form caption/title
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BuildFormCaption()
        ' The caption joins the user's district number and the current district record's name.
        CoreRoutines.SetupFormCaption(Me, "Purchase Orders / Requisitions", UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
    End Sub
    ''' <summary>
    ''' Displays the passed message in the message area of the form window
    ''' </summary>
    ''' <param name="msg">Message to be displayed</param>
    ''' <remarks></remarks>
    Private Sub DisplayStatus(ByVal msg As String)
        ' Writes to this form's status strip, created in Form1_Load; the request methods pass an
        ' empty string to clear it.
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Handles displaying of records
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetDataRecords()
        ' Shows the wait window modeless and pumps messages once so it paints before the blocking
        ' requests start. Errors while showing it are ignored.
        frmWait.WaitMessage = "Reading records..."
        Try
            If Not frmWait.Visible Then
                frmWait.Show(Me)
            End If
        Catch ex As Exception

        End Try
        Application.DoEvents()

        ' These requests must stay in this order and run one at a time. Each waits until the
        ' previous one clears _IsProcessing, and all of them share _intRecordCount and the
        ' callback registration. All use the global proxy from EntryPoint.
        getSearchData(EntryPoint._MySocketProxy)
        getApprovalData(EntryPoint._MySocketProxy)
        getChangeData(EntryPoint._MySocketProxy)
        'ADDED ON 20081129 START
        'THIS CODE ADDED TO DISPLAY RQ NOTE IF ONE EXISTS FOR THE REQ

        CheckForNotes()

        ' A bold notes button means the server reported RQ notes for this requisition. If
        ' CheckForNotes returned before sending, the flag keeps its value from the previous fetch.
        If _booRQNotesExist = True Then
            tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
        'ADD END

        DisplayData()

        DisplayStatus("")
        Try
            frmWait.Close()
        Catch ex As Exception

        End Try
        ' Navigation state is refreshed last, so it matches the row the owner grid now has
        ' selected.
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Sets up toolbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SeupToolbar()
        ' Icons are fetched by name and converted to bitmaps. SetupMenuIcons reuses the same names
        ' for the matching menu items.
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsbNext.ToolTipText = "Next"
        tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbLast.ToolTipText = "Last"
        tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        'ADDED THESE BUTTONS ON 20081114
        tsbNotes.ToolTipText = "View Notes"
        tsbNotes.Image = TELTANORGlobal.GetTELTANORIcon("icoBOOK24").ToBitmap
        tsbAttachments.ToolTipText = "View Attachments"
        tsbAttachments.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap
    End Sub

    ''' <summary>
    ''' Sets up menu icons
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupMenuIcons()
        ' Sets the window icon and the menu item images and tooltips, matching the toolbar images
        ' by icon name.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsmFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsmNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsmPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsmLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
    End Sub

    ''' <summary>
    ''' Callback for every packet of a request while it is registered. It dispatches on command,
    ''' option and status: 01 starts a reply and resets its target, 02 carries fixed-width records,
    ''' and 03, 04 or any other status ends the reply. Each ending status removes both handlers and
    ''' clears _IsProcessing, which releases the waiting request method. Mid is 1-based, so every
    ''' position below counts from 1.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, _
                                      ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                                      ByVal strInfo As String, _
                                      ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        'Get the number of bytes returned
        Dim NumberBytes As Integer = CInt(MH.strRec_Size)
        'Get the number of records returned
        Dim NumberRecords As Integer = CInt(MH.strNum_Recs)
        Dim x As Integer
        Select Case MH.strCmd
            ' Command 03 carries the three routing-view replies, separated by option: 03 routing
            ' steps, 04 approvers and 05 change log, matching the options sent by getSearchData,
            ' getApprovalData and getChangeData.
            Case "03" 'Approval processing buyer inquiry displays
                Select Case MH.strOption
                    Case "03" 'Get routing data for the requisition
                        Select Case MH.strStatus
                            ' Start of a routing reply: clears the previous row's routing array
                            ' and header state, so moving to another row never mixes records.
                            Case "01"
                                _IsProcessing = True
                                _booHeaderReceived = False
                                _RoutingData = Nothing
                                _intRecordCount = -1
                                _booNoHistory = False
                            Case "02"
                                _IsProcessing = True
                                Dim intPos As Integer = 1, y As Integer
                                ' In the first data packet, the first 620-character slot is the
                                ' header: description 30, PO 6, date printed 10, times printed 2,
                                ' group ID 12, group description 30 and assigned-by 16, so 106
                                ' characters are used. Routing records follow, so the loop starts
                                ' at record 2. With NumberRecords 3, the steps are read at
                                ' positions 621 and 1241.
                                If _booHeaderReceived = False Then
                                    _ReqDescription = Mid(strInfo, 1, 30)
                                    _AssignedPO = Mid(strInfo, 31, 6)
                                    _DatePrinted = Mid(strInfo, 37, 10)
                                    _TimesPrinted = Mid(strInfo, 47, 2)
                                    _RountingGroupID = Mid(strInfo, 49, 12)
                                    _RountingGroupDesc = Mid(strInfo, 61, 30)
                                    _POAssignedBy = Mid(strInfo, 91, 16)
                                    _booHeaderReceived = True
                                    ' Skips the whole 620-character header slot, not just the 106
                                    ' characters that were read.
                                    intPos += 620
                                    If NumberRecords > 1 Then
                                        For y = 2 To NumberRecords
                                            _intRecordCount += 1
                                            ReDim Preserve _RoutingData(_intRecordCount)
                                            _RoutingData(_intRecordCount).SeriesValue = Mid(strInfo, intPos, 2)
                                            _RoutingData(_intRecordCount).SequenceValue = Mid(strInfo, intPos + 2, 2)
                                            _RoutingData(_intRecordCount).SuffixVaule = Mid(strInfo, intPos + 4, 2)
                                            _RoutingData(_intRecordCount).QueueName = Mid(strInfo, intPos + 6, 12)
                                            _RoutingData(_intRecordCount).ReferredQueueName = Mid(strInfo, intPos + 18, 12)
                                            _RoutingData(_intRecordCount).ApprovalUser = Mid(strInfo, intPos + 30, 16)
                                            _RoutingData(_intRecordCount).ReferredSequence = Mid(strInfo, intPos + 46, 2)
                                            _RoutingData(_intRecordCount).ApproveWaitingDate = Mid(strInfo, intPos + 48, 10)
                                            _RoutingData(_intRecordCount).ApproveWaitingTime = Mid(strInfo, intPos + 58, 8)
                                            _RoutingData(_intRecordCount).Status = Mid(strInfo, intPos + 66, 2)
                                            _RoutingData(_intRecordCount).NumberOfComments = Mid(strInfo, intPos + 68, 2)
                                            Try
                                                ' Comment lines are 50 characters each, starting 70
                                                ' characters into the record. A count of "02" fills
                                                ' Comments(0) and Comments(1) from offsets 70 and
                                                ' 120. The 500 characters before RuleField at offset
                                                ' 570 hold at most ten lines. A non-numeric count
                                                ' makes CInt throw, and the Catch skips only the
                                                ' comments.
                                                If CInt(_RoutingData(_intRecordCount).NumberOfComments) > 0 Then
                                                    ReDim _RoutingData(_intRecordCount).Comments(CInt(_RoutingData(_intRecordCount).NumberOfComments) - 1)
                                                    Dim i As Integer = 0
                                                    Dim intPositionOfCommentLine As Integer = intPos + 70
                                                    For i = 0 To CInt(_RoutingData(_intRecordCount).NumberOfComments) - 1
                                                        _RoutingData(_intRecordCount).Comments(i) = Mid(strInfo, intPositionOfCommentLine, 50)
                                                        intPositionOfCommentLine += 50
                                                    Next i
                                                End If
                                            Catch ex As Exception
                                            End Try
                                            ' RuleField sits at the same offset whatever the
                                            ' comment count, and the next record always starts 620
                                            ' characters later.
                                            _RoutingData(_intRecordCount).RuleField = Mid(strInfo, intPos + 570, 12)
                                            intPos += 620
                                        Next y
                                    End If
                                Else
                                    ' Later data packets carry only routing records, starting at
                                    ' position 1, and append after the records already held. For
                                    ' example, a second packet of 2 records after n records adds
                                    ' indexes n+1 and n+2, read from positions 1 and 621.
                                    For x = 1 To NumberRecords
                                        _intRecordCount += 1
                                        ReDim Preserve _RoutingData(_intRecordCount)
                                        _RoutingData(_intRecordCount).SeriesValue = Mid(strInfo, intPos, 2)
                                        _RoutingData(_intRecordCount).SequenceValue = Mid(strInfo, intPos + 2, 2)
                                        _RoutingData(_intRecordCount).SuffixVaule = Mid(strInfo, intPos + 4, 2)
                                        _RoutingData(_intRecordCount).QueueName = Mid(strInfo, intPos + 6, 12)
                                        _RoutingData(_intRecordCount).ReferredQueueName = Mid(strInfo, intPos + 18, 12)
                                        _RoutingData(_intRecordCount).ApprovalUser = Mid(strInfo, intPos + 30, 16)
                                        _RoutingData(_intRecordCount).ReferredSequence = Mid(strInfo, intPos + 46, 2)
                                        _RoutingData(_intRecordCount).ApproveWaitingDate = Mid(strInfo, intPos + 48, 10)
                                        _RoutingData(_intRecordCount).ApproveWaitingTime = Mid(strInfo, intPos + 58, 8)
                                        _RoutingData(_intRecordCount).Status = Mid(strInfo, intPos + 66, 2)
                                        _RoutingData(_intRecordCount).NumberOfComments = Mid(strInfo, intPos + 68, 2)
                                        If CInt(_RoutingData(_intRecordCount).NumberOfComments) > 0 Then
                                            ReDim _RoutingData(_intRecordCount).Comments(CInt(_RoutingData(_intRecordCount).NumberOfComments) - 1)
                                            Dim i As Integer = 0
                                            Dim intPositionOfCommentLine As Integer = intPos + 70
                                            For i = 0 To CInt(_RoutingData(_intRecordCount).NumberOfComments) - 1
                                                _RoutingData(_intRecordCount).Comments(i) = Mid(strInfo, intPositionOfCommentLine, 50)
                                                intPositionOfCommentLine += 50
                                            Next i
                                        End If
                                        _RoutingData(_intRecordCount).RuleField = Mid(strInfo, intPos + 570, 12)
                                        intPos += 620
                                    Next x
                                End If
                                ' Records that at least one data packet arrived; the routing end
                                ' packet checks it before reporting "No records were found."
                                _ResultsFound = True
                            Case "03"
                                If _ResultsFound = True Then
                                    DisplayStatus("")
                                Else
                                    MsgBox("No records were found.")
                                    DisplayStatus("")
                                End If
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                            Case "04" 'End of Transmission
                                'No data found to be returned
                                DisplayStatus("")
                                ' frmRQInspect callers get the quiet "No history available" line
                                ' through _booNoHistory; other callers see the server's text in a
                                ' message box.
                                If _CallingProgram = "frmRQInspect" Then
                                    _booNoHistory = True
                                Else
                                    MsgBox(strInfo)
                                End If
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                            Case Else
                                ' An unknown status still unregisters the handlers and releases
                                ' the waiting method, so the fetch continues with whatever data is
                                ' already stored.
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                    Case "04"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' Start of an approver reply: leaves a one-element array rather
                                ' than Nothing, so DisplayData can index element 0 before its
                                ' loop.
                                ReDim _ApprovalData(0)
                                _intRecordCount = -1
                            Case "02"
                                _IsProcessing = True
                                Dim intPosition As Integer, o As Integer
                                intPosition = 1
                                For o = 1 To NumberRecords
                                    _intRecordCount += 1
                                    ' Approver records are 148 characters apart, but only the
                                    ' first 98 are read: requisition 12, key 6 at +12, name 30 at
                                    ' +18, comment 50 at +48. The second record starts at position
                                    ' 149.
                                    ReDim Preserve _ApprovalData(_intRecordCount)
                                    _ApprovalData(_intRecordCount).RequisitionNumber = Mid(strInfo, intPosition, 12)
                                    _ApprovalData(_intRecordCount).SerSeqSufKey = Mid(strInfo, intPosition + 12, 6)
                                    _ApprovalData(_intRecordCount).ApprovalUserName = Mid(strInfo, intPosition + 18, 30)
                                    _ApprovalData(_intRecordCount).ApprovalUserComment = Mid(strInfo, intPosition + 48, 50)
                                    intPosition += 148
                                Next o
                                _ResultsFound = True
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                            Case "04" 'End of Transmission
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                    Case "05"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' Start of a change-log reply: the same one-element reset as for
                                ' approvers.
                                ReDim _ChangeData(0)
                                _intRecordCount = -1
                            Case "02"
                                _IsProcessing = True
                                Dim intPosition As Integer
                                intPosition = 1
                                For x = 1 To NumberRecords
                                    _intRecordCount += 1
                                    ReDim Preserve _ChangeData(_intRecordCount)
                                    ' Change records are 134 characters apart; only the
                                    ' 6-character key and the 78-character display line at +6 are
                                    ' read. Record 3 of a packet starts at 1 + 2 × 134 = 269.
                                    _ChangeData(_intRecordCount).SerSeqSufKey = Mid(strInfo, intPosition, 6)
                                    _ChangeData(_intRecordCount).DisplayLine = Mid(strInfo, intPosition + 6, 78)
                                    intPosition += 134
                                Next x
                                _ResultsFound = True
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                            Case "04" 'End of Transmission
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                End Select
            ' Command 06 option 01 answers CheckForNotes. Its data packet holds one Y flag per
            ' note type in characters 1 to 3, in the order PO, RQ, PM.
            Case "06"
                Select Case MH.strOption
                    Case "01"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' The start packet clears all three flags, so a requisition
                                ' without notes doesn't inherit the previous row's bold notes
                                ' button.
                                _booPONotesExist = False
                                _booRQNotesExist = False
                                _booPMNotesExist = False
                            Case "02"
                                If Mid(strInfo, 1, 1) = "Y" Then
                                    _booPONotesExist = True
                                End If
                                If Mid(strInfo, 2, 1) = "Y" Then
                                    _booRQNotesExist = True
                                End If
                                If Mid(strInfo, 3, 1) = "Y" Then
                                    _booPMNotesExist = True
                                End If
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                            Case "04"
                                DisplayStatus("")
                                ' A status 04 notes reply shows the server's text in a message
                                ' box; the title string is passed as given.
                                MsgBox(strInfo, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the labels and the list from stored data and sends nothing, so checkbox toggles
    ''' only redraw. Each visible routing row becomes a 500-character line with fields at fixed
    ''' columns roughly under lblHeadings. Its comment lines follow, then its approvers and
    ''' change-log lines when those options are on.
    ''' </summary>
    Private Sub DisplayData()
        Dim intPosition As Integer
        ' The requisition number shown comes from the same source the requests used.
        If _CallingProgram = "frmRQInspect" Then
            lblReqNo.Text = _CurrentReq.ReqNumber & "    " & _ReqDescription
        Else
            lblReqNo.Text = CType(Me.Owner, frmMain).QueueSelectedReq & "    " & _ReqDescription
        End If
        lblPONumber.Text = _AssignedPO
        lblPrinted.Text = _DatePrinted
        lblTimesPrinted.Text = _TimesPrinted

        lblAssignedBy.Text = _POAssignedBy

        'Display the assigned by or not
        If _POAssignedBy.Trim = "" Then
            ' The assigned-by value and its heading are hidden together when the value is blank.
            lblAssignedBy.Visible = False
            lblAssignedByHeader.Visible = False
        Else
            lblAssignedBy.Visible = True
            lblAssignedByHeader.Visible = True
        End If

        ' Trailing spaces are trimmed from both group parts so the four-space gap between them
        ' stays fixed.
        lblGroup.Text = _RountingGroupID.TrimEnd & "    " & _RountingGroupDesc.TrimEnd
        lblHeadings.Text = "Ser Seq Suf Queue                  Rule         User           Date        Time    Status"
        lstData.Items.Clear()
        'If no history is needed and the _booNoHistory see above is set to true then
        'send "no history available" to the list box and exit the code else
        'display the history from the approval tables (apvals)
        If _CallingProgram = "frmRQInspect" Then
            ' For frmRQInspect callers, an empty routing reply shows one placeholder line; other
            ' callers just get an empty list.
            If _booNoHistory Or IsNothing(_RoutingData) Then
                lstData.Items.Add("No history available")
                Exit Sub
            End If
        End If

        If IsNothing(_RoutingData) = False Then
            Try
                For intPosition = 0 To UBound(_RoutingData)
                    Dim strLine As String = ""
                    ' A Mid assignment never changes the string's length, so the line is first
                    ' padded to 500 spaces to give every column room. Each field then overwrites
                    ' at most its given width: ApprovalUser is 16 characters, but only its first
                    ' 12 are written at column 49.
                    strLine = strLine.PadRight(500, CChar(" "))
                    Dim booCanDisplay As Boolean = True
                    'If the history is unchecked and the record is a history record 
                    'then set the Boolean to false, else display the record
                    If _booShowHistory = False Then
                        ' Status "X" marks a history row. With history off, that row is skipped
                        ' along with its comments, approvers and change lines.
                        If _RoutingData(intPosition).Status.Trim = "X" Then
                            booCanDisplay = False
                        End If
                    End If
                    If booCanDisplay = True Then
                        Mid(strLine, 1, 2) = _RoutingData(intPosition).SeriesValue
                        Mid(strLine, 5, 2) = _RoutingData(intPosition).SequenceValue
                        Mid(strLine, 9, 2) = _RoutingData(intPosition).SuffixVaule
                        Mid(strLine, 13, 12) = _RoutingData(intPosition).QueueName
                        Mid(strLine, 36, 12) = _RoutingData(intPosition).RuleField
                        Mid(strLine, 49, 12) = _RoutingData(intPosition).ApprovalUser
                        Mid(strLine, 63, 10) = _RoutingData(intPosition).ApproveWaitingDate
                        Mid(strLine, 75, 8) = _RoutingData(intPosition).ApproveWaitingTime
                        Mid(strLine, 85, 2) = _RoutingData(intPosition).Status
                        lstData.Items.Add(strLine)
                        ' Each comment line is indented to column 5. The loop runs to
                        ' UBound(Comments), which is the count minus one as allocated during
                        ' parsing.
                        If CInt(_RoutingData(intPosition).NumberOfComments) > 0 Then
                            Dim y As Integer
                            For y = 0 To UBound(_RoutingData(intPosition).Comments)
                                strLine = ""
                                strLine = strLine.PadRight(500, CChar(" "))
                                Mid(strLine, 5, 50) = _RoutingData(intPosition).Comments(y)
                                lstData.Items.Add(strLine)
                            Next y
                        End If
                        If _booShowApprove = True Then
                            Try
                                Dim strKey As String
                                Dim booFoundApprover As Boolean = False
                                ' The key is series, sequence and suffix joined, the same
                                ' 6-character form stored in SerSeqSufKey.
                                strKey = _RoutingData(intPosition).SeriesValue & _RoutingData(intPosition).SequenceValue & _RoutingData(intPosition).SuffixVaule
                                'If there are no approvers for the requisition number do not display the approver lines
                                If _ApprovalData(0).SerSeqSufKey.Trim <> "" Then
                                    ' A row's approvers appear under one "Authorized Approvers:"
                                    ' heading, written only on the first match. Each approver line
                                    ' starts at column 3 and shows the name, or "name - comment"
                                    ' when there is a comment, padded to 100.
                                    For i As Integer = 0 To UBound(_ApprovalData)
                                        If strKey = _ApprovalData(i).SerSeqSufKey Then
                                            If booFoundApprover = False Then
                                                strLine = ""
                                                strLine = strLine.PadRight(500, CChar(" "))
                                                Mid(strLine, 2, 21) = "Authorized Approvers:"

                                                lstData.Items.Add(strLine)
                                                booFoundApprover = True

                                            End If
                                            strLine = ""
                                            strLine = strLine.PadRight(500, CChar(" "))
                                            If _ApprovalData(i).ApprovalUserComment.Trim = "" Then
                                                Mid(strLine, 3, 100) = _ApprovalData(i).ApprovalUserName.PadRight(100, CChar(" "))
                                            Else
                                                Mid(strLine, 3, 100) = (_ApprovalData(i).ApprovalUserName & " - " & _ApprovalData(i).ApprovalUserComment).PadRight(100, CChar(" "))
                                            End If
                                            lstData.Items.Add(strLine)
                                        End If
                                    Next
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                        If _booShowChange = True Then
                            Try
                                Dim strKey As String
                                ' Change lines use the same joined key and follow the row's
                                ' approver lines.
                                strKey = _RoutingData(intPosition).SeriesValue & _RoutingData(intPosition).SequenceValue & _RoutingData(intPosition).SuffixVaule
                                'If there are change logs for the requisition number display the change log lines
                                If _ChangeData(0).SerSeqSufKey.Trim <> "" Then
                                    For i As Integer = 0 To UBound(_ChangeData)
                                        If strKey = _ChangeData(i).SerSeqSufKey Then
                                            strLine = ""
                                            ' The change line goes out exactly as the server sent
                                            ' it, padded to 500 like the other lines.
                                            strLine = _ChangeData(i).DisplayLine.PadRight(500, CChar(" "))
                                            lstData.Items.Add(strLine)
                                        End If
                                    Next
                                End If
                            Catch ex As Exception

                            End Try
                        End If


                    End If
                Next intPosition

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Unregisters this form from the shared socket callback when a reply ends. Without this, the
    ''' next request's AddHandler would add a second subscription, and every packet would be parsed
    ''' twice.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Timeout path: removes each handler in its own Try so a failure in one doesn't skip the
    ''' other. It then clears _IsProcessing so the waiting request method returns and GetDataRecords
    ''' goes on with whatever arrived.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
        _IsProcessing = False
        DisplayStatus("Server timed out")
        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Used to populate the RoutingData structure
    ''' </summary>
    ''' <param name="SearchSocket"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Function getSearchData(ByRef SearchSocket As TELTANORSocketProxy) As String()
        ' Sends the routing request (command 03, option 03) and waits for its reply, which
        ' ProcessDatabaseReturn stores in _RoutingData and the header fields. m_Str is never
        ' filled, so the return value is Nothing, and callers read the form's fields instead.
        Dim m_Str As String() = Nothing
        Dim strout As String = ""
        Try
            ' The 68-character body holds 18 meaningful characters. For frmRQInspect they are
            ' district 2, year 2, requisition 6 and eight zeros; otherwise they are the owner's
            ' 18-character QueueSelectedSeqSuf. The rest stays spaces.
            strout = strout.PadRight(68, CChar(" "))
            If _CallingProgram = "frmRQInspect" Then
                Mid(strout, 1, 2) = _CurrentReq.District
                Mid(strout, 3, 2) = _CurrentReq.Year
                Mid(strout, 5, 6) = _CurrentReq.ReqNumber
                Mid(strout, 11, 8) = "00000000"
            Else
                Mid(strout, 1, 18) = CType(Me.Owner, frmMain).QueueSelectedSeqSuf
            End If

        Catch ex As Exception

        End Try
        ' Waits for any request still in flight, pumping messages so its handlers can run, then
        ' claims _IsProcessing for this one.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        ' Sets no caching and resets the shared callback's records before sending, so this reply
        ' starts clean.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")

        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = SearchSocket

        ' The task names are passed as given; all four requests here use the same task.
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        ' ProcessDatabaseReturn dispatches the reply packets on the command and option sent here
        ' ("03" and "03"); "00" and "N" are passed as given.
        Dim CmdInfo As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, _
                                                                                                       "03", _
                                                                                                       "03", _
                                                                                                       "00", _
                                                                                                       "N", _
                                                                                                       strout)

        With _SearchSocket

            .CommandInfo = CmdInfo

            .SendCommand(.TaskInfo, .CommandInfo)

        End With

        DisplayStatus("Query sent waiting for server..")

        ' Blocks here, pumping messages, until an ending status in ProcessDatabaseReturn or
        ' HandleTimeout clears _IsProcessing.
        While _IsProcessing
            Application.DoEvents()

        End While

        Return m_Str

    End Function

    ''' <summary>
    ''' Used to populate the ApprovalData structure
    ''' </summary>
    ''' <param name="SearchSocket"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Function getApprovalData(ByRef SearchSocket As TELTANORSocketProxy) As String()
        ' Approver request (command 03, option 04), with the same wait, register, send and wait
        ' sequence as getSearchData. The 30-character body is district 2, year 2 and requisition
        ' 6. District and year always come from the signed-in user, even for frmRQInspect callers.
        Dim m_Str As String() = Nothing
        Dim strout As String = ""
        Try
            strout = strout.PadRight(30, CChar(" "))
            Mid(strout, 1, 2) = UserDiNo
            Mid(strout, 3, 2) = UserYear
            If _CallingProgram = "frmRQInspect" Then
                Mid(strout, 5, 6) = _CurrentReq.ReqNumber
            Else
                Mid(strout, 5, 6) = CType(Me.Owner, frmMain).QueueSelectedReq
            End If

        Catch ex As Exception

        End Try
        ' Waits for the routing request to finish before reusing the shared counter and callback
        ' registration.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")

        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = SearchSocket

        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim CmdInfo As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, _
                                                                                                       "03", _
                                                                                                       "04", _
                                                                                                       "00", _
                                                                                                       "N", _
                                                                                                       strout)

        With _SearchSocket

            .CommandInfo = CmdInfo

            .SendCommand(.TaskInfo, .CommandInfo)

        End With

        DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            Application.DoEvents()

        End While

        Return m_Str

    End Function
    ''' <summary>
    ''' Used to populate the ChangeData structure
    ''' </summary>
    ''' <param name="SearchSocket"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Function getChangeData(ByRef SearchSocket As TELTANORSocketProxy) As String()
        ' Change-log request (command 03, option 05), with the same body layout and sequence as
        ' getApprovalData; the reply fills _ChangeData.
        Dim m_Str As String() = Nothing
        Dim strout As String = ""
        Try
            strout = strout.PadRight(30, CChar(" "))
            Mid(strout, 1, 2) = UserDiNo
            Mid(strout, 3, 2) = UserYear
            If _CallingProgram = "frmRQInspect" Then
                Mid(strout, 5, 6) = _CurrentReq.ReqNumber
            Else
                Mid(strout, 5, 6) = CType(Me.Owner, frmMain).QueueSelectedReq
            End If

        Catch ex As Exception

        End Try
        ' Waits for the approver request to finish before this one claims _IsProcessing.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")

        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = SearchSocket

        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim CmdInfo As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, _
                                                                                                       "03", _
                                                                                                       "05", _
                                                                                                       "00", _
                                                                                                       "N", _
                                                                                                       strout)

        With _SearchSocket

            .CommandInfo = CmdInfo

            .SendCommand(.TaskInfo, .CommandInfo)

        End With

        DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            Application.DoEvents()

        End While

        Return m_Str

    End Function

    ''' <summary>
    ''' Asks the server (command 06, option 01) which note types exist. The answer lands in the
    ''' three notes flags, not in the return value, which is Nothing after a request or "" when the
    ''' district is not numeric. In that early case nothing is sent and the flags keep their
    ''' previous values.
    ''' </summary>
    Private Function CheckForNotes() As String
        Dim strRet As String = Nothing
        Dim strInput As String = ""
        Try
            Dim strNotesRequisition As String = ""
            Dim strNotesDistrict As String = ""
            Dim strNotesYear As String = ""
            If _CallingProgram = "frmRQInspect" Then
                strNotesDistrict = _CurrentReq.District
                strNotesYear = _CurrentReq.Year
                strNotesRequisition = _CurrentReq.ReqNumber
            Else
                strNotesDistrict = TELTANORClass.UserDiNo
                strNotesYear = TELTANORClass.UserYear
                strNotesRequisition = CType(Me.Owner, frmMain).QueueSelectedReq
            End If

            ' The 84-character body has three 24-character slots, each a 4-character type followed
            ' by a 20-character key: PO at 5, RQ at 29, PM at 53. Only the RQ slot carries the
            ' requisition; the PO and PM keys are six zeros followed by spaces.
            strInput = strInput.PadRight(84, CChar(" "))
            Dim intDistrict As Integer
            ' A non-numeric district ends the method here, before the wait and the send.
            If Integer.TryParse(strNotesDistrict, intDistrict) = False Then
                Return ""
            Else
                Mid(strInput, 1, 2) = TELTANORNetBase.CoreRoutines.GetFixedLengthString(intDistrict, 2, "0"c, False)
            End If

            Dim intYear As Integer
            ' A non-numeric year is not rejected: TryParse leaves 0, which is formatted into the
            ' two-character year field.
            Integer.TryParse(strNotesYear, intYear)

            Mid(strInput, 3, 2) = TELTANORNetBase.CoreRoutines.GetFixedLengthString(intYear, 2, "0"c, False)
            Mid(strInput, 5, 4) = "PO  "
            Mid(strInput, 9, 20) = "000000"
            Mid(strInput, 29, 4) = "RQ  "
            ' A requisition shorter than 6 characters is left-padded with zeros, so "1234" becomes
            ' "001234"; the rest of the 20-character key stays spaces.
            Mid(strInput, 33, 20) = strNotesRequisition.PadLeft(6, "0"c)
            Mid(strInput, 53, 4) = "PM  "
            Mid(strInput, 57, 20) = "000000"
        Catch ex As Exception

        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False


        DisplayStatus("Registering Callback Delegate..")


        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout


        DisplayStatus("Sending query to server..")

        ' Uses the global proxy directly, where the other three request methods take it as a
        ' parameter.
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim CmdInfo As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, _
                                                                                                       "06", _
                                                                                                        "01", _
                                                                                                        "00", _
                                                                                                        "N", _
                                                                                                        strInput)
        With _SearchSocket
            .CommandInfo = CmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")
        ' Same blocking wait as the other requests; the flags are set by the time it ends, unless
        ' the server timed out.
        While _IsProcessing
            Application.DoEvents()
        End While
        Return strRet
    End Function
#End Region

End Class
