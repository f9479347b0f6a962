' Lists a change order's previously printed PO change records and lets the user clear their print
' dates. On load, FormatGrid builds seven columns, then LoadData calls ResetPrintDate(False),
' which sends a query over the shared socket; ProcessResetPrintDate parses the fixed-width reply
' records into _ResetPrintData, and LoadData turns each record into one grid row. The reset action
' sends the same request with an update flag, and on success raises PrintDateReset and closes the
' form. Each request claims the shared _IsProcessing flag and pumps messages until the callback or
' the timeout handler clears it.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Drawing.Printing
Public Class frmChangeResetPrint

    ''' <summary>
    ''' Raised only from mnuReset_Click, and only after the server has reported success for the
    ''' reset request.
    ''' </summary>
    Public Event PrintDateReset()
    ''' <summary>
    ''' One parsed reply record; every field is a substring of the fixed-width reply. Description is
    ''' given four 30-character lines (indices 0 to 3) in ProcessResetPrintDate, and LoadData reads
    ''' all four.
    ''' </summary>
    Friend Structure ResetData
        Dim Year As String
        Dim SeqNum As String
        Dim ChangeDate As String
        Dim DatePrinted As String
        Dim VECONo As String
        Dim TypeCode As String
        Dim TypeCodeDesc As String
        Dim UserName As String
        Dim Description() As String
    End Structure

    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE
    Private _IsDirty As Boolean = False
    Private _HatchColor As System.Drawing.Color
    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    Private Shared _SearchSocket As TELTANORNetBase.TELTANORSocketProxy
    Private _tslEmployee As System.Windows.Forms.ToolStripStatusLabel
    Private _InitialLoad As Boolean = False
    ''' <summary>
    ''' The constructor replaces this with the caller's change order; its District, Year and
    ''' PONumber form the request key, and its PO and requisition numbers are painted in the status
    ''' panel.
    ''' </summary>
    Private CurrentCO As New ChangeOrder
    Private _MySocket As TELTANORNetBase.TELTANORSocketProxy
    Private _DBErrorMessage As String = ""
    ''' <summary>
    ''' Starts True, but ResetPrintDate sets it to False before each request, and only a status "03"
    ''' reply sets it back to True.
    ''' </summary>
    Private _DBErrorSuccess As Boolean = True
    ''' <summary>
    ''' Starts at -1 so the first record's increment lands on index 0; ResetPrintDate resets it
    ''' before every request.
    ''' </summary>
    Private _NumOfRecsReturned As Integer = -1
    ''' <summary>
    ''' Copy of the request's mode, so the callback knows whether to parse records (query) or skip
    ''' them (reset).
    ''' </summary>
    Private _UpdateMode As Boolean = False
    ''' <summary>
    ''' Nothing when no records came back; grown one element at a time with ReDim Preserve as
    ''' records arrive.
    ''' </summary>
    Dim _ResetPrintData() As ResetData

    ''' <summary>
    ''' The field's initial New ChangeOrder is discarded here in favour of the caller's object.
    ''' </summary>
    Public Sub New(ByRef pChangeOrder As ChangeOrder)
        InitializeComponent()
        CurrentCO = pChangeOrder
    End Sub


#Region "Form Events and Supporting Methods"

    Private Sub frmChangeResetPrint_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    Private Sub frmChangeResetPrint_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        _InitialLoad = True

        setUpStatusStrips()
        SetupIcons()

        LoadSettings()

        FormatGrid()
        ' LoadData may close the form itself when the server reports there is nothing to reset.
        LoadData()

        grdData.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"

        _InitialLoad = False
        ' Runs after loading so the reset menu item and toolbar button follow the user's security
        ' right.
        EnableDisableFields()

        Me.Enabled = True
    End Sub

#End Region

#Region "Toolbar/Menu Events and supporting methods"

    Private Sub tsbPrintGrid_Click(sender As System.Object, e As System.EventArgs) Handles tsbPrintGrid.Click, mnuPrintGrid.Click
        grdData.OutputGrid()
    End Sub

    Private Sub tsbPrintForm_Click(sender As System.Object, e As System.EventArgs) Handles tsbPrintForm.Click, mnuPrint.Click
        PrintForm()
    End Sub

    Private Sub tsbClose_Click(sender As System.Object, e As System.EventArgs) Handles tsbClose.Click, mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuReset_Click(sender As System.Object, e As System.EventArgs) Handles mnuReset.Click, tsbReset.Click
        Try
            ' Disabling the form stops a second click while ResetPrintDate pumps messages in its
            ' wait loop.
            Me.Enabled = False
            ' True sets the update flag in the request, and the callback leaves the already loaded
            ' records untouched.
            ResetPrintDate(True)
            If _DBErrorSuccess Then
                RaiseEvent PrintDateReset()
                ' Enabled again first (as frmUploadChgDesc does): a disabled form ignores Close under Mono.
                Me.Enabled = True
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on failure too, so the user can retry after a status "04" message or an
            ' exception.
            Me.Enabled = True
        End Try
    End Sub

#End Region

#Region "Security Related methods"

    Private Sub EnableDisableFields()
        Try
            ' The menu item and the toolbar button share one security right; an exception here
            ' leaves both in their designer state.
            If UserSecurityManager.USERSEC_POCOPRT.CanAccess = True Then
                mnuReset.Enabled = True
                tsbReset.Enabled = True
            Else
                mnuReset.Enabled = False
                tsbReset.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Grid related methods"

    Private Sub ClearGrid()
        Try
            grdData.Rows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Seven read-only columns are added in a fixed order, and LoadData writes cells by column
    ''' index 0 to 6, so adding or reordering columns means changing those indexes too.
    ''' </summary>
    Private Sub FormatGrid()
        With grdData
            .Editable = True
            .ReadOnly = False
            .GridFont = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True


            '1
            .Columns.Add("No", "No")
            .Columns("No").HeaderText = "No"
            .Columns("No").Width = 45
            .Columns("No").ReadOnly = True
            .Columns("No").Visible = True
            .Columns("No").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("No").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            '2
            .Columns.Add("Changed", "Changed")
            .Columns("Changed").HeaderText = "Changed"
            .Columns("Changed").Width = 80
            .Columns("Changed").ReadOnly = True
            .Columns("Changed").Visible = True
            .Columns("Changed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Changed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            '3
            .Columns.Add("Printed", "Printed")
            .Columns("Printed").HeaderText = "Printed"
            .Columns("Printed").Width = 80
            .Columns("Printed").ReadOnly = True
            .Columns("Printed").Visible = True
            .Columns("Printed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Printed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft


            '4
            .Columns.Add("CO", "CO")
            .Columns("CO").HeaderText = "CO"
            .Columns("CO").Width = 30
            .Columns("CO").ReadOnly = True
            .Columns("CO").Visible = True
            .Columns("CO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("CO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            '5
            .Columns.Add("User", "User")
            .Columns("User").HeaderText = "User"
            .Columns("User").Width = 65
            .Columns("User").ReadOnly = True
            .Columns("User").Visible = True
            .Columns("User").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("User").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            '6
            .Columns.Add("Change", "Change")
            .Columns("Change").HeaderText = "Change"
            .Columns("Change").Width = 115
            .Columns("Change").ReadOnly = True
            .Columns("Change").Visible = True
            .Columns("Change").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Change").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            '7
            .Columns.Add("Description", "Description")
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 265
            .Columns("Description").ReadOnly = True
            .Columns("Description").Visible = True
            .Columns("Description").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Description").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Runs after the columns exist, so saved widths and order can apply to them; the key
            ' must match the one in SaveSettings.
            TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdData, True, True, False, "frmChangeResetPrintGrid")

        End With
    End Sub

    Private Sub LoadData()
        Try
            Dim imageHeight As Integer
            Dim rowCounter As Integer

            ClearGrid()

            ' Query mode: clears _ResetPrintData and refills it from the server reply.
            ResetPrintDate(False)
            ' Matches the first 64 characters of the server message; with no printed records to
            ' reset, the form closes instead of showing an empty grid.
            If _DBErrorSuccess = False AndAlso Mid(_DBErrorMessage, 1, 64) = "Error: No previously printed PO Change Orders found to reset for" Then
                Me.Close()
                Exit Sub
            End If
            If IsNothing(_ResetPrintData) Then
                Exit Sub
            End If ' * nothing to reset

            ' The grid was just cleared, so rowCounter is also the grid row index for
            ' SetCellValue.
            For rowCounter = 0 To UBound(_ResetPrintData)
                Dim lineCount As Integer = 1
                Dim sDesc As String = ""

                ' Blank description lines are dropped, but lineCount starts at 1, so the first
                ' line always counts even when it is blank.
                If _ResetPrintData(rowCounter).Description(0).Trim <> "" Then
                    sDesc &= _ResetPrintData(rowCounter).Description(0).Trim
                End If
                If _ResetPrintData(rowCounter).Description(1).Trim <> "" Then
                    lineCount += 1
                    sDesc &= vbCrLf & _ResetPrintData(rowCounter).Description(1).Trim
                End If
                If _ResetPrintData(rowCounter).Description(2).Trim <> "" Then
                    lineCount += 1
                    sDesc &= vbCrLf & _ResetPrintData(rowCounter).Description(2).Trim
                End If
                If _ResetPrintData(rowCounter).Description(3).Trim <> "" Then
                    lineCount += 1
                    sDesc &= vbCrLf & _ResetPrintData(rowCounter).Description(3).Trim
                End If

                ' The base height of 22 grows by 14 per extra line; for example, three non-blank
                ' lines give lineCount 3 and a height of 22 + 28 = 50.
                imageHeight = 22
                If lineCount = 2 Then imageHeight += 14
                If lineCount = 3 Then imageHeight += 28
                If lineCount = 4 Then imageHeight += 42
                ' Set before AddRow for each record, so every row uses the height computed from
                ' its own line count.
                grdData.RowHeight = imageHeight

                grdData.AddRow()
                ' A record from the change order's own year shows only SeqNum; any other year gets
                ' a two-digit prefix, so Year "2023" with SeqNum "05" shows "23-05".
                If _ResetPrintData(rowCounter).Year = getFullYear(CurrentCO.Year) Then
                    grdData.SetCellValue(0, rowCounter, _ResetPrintData(rowCounter).SeqNum)
                Else
                    grdData.SetCellValue(0, rowCounter, Mid(_ResetPrintData(rowCounter).Year, 3, 2) & "-" & _ResetPrintData(rowCounter).SeqNum)
                End If

                grdData.SetCellValue(1, rowCounter, _ResetPrintData(rowCounter).ChangeDate)
                grdData.SetCellValue(2, rowCounter, _ResetPrintData(rowCounter).DatePrinted)
                ' Padding to three zeros means all-zero values such as "0" or "000" leave the CO
                ' cell empty.
                If _ResetPrintData(rowCounter).VECONo.PadLeft(3, CType("0", Char)) <> "000" Then
                    grdData.SetCellValue(3, rowCounter, _ResetPrintData(rowCounter).VECONo)
                End If
                grdData.SetCellValue(4, rowCounter, _ResetPrintData(rowCounter).UserName)
                grdData.SetCellValue(5, rowCounter, _ResetPrintData(rowCounter).TypeCodeDesc)
                grdData.SetCellValue(6, rowCounter, sDesc)
            Next rowCounter
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "Status Bar Methods"

    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORStatusStripMode.UserSecurityAndDirtyFlag, DATA_FORM_MODE.UPDATE_MODE)
        _tslEmployee = _SSManager.MessagePanel
        ' The message panel's text is drawn by PaintMessagePanel rather than set as plain text.
        AddHandler _tslEmployee.Paint, AddressOf Me.PaintMessagePanel
        _SSManager.setUsersecString(modGlobal.StatusStripDisplayLine)
    End Sub

    ''' <summary>
    ''' Fills the panel light blue and draws "PO:" then "RQ:" side by side with a 4-pixel gap. If
    ''' reading the change order throws, the strings stay empty and an empty panel is painted.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim PanelColor As Color = Color.LightBlue
        Dim PanelBrush As New SolidBrush(PanelColor)
        Dim TextColor As Color = Color.Black
        Dim TextBrush As New SolidBrush(TextColor)

        Dim sCO As String = ""
        Dim sReq As String = ""

        Try
            sCO = "PO: " & CurrentCO.POCOPONumber
            ' A blank requisition number is shown as "RQ: n/a".
            If CurrentCO.POCOReqNumber.Trim <> "" Then
                sReq = "RQ: " & CurrentCO.POCOReqNumber
            Else
                sReq = "RQ: n/a"
            End If


        Catch ex As Exception

        End Try

        With _tslEmployee
            e.Graphics.FillRectangle(PanelBrush, .ContentRectangle)

            Dim MessageTextSize As SizeF = e.Graphics.MeasureString(sCO, .Font)
            Dim ReqTextSize As SizeF = e.Graphics.MeasureString(sReq, .Font)
            Dim XPos As Single = 5
            'Print The Message Text
            e.Graphics.DrawString(sCO, .Font, TextBrush, XPos, ((.ContentRectangle.Height - MessageTextSize.Height) / 2))
            XPos = XPos + MessageTextSize.Width + 4
            ' Both strings are centred vertically using the PO text's measured height.
            e.Graphics.DrawString(sReq, .Font, TextBrush, XPos, ((.ContentRectangle.Height - MessageTextSize.Height) / 2))
        End With
        PanelBrush.Dispose()
        TextBrush.Dispose()
        ' Runs on every repaint, so the caption is set each time the panel is drawn.
        SetupFormCaption(Me, "Reset Print Date", UserDiNo & " - " & modGlobal.CurrentDistRecord.Name, "TELTANOR/OASIS")
    End Sub

#End Region

#Region "Form Setup Methods"

    Private Sub SetFormMode(ByVal formMode As DATA_FORM_MODE)

    End Sub

    Private Sub SetupIcons()
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()
        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap()
        mnuReset.ToolTipText = "Reset Print Date"
        mnuReset.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap()

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap()
        tsbReset.ToolTipText = "Reset Print Date [F3]"
        tsbReset.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap()
    End Sub

#End Region

#Region "Print Methods"

    Private Sub PrintForm()
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

#End Region

#Region "Save/Read Setting Methods"

    Private Sub SaveSettings()
        TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
        ' The key matches the one in FormatGrid, so layout changes survive the next opening.
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(Me.grdData, True, True, True, "frmChangeResetPrintGrid")
    End Sub

    Private Sub LoadSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 756, 464, "")
    End Sub

#End Region

#Region "Database Call Methods"

    ''' <summary>
    ''' Builds a 33-character request, sends command "12" option "02", and waits while pumping
    ''' messages until the callback or timeout clears _IsProcessing; it then sorts any records.
    ''' Returns False unless a status "03" reply arrived. UpdateMode is only read.
    ''' </summary>
    Friend Function ResetPrintDate(ByRef UpdateMode As Boolean) As Boolean
        Dim sData As String
        Dim CmdInfo As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo

        _DBErrorMessage = ""
        _DBErrorSuccess = False
        _NumOfRecsReturned = -1
        _UpdateMode = UpdateMode

        ' Only a query clears the records; a reset keeps the grid's data as loaded.
        If Not UpdateMode Then
            _ResetPrintData = Nothing
        End If

        sData = ""

        Try
            ' Request layout: positions 1-3 hold the zero-padded district (e.g. "7" becomes
            ' "007"), 4-7 the four-digit year, 8-13 the PO number, 14 a "Y", and 15 a "Y" only
            ' when resetting; the rest stay spaces. The Mid statement never changes the string's
            ' length.
            sData = sData.PadRight(33, CType(" ", Char))
            Mid(sData, 1, 3) = CurrentCO.District.PadLeft(3, CType("0", Char))
            Mid(sData, 4, 4) = getFullYear(CurrentCO.Year)
            Mid(sData, 8, 6) = CurrentCO.PONumber
            Mid(sData, 14, 1) = CType("Y", String)
            If UpdateMode Then
                Mid(sData, 15, 1) = CType("Y", String)  ' * reset and update
            End If

        Catch ex As Exception

        End Try

        ' Waits for any earlier request on the shared flag to finish before claiming it.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        ' The shared callback object is set for this request: no caching, previous records
        ' cleared, and status output suppressed.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True

        ' Both handlers are attached for this request only and removed after the wait, so they are
        ' not stacked on the next call.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessResetPrintDate
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "POCO", "GENERAL")
        ' "12"/"02" must match the command and option that ProcessResetPrintDate filters on.
        CmdInfo = New ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_MySocket.TaskInfo, "12", "02", "00", "N", sData)
        With _MySocket
            .CommandInfo = CmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With


        ' DoEvents lets socket events and the UI run; the loop ends on a final status from the
        ' server or on a timeout.
        While _IsProcessing
            Application.DoEvents()
        End While

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessResetPrintDate
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        ' The comparer sets the display order before LoadData builds rows from the array.
        If IsNothing(_ResetPrintData) = False Then
            Dim sc As New SeqNoComparer2

            Array.Sort(_ResetPrintData, sc)
        End If

        Return _DBErrorSuccess
    End Function

    ''' <summary>
    ''' Handles only command "12" option "02". Status "01" keeps waiting; "02" carries a block of
    ''' records; "03" marks success; "04" shows and stores the error; any other status stores the
    ''' error without showing it.
    ''' </summary>
    Private Sub ProcessResetPrintDate(sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        Dim _RecSize As Integer
        Dim _NumOfRecs As Integer

        If MH.strCmd = "12" And MH.strOption = "02" Then
            ' CInt throws on a non-numeric header field.
            _RecSize = CInt(MH.strRec_Size)
            _NumOfRecs = CInt(MH.strNum_Recs)

            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                Case "02"
                    _IsProcessing = True
                    ' A reset reply is not parsed, so the records loaded for display stay as they
                    ' were.
                    If _UpdateMode = False Then
                        If _NumOfRecs > 0 Then
                            Dim nextIx As Integer = 1
                            Dim i As Integer
                            Dim sData As String

                            ' Record i starts at 1 + (i - 1) * RecSize; with a RecSize of 179, for
                            ' example, the second record starts at 180. The fields read here reach
                            ' position 179.
                            For i = 1 To _NumOfRecs
                                sData = Mid(strInfo, nextIx, _RecSize)

                                ' The counter carries across several "02" blocks, so records from
                                ' later blocks are appended after earlier ones.
                                _NumOfRecsReturned += 1
                                ReDim Preserve _ResetPrintData(_NumOfRecsReturned)
                                _ResetPrintData(_NumOfRecsReturned).Year = Mid(sData, 1, 4)
                                _ResetPrintData(_NumOfRecsReturned).SeqNum = Mid(sData, 5, 2)
                                ' Both dates arrive as CCYYMMDD at positions 7-14 and 15-22 and
                                ' are stored already formatted for display.
                                _ResetPrintData(_NumOfRecsReturned).ChangeDate = getFormattedDateFromCCYYMMDDString(Mid(sData, 7, 8))
                                _ResetPrintData(_NumOfRecsReturned).DatePrinted = getFormattedDateFromCCYYMMDDString(Mid(sData, 15, 8))
                                _ResetPrintData(_NumOfRecsReturned).VECONo = Mid(sData, 23, 3)
                                _ResetPrintData(_NumOfRecsReturned).TypeCode = Mid(sData, 26, 6)
                                _ResetPrintData(_NumOfRecsReturned).TypeCodeDesc = Mid(sData, 32, 20)
                                _ResetPrintData(_NumOfRecsReturned).UserName = Mid(sData, 52, 8)
                                ' Gives four elements; LoadData indexes 0 to 3 with no bounds
                                ' check.
                                ReDim _ResetPrintData(_NumOfRecsReturned).Description(3)
                                _ResetPrintData(_NumOfRecsReturned).Description(0) = Mid(sData, 60, 30)
                                _ResetPrintData(_NumOfRecsReturned).Description(1) = Mid(sData, 90, 30)
                                _ResetPrintData(_NumOfRecsReturned).Description(2) = Mid(sData, 120, 30)
                                _ResetPrintData(_NumOfRecsReturned).Description(3) = Mid(sData, 150, 30)

                                nextIx = nextIx + _RecSize
                            Next i
                        End If
                    End If
                Case "03"
                    ' The only place success is set; clearing _IsProcessing releases the wait loop
                    ' in ResetPrintDate.
                    _DBErrorSuccess = True
                    _IsProcessing = False
                Case "04"
                    _DBErrorSuccess = False
                    _DBErrorMessage = strInfo
                    ' Shown here so the message appears before ResetPrintDate returns False.
                    MsgBox(strInfo)
                    _IsProcessing = False
                Case Else
                    _DBErrorSuccess = False
                    _DBErrorMessage = strInfo
                    _IsProcessing = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Detaches both handlers and clears _IsProcessing, so ResetPrintDate stops waiting and returns
    ''' False, because success was never set; then closes the progress display. Each step is wrapped
    ''' so a failure in one does not skip the rest.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessResetPrintDate
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        _IsProcessing = False
        Try
            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try
    End Sub


#End Region

End Class
