' Handles the purchase-order inspection form's attachments, account lines, account and vendor
' lookups, browsing of vendor additional addresses, deletion and the override-password check. PDF
' menu items download a document through GlobalServerCalls into the user temp folder, behind a
' path check and a reentrancy flag, and then open it in the PDF reader. Account and vendor lookups
' run in external wrappers: the UI thread starts the lookup, a BackgroundWorker polls the wrapper
' for a returned value, and BeginInvoke hands that value back to the UI thread to fill the grid or
' the vendor fields. Additional addresses are fetched into CurrVendorAddtlAddresses and an ordered
' key array, _browseAddtlAddresses, which the first, last, next and previous methods walk using
' txtAddNum as the current position. Changes to the PO are pushed back to the owning frmMain,
' which the code casts Owner to.
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports System.ComponentModel

Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

#Region "Private Variables"

#End Region

    ''' <summary>
    ''' Resolves both paths with GetFullPath before the prefix test, so relative segments in a
    ''' record-supplied name are collapsed first; for example "...\temp\..\x.pdf" becomes
    ''' "...\x.pdf" and fails. The trailing backslash on the base keeps a sibling folder such as
    ''' "...\temp2\" from matching. The comparison ignores case.
    ''' </summary>
    Private Function IsPathInTempFolder(ByVal fullPath As String) As Boolean
        Dim baseDir As String = System.IO.Path.GetFullPath(TELTANORPathDataQCCUser & "\temp\")
        Dim target As String = System.IO.Path.GetFullPath(fullPath)
        Return target.StartsWith(baseDir, System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Handles clicks on PDF menu items. The item name carries the record index and the list it
    ''' belongs to: "_P" for P_PDFData and "_C" for C_PDFData. gettingPDF blocks a second click
    ''' while a download is under way, and the Finally block clears it, including on each Exit Sub
    ''' inside the Try.
    ''' </summary>
    Private Sub tsbPDFMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPDFMenu.Click
        Try
            If gettingPDF Then
                Exit Sub
            End If
            gettingPDF = True

            Dim tsItem As ToolStripItem = CType(sender, ToolStripItem)
            Dim Name As String = tsItem.Name

            If Name.Contains("_P") Then
                Dim CurrName As String = tsItem.Name
                ' Parses the index after the underscore and the type letter: for "tsb_P3", InStr
                ' gives 4, length is 6 - 4 = 2, and Mid from position 6 yields "3". A non-numeric
                ' tail makes CInt throw, which the outer Catch absorbs.
                Dim i As Integer = InStr(CurrName, "_")
                Dim length As Integer = CurrName.Length - i
                Dim PI As Integer = CInt(Mid(CurrName, i + 2, length))
                Dim TheFile As String
                'First - see if the file has already been downloaded
                Try
                    ' An index beyond Records or an I/O error here exits without downloading, and
                    ' Finally still resets gettingPDF.
                    Dim FileName As String = P_PDFData.Records(PI).DocID
                    Dim FileExt As String = P_PDFData.Records(PI).FileType
                    TheFile = TELTANORPathDataQCCUser & "\temp\" & FileName & "." & FileExt
                    ' The existence check builds the file name from DocID plus FileType. Answering
                    ' No opens the copy already on disk and skips the server call. Answering Yes
                    ' deletes that copy before downloading again.
                    If IsPathInTempFolder(TheFile) AndAlso System.IO.File.Exists(TheFile) Then
                        Dim result As Integer = MsgBox("Overwrite aleady existing file? (" & TheFile & ")", MsgBoxStyle.YesNo, "Download File")
                        If result = MsgBoxResult.No Then
                            Dim pdfR As New TELTANORSystem.QSSPDFReader
                            pdfR.FormTop = 1
                            pdfR.FormLeft = 1
                            pdfR.FormWidth = 500
                            pdfR.FormHeight = 600
                            pdfR.MaximizeWindow = True
                            pdfR.ShowPDFFile(FileName & "." & FileExt, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                            Exit Sub
                        Else
                            System.IO.File.Delete(TheFile)
                        End If
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try

                ' The request identifies the document on the server by district, four-digit year,
                ' document ID, key and type "P". After RetrievePDF returns, rq.FileName and
                ' rq.FileAsString are read to name and fill the local file.
                Dim rq As New GlobalServerCalls.RetrievePDFData
                rq.District = CurrentPO.District
                rq.DocID = P_PDFData.Records(PI).DocID
                rq.Year = GetFourDigitYear(CurrentPO.Year)
                rq.DocKey = P_PDFData.Records(PI).Key
                rq.DocType = "P"

                GlobalServerCalls.RetrievePDF(rq, Me)
                Dim strm As String = TELTANORPathDataQCCUser & "\temp\" & rq.FileName
                Dim bWrote As Boolean
                Try
                    If IsPathInTempFolder(strm) Then
                        ' The writer opens in append mode with the system default encoding. bWrote
                        ' stays False when the path check fails or the write throws, and the
                        ' viewer opens only when bWrote is True.
                        Dim writer As New System.IO.StreamWriter(strm, True, System.Text.Encoding.Default)
                        writer.Write(rq.FileAsString)
                        writer.Close()
                        bWrote = True
                    End If
                Catch ex As Exception
                    bWrote = False
                End Try

                Try
                    If bWrote Then
                        Dim pdfR As New TELTANORSystem.QSSPDFReader
                        pdfR.FormTop = 1
                        pdfR.FormLeft = 1
                        pdfR.FormWidth = 500
                        pdfR.FormHeight = 600
                        pdfR.MaximizeWindow = True
                        pdfR.ShowPDFFile(rq.FileName, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                    End If
                Catch ex As Exception

                End Try


            End If

            ' Follows the same flow as the "_P" branch, but reads C_PDFData and sends document
            ' type "C".
            If Name.Contains("_C") Then
                Dim CurrName As String = tsItem.Name
                Dim i As Integer = InStr(CurrName, "_")
                Dim length As Integer = CurrName.Length - i
                Dim PI As Integer = CInt(Mid(CurrName, i + 2, length))
                Dim TheFile As String
                'First - see if the file has already been downloaded
                Try
                    Dim FileName As String = C_PDFData.Records(PI).DocID
                    Dim FileExt As String = C_PDFData.Records(PI).FileType
                    TheFile = TELTANORPathDataQCCUser & "\temp\" & FileName & "." & FileExt
                    If IsPathInTempFolder(TheFile) AndAlso System.IO.File.Exists(TheFile) Then
                        Dim result As Integer = MsgBox("Overwrite aleady existing file? (" & TheFile & ")", MsgBoxStyle.YesNo, "Download File")
                        If result = MsgBoxResult.No Then
                            Dim pdfR As New TELTANORSystem.QSSPDFReader
                            pdfR.FormTop = 1
                            pdfR.FormLeft = 1
                            pdfR.FormWidth = 500
                            pdfR.FormHeight = 600
                            pdfR.MaximizeWindow = True
                            pdfR.ShowPDFFile(FileName & "." & FileExt, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                            Exit Sub
                        Else
                            System.IO.File.Delete(TheFile)
                        End If
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try

                Dim rq As New GlobalServerCalls.RetrievePDFData
                rq.District = CurrentPO.District
                rq.DocID = C_PDFData.Records(PI).DocID
                rq.Year = GetFourDigitYear(CurrentPO.Year)
                rq.DocKey = C_PDFData.Records(PI).Key
                rq.DocType = "C"

                GlobalServerCalls.RetrievePDF(rq, Me)
                Dim strm As String = TELTANORPathDataQCCUser & "\temp\" & rq.FileName
                Dim bWrote As Boolean
                Try
                    If IsPathInTempFolder(strm) Then
                        Dim writer As New System.IO.StreamWriter(strm, True, System.Text.Encoding.Default)
                        writer.Write(rq.FileAsString)
                        writer.Close()
                        bWrote = True
                    End If
                Catch ex As Exception
                    bWrote = False
                End Try

                Try
                    If bWrote Then
                        Dim pdfR As New TELTANORSystem.QSSPDFReader
                        pdfR.FormTop = 1
                        pdfR.FormLeft = 1
                        pdfR.FormWidth = 500
                        pdfR.FormHeight = 600
                        pdfR.MaximizeWindow = True
                        pdfR.ShowPDFFile(rq.FileName, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                    End If
                Catch ex As Exception

                End Try


            End If
        Catch ex As Exception

        Finally
            gettingPDF = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds the attachment label in Req/PO order from two flags; for example booPOHasAttach True
    ''' with booRQHasAttach False gives "Attachment Req/PO: N/Y".
    ''' </summary>
    Private Sub QuickViewRecordsChanged(ByVal booPOHasAttach As Boolean, ByVal booRQHasAttach As Boolean)
        Dim POHasAttach As String = "N"
        If booPOHasAttach Then POHasAttach = "Y"
        Dim RQHasAttach As String = "N"
        If booRQHasAttach Then RQHasAttach = "Y"
        lnkAttachments.Text = "Attachment Req/PO: " & RQHasAttach & "/" & POHasAttach
    End Sub

    Private Sub GetAttachments()
        Try
            With CurrentPO
                ' Asks the server for the attachment flags of the current PO by district, year,
                ' requisition number and PO number; any failure leaves the label unchanged.
                Dim AttachmentData As GlobalServerCalls.AttachmentData = GlobalServerCalls.GetAttachments(_MySocketProxy, .District, .Year, .ReqNumber, .PONumber)
                Dim RQHasAttach As String
                If AttachmentData.ReqHasAttachment Then
                    RQHasAttach = "Y"
                Else
                    RQHasAttach = "N"
                End If
                Dim POHasAttach As String
                If AttachmentData.POHasAttachment Then
                    POHasAttach = "Y"
                Else
                    POHasAttach = "N"
                End If
                ' For the "QDBI" server data type, files known to _frmViewFilesQuick also count,
                ' so these checks can only turn an "N" into a "Y".
                If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
                    If _frmViewFilesQuick.POHasFiles Then POHasAttach = "Y"
                    If _frmViewFilesQuick.ReqHasFiles Then RQHasAttach = "Y"
                End If

                lnkAttachments.Text = "Attachment Req/PO: " & RQHasAttach & "/" & POHasAttach
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens frmPOAccount modally in edit mode. Only when CurrentPO reports a successful account
    ''' update is the PO reloaded and the new total, stripped of "$", pushed to the owning frmMain.
    ''' If Owner is not a frmMain, the cast throws and the Catch ignores it.
    ''' </summary>
    Private Sub ChangeAccountLine()
        Try
            _frmPOAccount = New frmPOAccount(TELTANOREnumerations.DATA_FORM_MODE.MODE_EDIT, CurrentPO, _Vendor, _booOverrideMode)
            _frmPOAccount.ShowDialog(Me)
            If CurrentPO.UpdateAccountSuccessful Then
                GetPurchaseOrder()
                Dim TotalPO As String = txtTotalPO.Text.Replace("$", "")
                CType(Owner, frmMain).PurchaseOrderUpdateAmount = TotalPO
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs the same sequence as ChangeAccountLine, but opens the account form in add mode.
    ''' </summary>
    Private Sub AddAccountLine()
        Try
            _frmPOAccount = New frmPOAccount(TELTANOREnumerations.DATA_FORM_MODE.MODE_ADD, CurrentPO, _Vendor, _booOverrideMode)
            _frmPOAccount.ShowDialog(Me)
            If CurrentPO.UpdateAccountSuccessful Then
                GetPurchaseOrder()
                Dim TotalPO As String = txtTotalPO.Text.Replace("$", "")
                CType(Owner, frmMain).PurchaseOrderUpdateAmount = TotalPO
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CreatePOQuickView()
        ' Must run first because it fills _POQuickViewText and _booPOQuickViewHasData, which
        ' Initialize takes.
        GetPOQuickViewData()
        Dim _QuickView As New DisplayQuickView
        _QuickView.Initialize(_POQuickViewText, _booPOQuickViewHasData)
        _QuickView.CreatePOQuickView()
    End Sub

#Region "Account Lookup"
    ''' <summary>
    ''' Configures the shared GL lookup wrapper with session, district, year and site, then
    ''' initialises it. The selected account arrives later through BackgroundWorker2, not as a
    ''' return value.
    ''' </summary>
    Private Sub LaunchAccountLookup()
        Cursor.Current = Cursors.WaitCursor
        DisplayStatus("Loading account lookup")
        ' Lets the wait cursor and status text paint before the InitLookup call.
        Application.DoEvents()
        GLLookupWrapper.DontReturnAcct = False
        GLLookupWrapper.SessionID = TELTANORClass.SessionID
        GLLookupWrapper.UserDI = PODistrict
        GLLookupWrapper.UserYR = POYear
        GLLookupWrapper.UserSite = TELTANORClass.UserSite
        GLLookupWrapper.DATAName = "AccountEntryList" & PODistrict & POYear
        Dim result As Integer
        Try
            result = GLLookupWrapper.InitLookup()
        Catch ex As Exception
            ' An exception from InitLookup is given the same result code that the next test
            ' reports as a cancelled lookup.
            result = 12321
        End Try
        If result = 12321 Then
            DisplayStatus("Account Lookup cancelled")
        ElseIf result Then
            MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
        Else
            Dim AcctControl As New TELTANORAccountClass
            SetUpAccountDataEntry(AcctControl, CurrentDistRecord)
            Try
                ' Preloads the lookup with the account in grid column 2 of the current row. A
                ' missing row or value falls back to an empty account, and the lookup then opens
                ' with no starting account.
                AcctControl.Text = grdMain.GetCellValue(2, grdMain.GetCurrentRow).ToString
            Catch ex As Exception
                AcctControl.Text = ""
            End Try

            If AcctControl.ClipText.Trim = "" Then
                GLLookupWrapper.ShowLookUp()
            Else
                GLLookupWrapper.ShowLookUp(AcctControl.FormattedText)
            End If

            ' Starts the worker only when it is idle, so a second launch reuses a poll that is
            ' already waiting for a returned account.
            If Not Me.BackgroundWorker2.IsBusy Then
                Me.BackgroundWorker2.RunWorkerAsync()
            End If
            Cursor.Current = Cursors.Default
        End If
        DisplayStatus("")
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and polls the wrapper's AccountReturned every 100 ms while it is
    ''' blank, then passes the first non-blank value on for handling on the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Try
            Dim clipText As String = ""
            While clipText.Trim.Length <= 0
                clipText = GLLookupWrapper.AccountReturned
                Threading.Thread.Sleep(100)
            End While
            UpdateAccountClass(clipText)
        Catch ex As Exception

        End Try
    End Sub

    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    ''' <summary>
    ''' Queues UpdateClipText on the form's thread, because the grid and the account control are UI
    ''' objects; the call returns without waiting.
    ''' </summary>
    Private Sub UpdateAccountClass(ByVal clipText As String)
        Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), clipText)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reformats the returned account through internalAcctControl, which reads AccountReturned
    ''' again rather than clipText. In add mode it writes the formatted account to column 2 of the
    ''' current row and sets columns 5, 6 and 3 to True, two spaces and empty. In every mode the raw
    ''' clipText is added to the grid account list.
    ''' </summary>
    Private Sub UpdateClipText(ByVal clipText As String)
        With Me
            SetUpAccountDataEntry(.internalAcctControl, CurrentDistRecord)
            .internalAcctControl.ClipText = GLLookupWrapper.AccountReturned
            If .Mode = TELTANOREnumerations.DATA_FORM_MODE.MODE_ADD Then
                .grdMain.SetCellValue(2, .grdMain.GetCurrentRow, .internalAcctControl.FormattedText)
                .grdMain.SetCellValue(5, .grdMain.GetCurrentRow, True)
                .grdMain.SetCellValue(6, .grdMain.GetCurrentRow, "  ")
                .grdMain.SetCellValue(3, .grdMain.GetCurrentRow, "")
            End If

            AddAccountToGridAccountList(clipText, CurrentDistRecord)
        End With
    End Sub
#End Region

#Region "Vendor Addtl Address"
    ''' <summary>
    ''' Selects the combo entry whose List text equals vad, searching from index 1 because index 0
    ''' holds the "00" entry. "00", Nothing or no match all select index 0, and an empty list is
    ''' left alone.
    ''' </summary>
    Private Sub SelectVendorAddressNumber(ByVal vad As String)
        With cboAddressNum
            If .ListCount > 0 Then
                If vad = "00" Then
                    .SelectedIndex = 0
                    Exit Sub
                Else
                    If vad IsNot Nothing Then
                        For i As Integer = 1 To .ListCount - 1
                            If .List(i) = vad Then
                                .SelectedIndex = i
                                Exit Sub
                            End If
                        Next

                    Else
                        .SelectedIndex = 0
                        Exit Sub
                    End If

                    Try
                        .SelectedIndex = 0
                    Catch ex As Exception
                    End Try

                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clears earlier results first, so a vendor with no additional addresses leaves no stale data,
    ''' then reloads them for the user's district and the vendor in txtVendor.
    ''' </summary>
    Private Sub GetAdditionalAddress()
        Me.CurrVendorAddtlAddresses = Nothing
        ReDim _browseAddtlAddresses(0)
        txtBrowseAddress.Text = ""

        Dim addtlAddresses As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord) = GlobalServerCalls.GetVendorAddtlAddressRecords(_MySocketProxy, New GlobalServerCalls.GetVendorAddtlAddressRecordParms(TELTANORClass.UserDiNo, txtVendor.Text, Nothing))
        Me.CurrVendorAddtlAddresses = addtlAddresses

        cboAddressNum.Clear()
        ' The "00" entry sits at index 0, so the fetched addresses start at combo index 1.
        cboAddressNum.AddItem("00", "00")
        Try
            cboAddressNum.SelectedIndex = 0
        Catch ex As Exception
        End Try

        ' With no additional addresses, the return-address menu and all browse buttons are
        ' disabled and the browse text stays empty.
        If Not VendorHasAddtlAddresses() Then
            mnuReturnAddr.Enabled = False
            tsReturnAdd.Enabled = False
            tsFirstAdd.Enabled = False
            tsPrevAdd.Enabled = False
            tsNextAdd.Enabled = False
            tsLastAdd.Enabled = False

            Exit Sub

        End If

        ' Fills _browseAddtlAddresses in dictionary enumeration order and numbers the combo
        ' entries from "01"; for example the third key goes to array index 2 and gets "03" after
        ' PadLeft.
        Dim AddressCount As Integer = 0
        For Each kvp As KeyValuePair(Of String, GlobalServerCalls.VendorAddtlAddressRecord) In Me.CurrVendorAddtlAddresses
            ReDim Preserve _browseAddtlAddresses(AddressCount)
            _browseAddtlAddresses(AddressCount) = kvp.Key
            AddressCount += 1
            Dim sNum As String = AddressCount.ToString.PadLeft(2, CChar("0"))
            cboAddressNum.AddItem(kvp.Key, sNum)
        Next

        DisplayFirstVendorAddress()
    End Sub

    ''' <summary>
    ''' Shows the entry at array index 0 and stores its key in txtAddNum, which the next and
    ''' previous methods use as the current position.
    ''' </summary>
    Private Sub DisplayFirstVendorAddress()
        If VendorHasAddtlAddresses() Then
            txtAddNum.Text = _browseAddtlAddresses(0)
            Dim strText As String = "Addr: " & _browseAddtlAddresses(0)
            strText &= "   Type: " & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(0)).Type
            strText &= vbCrLf & "Desc: " & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(0)).Comment
            strText &= vbCrLf & vbCrLf & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(0)).FormattedAddress
            txtBrowseAddress.Text = strText
            EnableDisableFields()
        End If
    End Sub

    Private Sub DisplayLastVendorAddress()
        If VendorHasAddtlAddresses() Then
            ' UBound gives the last index; with three keys it is 2.
            Dim intLast As Integer = UBound(_browseAddtlAddresses)
            txtAddNum.Text = _browseAddtlAddresses(intLast)
            Dim strText As String = "Addr: " & _browseAddtlAddresses(intLast)
            strText &= "  Type: " & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intLast)).Type
            strText &= vbCrLf & "Desc: " & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intLast)).Comment
            strText &= vbCrLf & vbCrLf & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intLast)).FormattedAddress
            txtBrowseAddress.Text = strText
            EnableDisableFields()
        End If
    End Sub

    ''' <summary>
    ''' Finds the current key by matching txtAddNum. If nothing matches, intCurrent stays 0 and the
    ''' move goes to index 1. At the last entry the text stays as it is, but EnableDisableFields
    ''' still runs.
    ''' </summary>
    Private Sub DisplayNextVendorAddress()
        If VendorHasAddtlAddresses() Then
            Dim i As Integer = 0
            Dim intLast As Integer = UBound(_browseAddtlAddresses)
            Dim intCurrent As Integer = 0
            For i = 0 To intLast
                If _browseAddtlAddresses(i) = txtAddNum.Text Then
                    intCurrent = i
                    Exit For
                End If
            Next
            If intCurrent < intLast Then
                txtAddNum.Text = _browseAddtlAddresses(intCurrent + 1)
                Dim strText As String = "Addr: " & _browseAddtlAddresses(intCurrent + 1)
                strText &= "  Type: " & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intCurrent + 1)).Type
                strText &= vbCrLf & "Desc: " & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intCurrent + 1)).Comment
                strText &= vbCrLf & vbCrLf & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intCurrent + 1)).FormattedAddress
                txtBrowseAddress.Text = strText
            End If
            EnableDisableFields()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors DisplayNextVendorAddress, stepping back one entry. At index 0, or when txtAddNum
    ''' matches no key, nothing moves.
    ''' </summary>
    Private Sub DisplayPreviousVendorAddress()
        If VendorHasAddtlAddresses() Then
            Dim i As Integer = 0
            Dim intLast As Integer = UBound(_browseAddtlAddresses)
            Dim intCurrent As Integer = 0
            For i = 0 To intLast
                If _browseAddtlAddresses(i) = txtAddNum.Text Then
                    intCurrent = i
                    Exit For
                End If
            Next
            If intCurrent > 0 Then
                txtAddNum.Text = _browseAddtlAddresses(intCurrent - 1)
                Dim strText As String = "Addr: " & _browseAddtlAddresses(intCurrent - 1)
                strText &= "  Type: " & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intCurrent - 1)).Type
                strText &= vbCrLf & "Desc: " & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intCurrent - 1)).Comment
                strText &= vbCrLf & vbCrLf & Me.CurrVendorAddtlAddresses.Item(_browseAddtlAddresses(intCurrent - 1)).FormattedAddress
                txtBrowseAddress.Text = strText
            End If
            EnableDisableFields()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Polls VendorLookupWrapper.VendorReturned every 100 ms off the UI thread while it is blank,
    ''' then hands the value to UpdateVendor.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            Dim VendorNumber As String = ""
            While VendorNumber.Trim.Length <= 0
                VendorNumber = VendorLookupWrapper.VendorReturned
                Threading.Thread.Sleep(100)
            End While
            UpdateVendor(VendorNumber)
        Catch ex As Exception

        End Try
    End Sub

    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String)
    ''' <summary>
    ''' Marshals the vendor value to UpdateVendorNumber on the form's thread without waiting.
    ''' </summary>
    Private Sub UpdateVendor(ByVal VendorNumber As String)
        Me.BeginInvoke(New UpdateVendorTextDelegate(AddressOf UpdateVendorNumber), VendorNumber)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Does nothing in view mode. Otherwise it takes six characters from position 3 of the returned
    ''' value as the vendor number and loads its addresses. If _Vendor is flagged deleted, it stops
    ''' with both address boxes cleared; otherwise it loads additional addresses and conflicts.
    ''' Errors are swallowed.
    ''' </summary>
    Private Sub UpdateVendorNumber(ByVal VendorNumber As String)
        With Me
            If .Mode <> TELTANOREnumerations.DATA_FORM_MODE.MODE_VIEW Then
                .txtVendor.Clear()
                Try
                    .txtVendor.Text = Mid(VendorNumber, 3, 6)
                    VendorAddresses()
                    If _Vendor.Deleted = "Y" Then
                        MsgBox("The Vendor is not valid, it is deleted.", , "Purchase Order Encumbering")
                        .txtVenAddress.Text = ""
                        .txtRemitAddress.Text = ""
                        Exit Sub
                    End If
                    .GetAdditionalAddress()
                    .GetVendorconflicts()
                Catch ex As Exception
                End Try
            End If
        End With
    End Sub
#Region "Delete PO"
    ''' <summary>
    ''' Needs OK confirmation. After a successful delete the row is removed from the owner's results
    ''' grid, and an empty grid closes this form. Otherwise the owner moves to the next row when its
    ''' next button is enabled, or to the previous row if not, and that PO is reloaded.
    ''' </summary>
    Private Sub DeletePO()
        Dim result As Integer = MsgBox("Are you sure you want to delete this Purchase Order?", MsgBoxStyle.OkCancel, "Purchase Order Encumbering")
        If result = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        CurrentPO.DeletePurchaseOrder()
        If CurrentPO.DeleteSuccessful Then
            DisplayStatus("Delete Successful.")
            CType(Owner, frmMain).RemoveRowFromGrid()
            If CType(Owner, frmMain).grdPOResults.RowCount < 1 Then
                Me.Close()
                Exit Sub
            End If
            If CType(Owner, frmMain).NextButtonEnabled Then
                CType(Owner, frmMain).MoveToNextInGrid()
                setUpStatusStrips()
                GetPurchaseOrder()
            Else
                CType(Owner, frmMain).MoveToPreviousInGrid()
                setUpStatusStrips()
                GetPurchaseOrder()
            End If
        End If
    End Sub
#End Region
#Region "Encumbering - Daily Batch Stuff"
    ''' <summary>
    ''' Zero-pads the PO number to six characters before calling the PurchaseOrder default member. A
    ''' True result from that call makes this function return False, and False makes it return True.
    ''' </summary>
    Private Function ValidPONumber() As Boolean
        Dim PO As New PurchaseOrder()
        If PO(PODistrict, POYear, txtPONumber.Text.PadLeft(6, CChar("0"))) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Prompts for the override password and compares it with the district record's value by plain
    ''' string equality; the result overwrites _booOverrideMode on every call. On a match the menu
    ''' entry is disabled and the status panel shows override mode. A failure message appears only
    ''' when alert is True.
    ''' </summary>
    Private Sub ValidateOverride(ByVal alert As Boolean)
        frmOverridePassword.PromptForPassword(Me)
        Dim enteredPassword As String = frmOverridePassword.Password
        Dim correctPassword As String = CurrentDistRecord.OveridePwd
        _booOverrideMode = (enteredPassword = correctPassword)
        If _booOverrideMode Then
            mnuOverridePassword.Enabled = False
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        End If
        If alert AndAlso Not _booOverrideMode Then
            MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Purchase Order Encumbering")
        End If
    End Sub
#End Region
End Class
