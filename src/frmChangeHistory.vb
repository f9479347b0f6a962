' Windows form that lists the change-order history of one purchase order in a read-only grid and
' offers that order's stored documents for download and viewing. The constructor only stores the
' district, year, PO and requisition keys. Load checks POCO security first and closes the form
' when change orders are not enabled. Otherwise it builds the status strip, icons and grid
' columns, then fills the grid through CurrentCO and queries the document lists. CurrentCO is
' shared state: LoadData fills it, the status-strip painter reads its PO and requisition numbers,
' and the detail dialog receives it. The two PDFData fields hold the document lists, and their
' record indexes are encoded in the dropdown item names that the click handler parses back.
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures

Public Class frmChangeHistory
    Private _Mode As DATA_FORM_MODE
    Private _IsDirty As Boolean = False
    Private _HatchColor As Color
    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    Private Shared _SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    Private _tslEmployee As ToolStripStatusLabel
    Private _InitialLoad As Boolean = False
    Private _District As String = ""
    Private _Year As String = ""
    Private _PONumber As String = ""
    Private _ReqNumber As String = ""
    ''' <summary>
    ''' Refilled by each LoadData call through GetPOCOHistory. Its ChangeHistory array drives the
    ''' grid rows, and the same object is passed to the detail dialog and read when the status panel
    ''' is painted.
    ''' </summary>
    Private CurrentCO As New ChangeOrder
    Friend _USERSEC_POCO As UserSecurityManager.USERSEC_POCO
    ''' <summary>
    ''' Document lists for record types "P" and "C". GetPDFFiles replaces both, and tsbPDFMenu_Click
    ''' indexes their Records arrays with the number taken from a menu item's name. The items and
    ''' these arrays must therefore come from the same GetPDFFiles call.
    ''' </summary>
    Private P_PDFData As New GlobalServerCalls.PDFData
    Private C_PDFData As New GlobalServerCalls.PDFData
    ''' <summary>
    ''' True only while one tsbPDFMenu_Click is running, so a further click that arrives before it
    ''' finishes is ignored. The handler's Finally block always clears it.
    ''' </summary>
    Private gettingPDF As Boolean = False
    ''' <summary>
    ''' Nothing is fetched here. The keys stored below are what LoadData and GetPDFFiles query with
    ''' once Load runs.
    ''' </summary>
    Public Sub New(ByVal District As String, ByVal Year As String, ByVal PONumber As String, ByVal ReqNumber As String)
        InitializeComponent()
        _District = District
        _Year = Year
        _PONumber = PONumber
        _ReqNumber = ReqNumber
        _USERSEC_POCO.Initialize()
    End Sub
    Private Sub frmChangeHistory_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub
    Private Sub frmChangeHistory_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' When POCO security has change orders disabled, the user is told and the form closes
        ' before any setup, data load or permission check runs.
        If _USERSEC_POCO.POCOEnabled = False Then
            MsgBox("Purchase Order Change Orders is not enabled in POCO security.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Close()
            Exit Sub
        End If
        _InitialLoad = True
        setUpStatusStrips()
        SetupMenuIcons()
        SetupToolbar()
        LoadSettings()
        FormatGrid()
        ' LoadData must follow FormatGrid, because it writes cells by column index 0 to 6, and
        ' those columns exist only after FormatGrid adds them.
        LoadData()
        GetPDFFiles()
        grdData.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser + "\temp\"
        _InitialLoad = False
        ' Permissions are applied last, after the grid and the PDF menus are built, so they are
        ' not overridden by the setup steps above.
        EnableDisableFields()
        Enabled = True
    End Sub
    Private Sub tsbPrintGrid_Click(sender As Object, e As EventArgs) Handles tsbPrintGrid.Click, mnuPrintGrid.Click
        grdData.OutputGrid()
    End Sub
    Private Sub tsbPrintForm_Click(sender As Object, e As EventArgs) Handles tsbPrintForm.Click, mnuPrint.Click
        PrintForm()
    End Sub
    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click, mnuClose.Click
        Me.Close()
    End Sub
    Private Sub tsbDetail_Click(sender As Object, e As EventArgs) Handles tsbDetail.Click, mnuDetail.Click
        ' The dialog gets CurrentCO as LoadData left it. Any exception raised while the dialog is
        ' shown is swallowed, and the dialog is disposed either way.
        Dim frm As New frmChangeDetail(CurrentCO)
        Try
            frm.ShowDialog(Me)
        Catch ex As Exception
        End Try
        frm.Dispose()
    End Sub
    Private Sub GetPDFFiles()
        ' Both menus start disabled and empty on every call. Rebuilding therefore never duplicates
        ' items, and the menus stay disabled when no documents come back.
        tsbPDFMenu.Enabled = False
        tsmPDFMenu.Enabled = False
        tsbPDFMenu.DropDownItems.Clear()
        tsmPDFMenu.DropDownItems.Clear()

        ' A blank PO number or "000000" skips both queries and leaves the menus disabled and
        ' empty.
        If _PONumber.Trim <> "" AndAlso _PONumber <> "000000" Then
            'Retrieve a list of POs associated with this req
            P_PDFData = New GlobalServerCalls.PDFData
            P_PDFData.District = _District
            P_PDFData.POYear = _Year
            P_PDFData.PONumber = _PONumber
            P_PDFData.RecType = "P"
            GlobalServerCalls.GetPDFRecord(P_PDFData)
            If IsNothing(P_PDFData.Records) = False Then
                tsbPDFMenu.Enabled = True
                tsmPDFMenu.Enabled = True
                ' Each record gets one item in the toolbar dropdown and one in the main menu. The
                ' item name carries the record type and the zero-based index: the third "P" record
                ' becomes "tsbPDFMenu_P2" and "tsmPDFMenu_P2", which the click handler parses back
                ' into index 2.
                For j As Integer = 0 To UBound(P_PDFData.Records, 1)
                    Dim sMenuItem As String = "tsbPDFMenu_P" + j.ToString
                    tsbPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(P_PDFData, j), Nothing, AddressOf tsbPDFMenu_Click).Name = sMenuItem
                    sMenuItem = "tsmPDFMenu_P" + j.ToString
                    tsmPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(P_PDFData, j), Nothing, AddressOf tsbPDFMenu_Click).Name = sMenuItem
                Next
            End If

            ' Same steps for records of type "C", with names using "_C". The menus are enabled if
            ' either query returned records.
            C_PDFData = New GlobalServerCalls.PDFData
            C_PDFData.District = _District
            C_PDFData.POYear = _Year
            C_PDFData.PONumber = _PONumber
            C_PDFData.RecType = "C"
            GlobalServerCalls.GetPDFRecord(C_PDFData)
            If IsNothing(C_PDFData.Records) = False Then
                tsbPDFMenu.Enabled = True
                tsmPDFMenu.Enabled = True
                For j As Integer = 0 To UBound(C_PDFData.Records, 1)
                    Dim sMenuItem As String = "tsbPDFMenu_C" + j.ToString
                    tsbPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(C_PDFData, j), Nothing, AddressOf tsbPDFMenu_Click).Name = sMenuItem
                    sMenuItem = "tsmPDFMenu_C" + j.ToString
                    tsmPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(C_PDFData, j), Nothing, AddressOf tsbPDFMenu_Click).Name = sMenuItem
                Next
            End If

        End If

    End Sub
    ''' <summary>
    ''' Handles the PDF button and every dropdown item built in GetPDFFiles. A sender whose name
    ''' contains neither "_P" nor "_C" falls through both branches and nothing happens.
    ''' </summary>
    Private Sub tsbPDFMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPDFMenu.Click
        If gettingPDF = True Then Exit Sub
        gettingPDF = True
        Try

            Dim MenuItem As ToolStripItem = CType(sender, ToolStripItem)
            Dim sMenuItem As String = MenuItem.Name
            If sMenuItem.Contains("_P") Then
                Dim sTemp As String = MenuItem.Name
                ' Parsing example: for "tsbPDFMenu_P12" the first underscore is at position 11 and
                ' iLen is 3, so Mid from position 13 yields "12". For "tsbPDFMenu_P3", Mid from 13
                ' for 2 characters stops at the end and yields "3". The "tsm" prefix has the same
                ' length, so items from both menus parse alike.
                Dim iBegin As Integer = InStr(sTemp, "_")
                Dim iLen As Integer = sTemp.Length - iBegin
                Dim iRecNo As Integer = CType(Mid(sTemp, iBegin + 2, iLen), Integer)

                'Check to see if this file has already been downloaded.
                Try
                    ' Looks for a copy saved as DocID.FileType in the user's temp folder.
                    ' Answering No reopens that copy and leaves the handler, and the Finally still
                    ' clears gettingPDF. Answering Yes deletes the copy and falls through to a
                    ' fresh download. Any error in this check is swallowed and the download goes
                    ' ahead.
                    Dim sDocID As String = P_PDFData.Records(iRecNo).DocID
                    Dim sFileType As String = P_PDFData.Records(iRecNo).FileType
                    Dim RequestedFilePath As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\" & sDocID & "." & sFileType
                    If System.IO.File.Exists(RequestedFilePath) = True Then
                        Dim Ans As MsgBoxResult = MsgBox("Overwrite aleady existing file? (" + RequestedFilePath + ")", MsgBoxStyle.YesNo, "Download File")
                        If Ans = MsgBoxResult.No Then
                            Dim PDFReader As New TELTANORSystem.QSSPDFReader With {.FormTop = 1, .FormLeft = 1, .FormWidth = 500, .FormHeight = 600, .MaximizeWindow = True}
                            PDFReader.ShowPDFFile(sDocID & "." & sFileType, TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                            Exit Sub
                        Else
                            System.IO.File.Delete(RequestedFilePath)
                            'Only delete the file here and continue.  Saving this instance of the file
                            'will overwrite the file
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' After RetrievePDF returns, the code takes the saved file's name from
                ' PDF.FileName and its contents from PDF.FileAsString on this same object.
                Dim PDF As New GlobalServerCalls.RetrievePDFData
                PDF.District = _District
                PDF.DocID = P_PDFData.Records(iRecNo).DocID
                PDF.Year = _Year
                PDF.DocKey = P_PDFData.Records(iRecNo).Key
                PDF.DocType = "P"
                GlobalServerCalls.RetrievePDF(PDF, Me)
                Dim FileName As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\" + PDF.FileName
                Dim FileSaveOK As Boolean
                Try
                    ' With append set to False, StreamWriter replaces any file of that name. The
                    ' text is written in the system default encoding.
                    Dim sw As New IO.StreamWriter(FileName, False, System.Text.Encoding.Default)
                    sw.Write(PDF.FileAsString)
                    sw.Close()
                    FileSaveOK = True
                Catch ex As Exception
                    FileSaveOK = False
                    MsgBox("Unable to save file (" + FileName + ")" + vbNewLine + ex.Message, MsgBoxStyle.OkOnly, "Download File")
                End Try
                Try
                    ' The viewer opens only when the write succeeded. A failed write shows a
                    ' message instead.
                    If FileSaveOK = True Then
                        Dim PDFReader As New TELTANORSystem.QSSPDFReader With {.FormTop = 1, .FormLeft = 1, .FormWidth = 500, .FormHeight = 600, .MaximizeWindow = True}
                        PDFReader.ShowPDFFile(PDF.FileName, TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                    End If
                Catch ex As Exception
                End Try
            End If

            ' Same lookup, download and save path for "C" records, reading C_PDFData and sending
            ' DocType "C".
            If sMenuItem.Contains("_C") Then
                Dim sTemp As String = MenuItem.Name
                Dim iBegin As Integer = InStr(sTemp, "_")
                Dim iLen As Integer = sTemp.Length - iBegin
                Dim iRecNo As Integer = CType(Mid(sTemp, iBegin + 2, iLen), Integer)

                'Check to see if this file has already been downloaded.
                Try
                    Dim sDocID As String = C_PDFData.Records(iRecNo).DocID
                    Dim sFileType As String = C_PDFData.Records(iRecNo).FileType
                    Dim RequestedFilePath As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\" & sDocID & "." & sFileType
                    If System.IO.File.Exists(RequestedFilePath) = True Then
                        Dim Ans As MsgBoxResult = MsgBox("Overwrite aleady existing file? (" + RequestedFilePath + ")", MsgBoxStyle.YesNo, "Download File")
                        If Ans = MsgBoxResult.No Then
                            Dim PDFReader As New TELTANORSystem.QSSPDFReader With {.FormTop = 1, .FormLeft = 1, .FormWidth = 500, .FormHeight = 600, .MaximizeWindow = True}
                            PDFReader.ShowPDFFile(sDocID & "." & sFileType, TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                            Exit Sub
                        Else
                            System.IO.File.Delete(RequestedFilePath)
                            'Only delete the file here and continue.  Saving this instance of the file
                            'will overwrite the file
                        End If
                    End If
                Catch ex As Exception
                End Try

                Dim PDF As New GlobalServerCalls.RetrievePDFData
                PDF.District = _District
                PDF.DocID = C_PDFData.Records(iRecNo).DocID
                PDF.Year = _Year
                PDF.DocKey = C_PDFData.Records(iRecNo).Key
                PDF.DocType = "C"
                GlobalServerCalls.RetrievePDF(PDF, Me)
                Dim FileName As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\" + PDF.FileName
                Dim FileSaveOK As Boolean
                Try
                    Dim sw As New IO.StreamWriter(FileName, False, System.Text.Encoding.Default)
                    sw.Write(PDF.FileAsString)
                    sw.Close()
                    FileSaveOK = True
                Catch ex As Exception
                    FileSaveOK = False
                    MsgBox("Unable to save file (" + FileName + ")" + vbNewLine + ex.Message, MsgBoxStyle.OkOnly, "Download File")
                End Try
                Try
                    If FileSaveOK = True Then
                        Dim PDFReader As New TELTANORSystem.QSSPDFReader With {.FormTop = 1, .FormLeft = 1, .FormWidth = 500, .FormHeight = 600, .MaximizeWindow = True}
                        PDFReader.ShowPDFFile(PDF.FileName, TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                    End If
                Catch ex As Exception
                End Try

            End If
        Catch ex As Exception
        Finally
            gettingPDF = False
        End Try
    End Sub
    Private Sub EnableDisableFields()

        Try
            ' Change detail can be opened from the menu or the toolbar only with ViewChangeDetail
            ' permission. This runs once, at the end of Load.
            If _USERSEC_POCO.ViewChangeDetail = True Then
                mnuDetail.Enabled = True
                tsbDetail.Enabled = True
            Else
                mnuDetail.Enabled = False
                tsbDetail.Enabled = False
            End If

        Catch ex As Exception
        End Try

    End Sub
    Private Sub ClearGrid()
        Try
            ' Errors while clearing are ignored, so LoadData still goes on to refill the grid.
            grdData.Rows.Clear()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub FormatGrid()

        ' Column order matters: LoadData addresses cells by the index each column gets here, from
        ' 0 for No to 6 for Description. The grid is set editable, but every column is made
        ' read-only.
        With grdData
            .Editable = True
            .ReadOnly = False
            .GridFont = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .Columns.Add("No", "No")
            .Columns("No").HeaderText = "No"
            .Columns("No").Width = 45
            .Columns("No").ReadOnly = True
            .Columns("No").Visible = True
            .Columns("No").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("No").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Changed", "Changed")
            .Columns("Changed").HeaderText = "Changed"
            .Columns("Changed").Width = 80
            .Columns("Changed").ReadOnly = True
            .Columns("Changed").Visible = True
            .Columns("Changed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Changed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Printed", "Printed")
            .Columns("Printed").HeaderText = "Printed"
            .Columns("Printed").Width = 80
            .Columns("Printed").ReadOnly = True
            .Columns("Printed").Visible = True
            .Columns("Printed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Printed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("CO", "CO")
            .Columns("CO").HeaderText = "CO"
            .Columns("CO").Width = 30
            .Columns("CO").ReadOnly = True
            .Columns("CO").Visible = True
            .Columns("CO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("CO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("User", "User")
            .Columns("User").HeaderText = "User"
            .Columns("User").Width = 65
            .Columns("User").ReadOnly = True
            .Columns("User").Visible = True
            .Columns("User").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("User").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Change", "Change")
            .Columns("Change").HeaderText = "Change"
            .Columns("Change").Width = 115
            .Columns("Change").ReadOnly = True
            .Columns("Change").Visible = True
            .Columns("Change").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Change").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Description", "Description")
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 265
            .Columns("Description").ReadOnly = True
            .Columns("Description").Visible = True
            .Columns("Description").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Description").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With

    End Sub
    Private Sub LoadData()

        Try   'Clear the form
            ' Clearing first keeps each grid row number equal to the history index x that
            ' SetCellValue is given.
            ClearGrid()
            CurrentCO.GetPOCOHistory(_District, _Year, _PONumber, _ReqNumber)
            ' An empty history leaves the grid empty without a message.
            If IsNothing(CurrentCO.ChangeHistory) Then Exit Sub

            Dim x As Integer = 0
            For x = 0 To UBound(CurrentCO.ChangeHistory, 1)
                Dim HeightFactor As Integer = 1
                Dim sDescription As String = ""
                If CurrentCO.ChangeHistory(x).Description(0).Trim <> "" Then
                    sDescription += CurrentCO.ChangeHistory(x).Description(0).Trim
                End If
                If CurrentCO.ChangeHistory(x).Description(1).Trim <> "" Then
                    HeightFactor += 1
                    sDescription += vbNewLine
                    sDescription += CurrentCO.ChangeHistory(x).Description(1).Trim
                End If
                If CurrentCO.ChangeHistory(x).Description(2).Trim <> "" Then
                    HeightFactor += 1
                    sDescription += vbNewLine
                    sDescription += CurrentCO.ChangeHistory(x).Description(2).Trim
                End If
                If CurrentCO.ChangeHistory(x).Description(3).Trim <> "" Then
                    HeightFactor += 1
                    sDescription += vbNewLine
                    sDescription += CurrentCO.ChangeHistory(x).Description(3).Trim
                End If

                Dim iHeight As Integer = 22
                If HeightFactor = 2 Then iHeight += 14
                If HeightFactor = 3 Then iHeight += 28
                If HeightFactor = 4 Then iHeight += 42
                grdData.RowHeight = iHeight

                grdData.AddRow()
                ' Entries from the form's own year show the sequence number alone. Entries from
                ' other years get the third and fourth characters of their year as a prefix, so
                ' year "2023" with sequence "004" shows "23-004".
                If CurrentCO.ChangeHistory(x).Year = _Year Then
                    grdData.SetCellValue(0, x, CurrentCO.ChangeHistory(x).SeqNum)
                Else
                    grdData.SetCellValue(0, x, Mid(CurrentCO.ChangeHistory(x).Year, 3, 2) + "-" + CurrentCO.ChangeHistory(x).SeqNum)
                End If

                grdData.SetCellValue(1, x, CurrentCO.ChangeHistory(x).ChangeDate)
                grdData.SetCellValue(2, x, CurrentCO.ChangeHistory(x).DatePrinted)

                ' Padding to three zeros treats "", "0", "00" and "000" alike as no number, and
                ' the CO cell is then left blank.
                If CurrentCO.ChangeHistory(x).VECONo.PadLeft(3, "0"c) <> "000" Then
                    grdData.SetCellValue(3, x, CurrentCO.ChangeHistory(x).VECONo)
                End If

                grdData.SetCellValue(4, x, CurrentCO.ChangeHistory(x).UserName)
                grdData.SetCellValue(5, x, CurrentCO.ChangeHistory(x).TypeCodeDesc)
                grdData.SetCellValue(6, x, sDescription)

            Next x

        Catch ex As Exception
            ' An error part-way through stops the loop, but rows already added stay in the grid.
            MsgBox("Unable to load the change history." + vbNewLine + ex.Message, MsgBoxStyle.OkOnly, "Change Order History")
        End Try

    End Sub
    Private Sub setUpStatusStrips()
        ' The manager's message panel is drawn by PaintMessagePanel rather than showing plain
        ' text.
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.TELTANOR_MODE, TELTANOREnumerations.DATA_FORM_MODE.UNDEFINED_MODE)
        _tslEmployee = _SSManager.MessagePanel
        AddHandler _tslEmployee.Paint, AddressOf Me.PaintMessagePanel
        _SSManager.setUsersecString(StatusStripDisplayLine)
    End Sub
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Runs on every repaint of the panel and reads CurrentCO each time, so the numbers shown
        ' follow whatever LoadData last fetched. If reading them fails, the text stays empty or
        ' partly built, but the background is still filled.
        Dim PanelBackColor As Color = Color.LightBlue
        Dim BackBrush As New SolidBrush(PanelBackColor)
        Dim PanelForeColor As Color = Color.Black
        Dim ForeBrush As New SolidBrush(PanelForeColor)
        Dim messagePanel As String = ""
        Dim DateMessagePanel As String = ""

        Try
            messagePanel = "PO: " + CurrentCO.POCOPONumber
            If CurrentCO.POCOReqNumber.Trim <> "" Then
                DateMessagePanel = "RQ: " + CurrentCO.POCOReqNumber
            Else
                DateMessagePanel = "RQ: n/a"
            End If

        Catch ex As Exception
        End Try

        With _tslEmployee
            Dim myGraphics As Graphics = e.Graphics
            Dim PaintRectangle As Rectangle = .ContentRectangle
            myGraphics.FillRectangle(BackBrush, PaintRectangle)
            Dim messageSize As SizeF = myGraphics.MeasureString(messagePanel, _tslEmployee.Font)
            Dim messageWidth As Single = messageSize.Width
            Dim DateSize As SizeF = myGraphics.MeasureString(DateMessagePanel, _tslEmployee.Font)
            ' The requisition text starts 4 pixels after the measured width of the PO text. Both
            ' strings are centred vertically using the PO text's height.
            Dim XPosition As Single = 5.0

            myGraphics.DrawString(messagePanel, _tslEmployee.Font, ForeBrush, XPosition, (PaintRectangle.Height - messageSize.Height) / 2)
            XPosition = XPosition + messageWidth + 4
            myGraphics.DrawString(DateMessagePanel, _tslEmployee.Font, ForeBrush, XPosition, (PaintRectangle.Height - messageSize.Height) / 2)
        End With
        BackBrush.Dispose()
        ForeBrush.Dispose()
        ' The form caption is set again on each paint of the panel.
        TELTANORSystem.TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "Change Order History", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo + " - " + modGlobal.CurrentDistRecord.Name, "TELTANOR/OASIS")

    End Sub
    Private Sub SetFormMode(ByVal formMode As DATA_FORM_MODE)

    End Sub
    Private Sub SetupMenuIcons()

        Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuPrint.ToolTipText = "Print this Form"
        ' GetTELTANORIcon returns an icon, so ToBitmap is needed because menu items take an Image.
        mnuPrint.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap, Image)
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap, Image)
        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap, Image)
        mnuDetail.ToolTipText = "Change Detail"
        mnuDetail.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWORKPAGE24").ToBitmap, Image)
        tsmPDFMenu.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoADOBE24").ToBitmap, Image)

    End Sub
    Private Sub SetupToolbar()

        ' The key names in these tooltips are display text only; this method binds no keys.
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap, Image)
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap, Image)
        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap, Image)
        tsbDetail.ToolTipText = "Change Detail [F4]"
        tsbDetail.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWORKPAGE24").ToBitmap, Image)
        tsbPDFMenu.ToolTipText = "View PDF Files"
        tsbPDFMenu.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoADOBE24").ToBitmap, Image)

    End Sub
    Private Sub PrintForm()
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub
    Private Sub SaveSettings()
        ' Called from FormClosing, so the settings are stored when the form closes and
        ' LoadSettings can restore them on the next Load.
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub
    Private Sub LoadSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 756, 464, "")
    End Sub

End Class
