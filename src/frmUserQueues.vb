' Shows the requisitions waiting in one chosen user's queue. On load, the form builds a fixed
' fifteen-column grid and restores the saved form and grid layout. It then asks the server for the
' users and fills the originator combo from the reply. Picking a user sends a queue request; the
' reply's fixed-width records are parsed into _holdQueueResults, and LoadGrid copies them into the
' grid. Each request sets _IsProcessing, registers its reply handler and HandleTimeout, sends
' through the socket proxy, and pumps messages until a handler clears the flag, so only one
' request is outstanding at a time.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORNetPOReqLookup.modGeneral
Public Class frmUserQueues

    Private _XDSBusy As Boolean = False
    Private WithEvents _XDSCB As New MyXDSCallBack
    ''' <summary>
    ''' Shared, so every instance of the form uses the same reference; each request assigns it the
    ''' proxy again right before sending, rather than relying on an earlier assignment.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy

    ''' <summary>
    ''' Highest index written into _holdQueueResults; it is incremented before each ReDim, and the
    ''' "01" reply status sets it to -1 so the next parsed record lands at index 0.
    ''' </summary>
    Private _intRecordCount As Integer = 0

    ''' <summary>
    ''' True from construction until the end of Form1_Load, so the selection changes made while the
    ''' combo is bound and positioned do not start a queue request.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    ''' <summary>
    ''' Backs the originator combo; its Value and Description columns are created by
    ''' ProcessGetUserRecords, not here.
    ''' </summary>
    Private _UserDataSet As New DataTable("UserDataSet")
    ''' <summary>
    ''' Parsed queue records for the selected user; LoadGrid does nothing while this is Nothing.
    ''' </summary>
    Private _holdQueueResults() As modGlobal.QueueLayout = Nothing

    ''' <summary>
    ''' Grid column indexes, which must follow the order of Columns.Add in FormatMainGrid: for
    ''' example CAmount is 3 because "Amount" is the fourth column added. Reordering the adds
    ''' without renumbering these would write values under the wrong headers.
    ''' </summary>
    Private Const CSeries As Integer = 0
    Private Const CReqNumber As Integer = 1
    Private Const CVendorName As Integer = 2
    Private Const CAmount As Integer = 3
    Private Const CDateAdded As Integer = 4
    Private Const CDeliveryDate As Integer = 5
    Private Const CSubmittedUser As Integer = 6
    Private Const CSiteCode As Integer = 7
    Private Const CCommodity As Integer = 8
    Private Const CPOAssignFlag As Integer = 9
    Private Const CNotesPresent As Integer = 10
    Private Const CQueueSeqNo As Integer = 11
    Private Const CRoutingSeqSuf As Integer = 12
    Private Const CReferredFlag As Integer = 13
    Private Const CNotes As Integer = 14

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        ' Set before Load runs so nothing triggered during form creation fetches a queue.
        _InitialLoad = True
    End Sub

    ''' <summary>
    ''' Persists the window and grid layout; the grid key here must match the key FormatMainGrid
    ''' loads with.
    ''' </summary>
    Private Sub frmUserQueues_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'save grid settings
        SaveSettings()
    End Sub

    ''' <summary>
    ''' The grid columns are built before the settings load, and PopulateUserCombo blocks until the
    ''' user list reply arrives. _InitialLoad is only cleared at the end, so later choices in the
    ''' combo fetch queues.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _InitialLoad = True
        ' Closes any progress display before the form sets itself up.
        TELTANORGlobal.CloseProgress()
        'do whatever
        SetupIcons()
        FormatMainGrid()
        LoadSettings()
        TELTANORStatusStripManager.SetUpStatusStrips(Me, True, True, True, True, False, True, True, True, True, TELTANORStatusStripMode.Normal, DATA_FORM_MODE.NONE)
        'get all the users
        PopulateUserCombo()
        BuildFormCaption()
        _InitialLoad = False
    End Sub

    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click, mnuExit.Click
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, mnuPrint.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub tsbGridOutput_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbGridOutput.Click, mnuGridOutput.Click
        'grid output
        grdMain.OutputGrid()
    End Sub

    ''' <summary>
    ''' Fetches and shows the queue for the newly selected originator, replacing the grid contents.
    ''' </summary>
    Private Sub cboOriginator_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOriginator.SelectedIndexChanged
        Try
            If _InitialLoad = True Then
                Exit Sub
            End If
            ' GetQueueData pumps messages with DoEvents while it waits, so the form is disabled to
            ' keep clicks and further combo changes from starting a second request mid-wait.
            Me.Enabled = False
            'cear the grid
            grdMain.Rows.Clear()
            'get the queue for the user
            GetQueueData()
            'load the grid
            LoadGrid()
        Catch ex As Exception
        Finally
            ' Runs even when the fetch or the grid load throws; those exceptions are swallowed, so
            ' the form is always re-enabled.
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Blocks on GetUserRecords, whose reply handler fills _UserDataSet, then sorts the table's
    ''' view and binds it to the combo.
    ''' </summary>
    Private Sub PopulateUserCombo()
        GetUserRecords()
        Dim strKeyField As String = ""
        Dim strSortOrder As String = ""
        Dim strSortString As String = ""
        'sort by the Description field
        strKeyField = "Description"
        strSortOrder = " ASC"
        ' Format yields "Description  ASC"; the blank row's Description is a single space, so it
        ' sorts ahead of the user entries and ends up at index 0. If the column does not exist
        ' because no reply built it, the sort error is swallowed.
        strSortString = "{0} {1}"
        Try
            'sort by the key field
            _UserDataSet.DefaultView.Sort = String.Format(strSortString, strKeyField, strSortOrder)
        Catch ex As Exception
        End Try
        With cboOriginator
            .Clear()
            'set the data source
            .DataSource = _UserDataSet
            .ValueMember = "Value"
            .DisplayMember = "Description"
            'select the first row
            Try
                ' Selects the blank entry without fetching, because _InitialLoad is still True;
                ' the Try absorbs the error raised when the list is empty.
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub SaveSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
        ' Saves under "frmUserQueuesGrid", the same key FormatMainGrid loads from.
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmUserQueuesGrid")
    End Sub

    Private Sub LoadSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 1041, 522, "")
    End Sub

    ''' <summary>
    ''' Caption combines UserDiNo with the current district record's name.
    ''' </summary>
    Private Sub BuildFormCaption()
        'sets up the form caption
        CoreRoutines.SetupFormCaption(Me, _
                          "Purchase Orders / Requisitions", _
                          TELTANORClass.UserDiNo & " - " & modGlobal.CurrentDistRecord.Name, _
                          "TELTANOR/OASIS")
    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        'shows status messages
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Menu items and toolbar buttons get matching icons and tooltips because each pair is routed
    ''' to the same Click handler.
    ''' </summary>
    Private Sub SetupIcons()
        'configures icons
        'menuconfig
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        mnuGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap()
        'toolbar config
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        tsbGridOutput.ToolTipText = "Grid Output - Shift + F11 "
        tsbGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap()
    End Sub

    ''' <summary>
    ''' Appends one grid row per array element and addresses it by the array index. The values only
    ''' line up if the grid is empty on entry, which the combo handler ensures by clearing the rows
    ''' first.
    ''' </summary>
    Private Sub LoadGrid()
        Dim intLoadPtr As Integer = -1
        Try
            'grab the data and throw it into the gridview
            If Not IsNothing(_holdQueueResults) Then
                Dim intUpperBnd As Integer = UBound(_holdQueueResults)
                ' If one element throws, for example because a field is Nothing and Trim fails,
                ' the inner Try leaves that row partly filled and continues with the next element.
                For intLoadPtr = 0 To intUpperBnd
                    'add 1 row then use intloadptr to set row values
                    Try
                        'add a row
                        grdMain.AddRow()
                        'series
                        grdMain.SetCellValue(CSeries, intLoadPtr, _holdQueueResults(intLoadPtr).Series.Trim())
                        'req #
                        grdMain.SetCellValue(CReqNumber, intLoadPtr, _holdQueueResults(intLoadPtr).ReqNumber.Trim())
                        'vendor
                        grdMain.SetCellValue(CVendorName, intLoadPtr, _holdQueueResults(intLoadPtr).VendorName.Trim())
                        'amount
                        grdMain.SetCellValue(CAmount, intLoadPtr, _holdQueueResults(intLoadPtr).Amount.Trim())
                        'date added
                        grdMain.SetCellValue(CDateAdded, intLoadPtr, _holdQueueResults(intLoadPtr).DateAdded.Trim())
                        'delivery date
                        grdMain.SetCellValue(CDeliveryDate, intLoadPtr, _holdQueueResults(intLoadPtr).DeliveryDate.Trim())
                        'submitted user
                        grdMain.SetCellValue(CSubmittedUser, intLoadPtr, _holdQueueResults(intLoadPtr).SubmittedUser.Trim())
                        'sitecode
                        grdMain.SetCellValue(CSiteCode, intLoadPtr, _holdQueueResults(intLoadPtr).SiteCode.Trim())
                        'commodity
                        grdMain.SetCellValue(CCommodity, intLoadPtr, _holdQueueResults(intLoadPtr).Commodity.Trim())
                        'po assign flag
                        grdMain.SetCellValue(CPOAssignFlag, intLoadPtr, _holdQueueResults(intLoadPtr).POAssignFlag.Trim())
                        'notes present flag
                        grdMain.SetCellValue(CNotesPresent, intLoadPtr, _holdQueueResults(intLoadPtr).NotesPresent.Trim())
                        'queue seq no
                        grdMain.SetCellValue(CQueueSeqNo, intLoadPtr, _holdQueueResults(intLoadPtr).QueueSeqNo.Trim())
                        'routing seq suf
                        grdMain.SetCellValue(CRoutingSeqSuf, intLoadPtr, _holdQueueResults(intLoadPtr).RoutingSeqSuf.Trim())
                        'referred flag
                        grdMain.SetCellValue(CReferredFlag, intLoadPtr, _holdQueueResults(intLoadPtr).ReferredFlag.Trim())
                        'check if the user must change on refer
                        If frmMain._UsersecRQRQMG.MustChangeOnRefer = True Then
                            ' The special note is written only when the user's security setting
                            ' and the record's ReferedBackMode are both true; otherwise the Notes
                            ' cell stays empty.
                            If _holdQueueResults(intLoadPtr).ReferedBackMode = True Then
                                'enter a note
                                grdMain.SetCellValue(CNotes, intLoadPtr, "Must change or approve with note.")
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
                'sort by req #
                Try
                    ' Sorting happens once after all rows are in, then the grid moves to the first
                    ' row.
                    grdMain.SortByColumn(CReqNumber, SortOrder.None)
                    'go to the first row
                    grdMain.GoToRow(0)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Creates the columns in the order the C* index constants expect. Every column is read-only
    ''' even though the grid is marked editable. Key and RefFlag are hidden but still carry values
    ''' written by LoadGrid.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            'add columns
            .Columns.Add("Se", "Se")
            .Columns("Se").HeaderText = "Se"
            .Columns("Se").Width = 25
            .Columns("Se").ReadOnly = True
            .Columns("Se").Visible = True
            .Columns("Se").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Se").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'req #
            .Columns.Add("Req#", "Req#")
            .Columns("Req#").HeaderText = "Req#"
            .Columns("Req#").Width = 50
            .Columns("Req#").ReadOnly = True
            .Columns("Req#").Visible = True
            .Columns("Req#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Req#").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'vendor
            .Columns.Add("Vendor", "Vendor")
            .Columns("Vendor").HeaderText = "Vendor"
            .Columns("Vendor").Width = 210
            .Columns("Vendor").ReadOnly = True
            .Columns("Vendor").Visible = True
            .Columns("Vendor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Vendor").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'amount
            .Columns.Add("Amount", "Amount")
            .Columns("Amount").HeaderText = "Amount"
            .Columns("Amount").Width = 70
            .Columns("Amount").ReadOnly = True
            .Columns("Amount").Visible = True
            .Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'date added
            .Columns.Add("Date Added", "Date Added")
            .Columns("Date Added").HeaderText = "Date Added"
            .Columns("Date Added").Width = 70
            .Columns("Date Added").ReadOnly = True
            .Columns("Date Added").Visible = True
            .Columns("Date Added").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Date Added").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'delivery date
            .Columns.Add("Del By", "Del By")
            .Columns("Del By").HeaderText = "Del By"
            .Columns("Del By").Width = 70
            .Columns("Del By").ReadOnly = True
            .Columns("Del By").Visible = True
            .Columns("Del By").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Del By").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'submitted user
            .Columns.Add("Subt By", "Subt By")
            .Columns("Subt By").HeaderText = "Subt By"
            .Columns("Subt By").Width = 64
            .Columns("Subt By").ReadOnly = True
            .Columns("Subt By").Visible = True
            .Columns("Subt By").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Subt By").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'sitecode
            .Columns.Add("Site", "Site")
            .Columns("Site").HeaderText = "Site"
            .Columns("Site").Width = 40
            .Columns("Site").ReadOnly = True
            .Columns("Site").Visible = True
            .Columns("Site").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Site").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'commodity
            .Columns.Add("Commodity", "Commodity")
            .Columns("Commodity").HeaderText = "Commodity"
            .Columns("Commodity").Width = 63
            .Columns("Commodity").ReadOnly = True
            .Columns("Commodity").Visible = True
            .Columns("Commodity").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Commodity").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'po assign flag
            .Columns.Add("PO", "PO")
            .Columns("PO").HeaderText = "PO"
            .Columns("PO").Width = 25
            .Columns("PO").ReadOnly = True
            .Columns("PO").Visible = True
            .Columns("PO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("PO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'notes present flag
            .Columns.Add("NT", "NT")
            .Columns("NT").HeaderText = "NT"
            .Columns("NT").Width = 25
            .Columns("NT").ReadOnly = True
            .Columns("NT").Visible = True
            .Columns("NT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("NT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'queue seq no
            .Columns.Add("Q#", "Q#")
            .Columns("Q#").HeaderText = "Q#"
            .Columns("Q#").Width = 25
            .Columns("Q#").ReadOnly = True
            .Columns("Q#").Visible = True
            .Columns("Q#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Q#").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'routing seq suf (full routing seq)
            .Columns.Add("Key", "Key")
            .Columns("Key").HeaderText = "Key"
            .Columns("Key").Width = 25
            .Columns("Key").ReadOnly = True
            .Columns("Key").Visible = False
            .Columns("Key").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Key").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'referred flag
            .Columns.Add("RefFlag", "RefFlag")
            .Columns("RefFlag").HeaderText = "RefFlag"
            .Columns("RefFlag").Width = 25
            .Columns("RefFlag").ReadOnly = True
            .Columns("RefFlag").Visible = False
            .Columns("RefFlag").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("RefFlag").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'notes flag for users who must change on refer
            .Columns.Add("Notes", "Notes")
            .Columns("Notes").HeaderText = "Special Notes"
            .Columns("Notes").Width = 200
            .Columns("Notes").ReadOnly = True
            'only show if the must change on refer field is on
            If frmMain._UsersecRQRQMG.MustChangeOnRefer = True Then
                .Columns("Notes").Visible = True
            Else
                .Columns("Notes").Visible = False
            End If
            .Columns("Notes").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Notes").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
        'load any grid settings
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmUserQueuesGrid")
    End Sub

    ''' <summary>
    ''' Sends command "03" option "01" and blocks until ProcessGetQueueData or HandleTimeout clears
    ''' _IsProcessing. The parsed records end up in _holdQueueResults; the returned string is always
    ''' empty.
    ''' </summary>
    Protected Friend Function GetQueueData() As String
        Dim strInfo As String
        '1: user diNo
        '3  user year
        '5: originator
        Try
            ' A blank selection, such as the leading space row, returns without sending anything.
            ' A Nothing SelectedValue throws on ToString and takes the same exit through the
            ' Catch.
            If cboOriginator.SelectedValue.ToString().Trim() = "" Then
                GetQueueData = ""
                Exit Function
            End If
        Catch ex As Exception
            GetQueueData = ""
            Exit Function
        End Try
        'build data
        strInfo = ""
        Try
            'di, year
            strInfo = strInfo.PadRight(120, " ")
            Mid(strInfo, 1, 2) = TELTANORClass.UserDiNo
            Mid(strInfo, 3, 2) = TELTANORClass.UserYear
            Mid(strInfo, 5, 8) = cboOriginator.SelectedValue.ToString().PadRight(8, " ")
        Catch ex As Exception
        End Try

        ' Waits for any earlier request to finish before taking the flag, because both requests
        ' share the same callback object and proxy.
        Do While _IsProcessing 'wait if processing already
            Application.DoEvents()
        Loop

        'mark as processing
        _IsProcessing = True
        ' With no caching, each reply packet is raised through NotifyProcessCommand and parsed as
        ' it arrives, instead of being collected for one final event.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        'register delegates
        DisplayStatus("Registering Callback Delegate..")
        'data received delegate
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetQueueData
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Command "03" option "01" is the pair ProcessGetQueueData checks in the reply header
        ' before parsing.
        Dim CI As New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "01", "00", "N", strInfo)
        With _SearchSocket
            .CommandInfo = CI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        ' Returns once a reply status other than "02" arrives or the timeout handler runs; both
        ' clear the flag.
        Do While _IsProcessing 'wait if processing already
            Application.DoEvents()
        Loop

        'done processing
        'unreg
        Try : RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetQueueData : Catch ex As Exception : End Try
        Try : RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout : Catch ex As Exception : End Try
        DisplayStatus("")
        Return ""
    End Function

    ''' <summary>
    ''' Parses fixed-width queue records, which start 273 characters apart. For example, the second
    ''' record starts at 274, so its vendor name is read from 355 through 384 and its amount from
    ''' 385 through 398.
    ''' </summary>
    Private Sub ProcessGetQueueData(ByVal sender As Object, _
                                     ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                                     ByVal strInfo As String, _
                                     ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        'process the queue records
        Dim i As Integer = 1    'init string processing counter
        Dim intRecSize As Integer
        Dim intNumberOfRecs As Integer
        Dim strError As String

        ' Messages for any other command or option are ignored entirely.
        If MH.strCmd = "03" And MH.strOption = "01" Then
            intRecSize = CInt(MH.strRec_Size)
            intNumberOfRecs = CInt(MH.strNum_Recs)
            strError = MH.strStatus
            Select Case strError
                ' No records for this user: the held results are dropped and the count reset so a
                ' later fill starts at index 0.
                Case "01"
                    'no information returned
                    _IsProcessing = True
                    _holdQueueResults = Nothing
                    _intRecordCount = -1    'reset to -1
                    Exit Sub
                ' "More to come": records are appended and the flag stays set so the wait loop
                ' keeps pumping for the next packet.
                Case "02"    'more to come
                    _IsProcessing = True
                    If intNumberOfRecs > 0 Then
                        i = 1  'reset string processing pointer
                        For intX As Integer = 1 To intNumberOfRecs
                            _intRecordCount += 1
                            ' Grows the array by one element per record, keeping what earlier
                            ' packets added.
                            ReDim Preserve _holdQueueResults(0 To _intRecordCount)
                            '1 - 006    req #
                            _holdQueueResults(_intRecordCount).ReqNumber = Mid(strInfo, i, 6)
                            '7 - 030    req alt names (two lines)
                            _holdQueueResults(_intRecordCount).ReqDescription = Mid(strInfo, i + 6, 30)
                            'date added
                            _holdQueueResults(_intRecordCount).DateAdded = Mid(strInfo, i + 36, 10)
                            'series
                            _holdQueueResults(_intRecordCount).Series = Mid(strInfo, i + 46, 2)
                            'key..routing seq suf
                            _holdQueueResults(_intRecordCount).QueueKey = Mid(strInfo, i + 48, 12)
                            'queue seq no
                            _holdQueueResults(_intRecordCount).QueueSeqNo = Mid(strInfo, i + 60, 2)
                            'routing seq suf (same as (key) above.. to send back to server)
                            _holdQueueResults(_intRecordCount).RoutingSeqSuf = Mid(strInfo, i + 62, 18)
                            'referred flag
                            _holdQueueResults(_intRecordCount).ReferredFlag = Mid(strInfo, i + 80, 1)
                            'vendor name
                            _holdQueueResults(_intRecordCount).VendorName = Mid(strInfo, i + 81, 30)
                            'amount
                            _holdQueueResults(_intRecordCount).Amount = Mid(strInfo, i + 111, 14)
                            'submitted user
                            _holdQueueResults(_intRecordCount).SubmittedUser = Mid(strInfo, i + 125, 8)
                            'group from
                            _holdQueueResults(_intRecordCount).SubmittedGroup = Mid(strInfo, i + 133, 12)
                            'requisitions notes present
                            _holdQueueResults(_intRecordCount).NotesPresent = Mid(strInfo, i + 145, 1)
                            'PO assiagn flag
                            _holdQueueResults(_intRecordCount).POAssignFlag = Mid(strInfo, i + 146, 1)
                            'delivery date
                            _holdQueueResults(_intRecordCount).DeliveryDate = Mid(strInfo, i + 147, 10)
                            'site code
                            _holdQueueResults(_intRecordCount).SiteCode = Mid(strInfo, i + 157, 4)
                            'commodity
                            _holdQueueResults(_intRecordCount).Commodity = Mid(strInfo, i + 161, 12)
                            'referedbackmode flag
                            If Mid(strInfo, i + 173, 1) = "Y" Then
                                _holdQueueResults(_intRecordCount).ReferedBackMode = True
                            Else
                                _holdQueueResults(_intRecordCount).ReferedBackMode = False
                            End If
                            'next
                            i += 273
                        Next
                    End If
                ' Timeout, error and any other status all clear the flag, which releases the wait
                ' loop in GetQueueData.
                Case "03"
                    'timeout
                    DisplayStatus("")
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    'error
                    DisplayStatus("")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    DisplayStatus("")
                    _IsProcessing = False
                    'all records recieved/ etc..
                    Exit Sub
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sends command "02" option "05" with a 22-character header holding only UserDiNo at 1-2, and
    ''' blocks until ProcessGetUserRecords or HandleTimeout clears the flag. The users reach the
    ''' caller through _UserDataSet, not through the returned array.
    ''' </summary>
    Protected Friend Function GetUserRecords() As String()
        Dim arrReturn() As String = Nothing
        Dim strInfo As String = ""
        'set header fields
        'format header info
        Try
            'di
            strInfo = strInfo.PadRight(22, " ")
            Mid(strInfo, 1, 2) = TELTANORClass.UserDiNo
        Catch ex As Exception
        End Try
        Do While _IsProcessing 'wait if processing already
            Application.DoEvents()
        Loop
        'mark as processing
        _IsProcessing = True
        ' Records are cached, so ProcessGetUserRecords runs once on NotifyReceiveComplete and
        ' reads the whole collected set.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        'data received delegate
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetUserRecords
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending update to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLRQCM", "GENERAL")
        Dim CI As New ServerCommandInfo(_SearchSocket.TaskInfo, "02", "05", "00", "N", strInfo)
        With _SearchSocket
            .CommandInfo = CI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Getting users for district...")

        Do While _IsProcessing 'wait if processing already
            Application.DoEvents()
        Loop

        'done processing
        'unreg
        Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetUserRecords : Catch ex As Exception : End Try
        Try : RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout : Catch ex As Exception : End Try
        DisplayStatus("")
        Return arrReturn
    End Function

    ''' <summary>
    ''' Turns each user record into a combo row: Value is characters 3-18 trimmed, and Description
    ''' is that value, " - ", then characters 19-48 trimmed. For example, "ABC" with name "Buyer
    ''' One" gives Description "ABC - Buyer One".
    ''' </summary>
    Private Sub ProcessGetUserRecords(ByVal sender As Object, _
                              ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                              ByVal strInfo As String, _
                              ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        'process the user records
        If MH.strCmd = "02" And MH.strOption = "05" Then
            Try
                ' Clear removes rows only; the Columns.Add calls that follow throw once the
                ' columns already exist, and the Catch absorbs that.
                _UserDataSet.Clear()
                _UserDataSet.Columns.Add("Value", Type.GetType("System.String"))
                _UserDataSet.Columns.Add("Description", Type.GetType("System.String"))
                Dim dr As DataRow
                'add a "" column
                dr = _UserDataSet.NewRow()
                dr.Item("Value") = " "
                dr.Item("Description") = " "
                _UserDataSet.Rows.Add(dr)
            Catch ex As Exception
            End Try
            Dim arrReceived() As String
            Dim arrToProcess() As String
            arrReceived = EntryPoint._SCB.Records
            ' An empty first slot means nothing was received: the flag is cleared and the table
            ' keeps only the blank row.
            If arrReceived(LBound(arrReceived)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            Else
                ' Cuts the cached buffers into records of the size stated in the reply header.
                arrToProcess = modGlobal.SplitRecords(arrReceived, CInt(MH.strRec_Size)) 'all the records asked for..
                Try
                    Select Case MH.strStatus
                        ' Only status "03" adds users; "04" and "05" add none but still fall
                        ' through to clear the flag.
                        Case "03"
                            'populate data into the combobox
                            Dim intCnt As Integer
                            Dim dr As DataRow
                            For intCnt = 0 To UBound(arrToProcess)
                                dr = _UserDataSet.NewRow()
                                dr.Item("Value") = Mid(arrToProcess(intCnt), 3, 16).Trim()
                                dr.Item("Description") = Mid(arrToProcess(intCnt), 3, 16).Trim() & " - " & Mid(arrToProcess(intCnt), 19, 30).Trim()
                                _UserDataSet.Rows.Add(dr)
                            Next
                        Case "04", "05"
                            'more to come / send next
                            'end of recs
                    End Select
                Catch ex As Exception
                End Try
                ' Cleared for every status that reaches here, ending the wait in GetUserRecords
                ' whether or not rows were added.
                _IsProcessing = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches every handler either request may have attached and clears the flag so whichever
    ''' wait loop is running returns. The previous results stay as they were.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        'on timeout
        Try : RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetQueueData : Catch ex As Exception : End Try
        Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetUserRecords : Catch ex As Exception : End Try
        Try : RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout : Catch ex As Exception : End Try
        _IsProcessing = False
        Try : TELTANORGlobal.CloseProgress() : Catch ex As Exception : End Try
    End Sub

End Class
