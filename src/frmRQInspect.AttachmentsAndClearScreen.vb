' Downloads and shows PDF documents for the current requisition from a toolbar menu, reports
' whether the requisition and its PO have attachments, clears the form's fields and builds the
' vendor and remit-to address text. The PDF handler takes a record index from the clicked menu
' item's name and looks it up in P_PDFData or C_PDFData. It then reuses a copy already in the
' user's temp folder, or fetches the file through GlobalServerCalls.RetrievePDF and writes it
' there, and opens it in QSSPDFReader. The shared gettingPDF flag blocks overlapping downloads and
' is released in the Finally block. VendorAddresses reads _Vendor right after calling
' VendorRecord, so the record must be loaded by that call.
Option Strict Off
Option Explicit On

Imports System.IO
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem
Imports System.Text
Imports Com.IxroliaTechnologies.Utility
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases
Imports QSSNETPOReqLookup

Partial Public Class frmRQInspect
    Inherits Form

    ''' <summary>
    ''' Handles menu items whose names carry a "_P" or "_C" marker followed by the record index.
    ''' Both markers are tested in turn, so a name containing both would run both blocks.
    ''' </summary>
    Private Sub tsbPDFMenu_Click(sender As Object, e As EventArgs) Handles tsbPDFMenu.Click
        ' This return sits outside the Try, so it leaves the flag owned by the download already in
        ' progress untouched; returns inside the Try pass through the Finally block, which clears
        ' the flag.
        If gettingPDF = True Then Exit Sub
        Try

            If gettingPDF = True Then
                Exit Sub

            Else
                gettingPDF = True

            End If
            Dim FileName As String
            Dim FileFullName As String
            Dim clickedItem As ToolStripItem = CType(sender, ToolStripItem)
            Dim PDFIndex As Integer

            Dim name As String = clickedItem.Name

            If name.Contains("_P") Then

                Dim str As String = clickedItem.Name
                Dim start As Integer = InStr(str, "_")
                Dim length As Integer = str.Length - start

                ' InStr is 1-based, and start + 2 skips the underscore and the marker letter. For
                ' "mnu_P3", start is 4, length is 2 and Mid(str, 6, 2) yields "3", so PDFIndex is
                ' 3. A name with no digits after the letter makes CInt throw, and the outer Catch
                ' reports it.
                PDFIndex = CInt(Mid(str, start + 2, length))


                '****To see if the downloaded file is already existing ****Begin****
                Dim RP_FullFileName As String
                Dim RP_StorageFileName As String
                Dim RP_StorageFileType As String


                Try
                    ' An index outside Records throws here and is swallowed, so the code goes on
                    ' to the download block, where the same lookup fails again and reaches the
                    ' outer handler.
                    RP_StorageFileName = P_PDFData.Records(PDFIndex).DocID
                    RP_StorageFileType = P_PDFData.Records(PDFIndex).FileType

                    ' If there already is a downloaded file... asks the user if he wants to overwite it
                    RP_FullFileName = TELTANORPathDataQCCUser & "\temp\" & RP_StorageFileName & "." & RP_StorageFileType

                    If System.IO.File.Exists(RP_FullFileName) Then

                        ' Answering No reuses the cached copy and returns without contacting the
                        ' server. The Finally block still clears gettingPDF.
                        If MsgBox("Overwrite aleady existing file? " & "(" & RP_FullFileName & ")", vbYesNo, "Download File") = vbNo Then

                            'Show the PDF File
                            Dim myPDFReader As New TELTANORSystem.QSSPDFReader
                            With myPDFReader
                                ' The same window settings are used on all four display paths in
                                ' this handler.
                                .FormTop = 1
                                .FormLeft = 1
                                .FormWidth = 500
                                .FormHeight = 600
                                .MaximizeWindow = True
                            End With

                            myPDFReader.ShowPDFFile(RP_StorageFileName & "." & RP_StorageFileType, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                            Exit Sub
                        Else
                            ' The old copy is removed before the download. The StreamWriter below
                            ' overwrites any copy that could not be removed.
                            System.IO.File.Delete(RP_FullFileName)

                        End If
                    End If

                Catch ex As Exception

                End Try


                ' The request carries district, document ID, four-digit year, record key and type
                ' "P". After RetrievePDF fills it, FileName() gives the local file name and
                ' FileAsString gives the content written below.
                Dim myfile As New GlobalServerCalls.RetrievePDFData

                myfile.District = CurrentReq.District
                myfile.DocID = P_PDFData.Records(PDFIndex).DocID
                myfile.Year = GetFourDigitYear(CurrentReq.Year)
                myfile.DocKey = P_PDFData.Records(PDFIndex).Key
                myfile.DocType = "P"

                GlobalServerCalls.RetrievePDF(myfile, Me)

                FileName = TELTANORPathDataQCCUser & "\temp\" & myfile.FileName()

                Dim success As Boolean

                Try
                    ' Passing False creates the file or truncates an existing one. The content is
                    ' written as text in the system default encoding.
                    Dim sw As New StreamWriter(FileName, False, System.Text.Encoding.Default)
                    sw.Write(myfile.FileAsString)
                    sw.Close()
                    ' success decides whether the viewer is opened. A failed write has already
                    ' been reported by the message box in the Catch.
                    success = True
                Catch ex As Exception
                    success = False
                    MsgBox("Unable to save the PDF file: " & ex.Message, vbExclamation, "Download File")
                End Try

                'Show the PDF File
                Try
                    ' A failed write shows nothing here; the user was told of it above.
                    If success Then
                        Dim myPDFReader As New TELTANORSystem.QSSPDFReader
                        With myPDFReader
                            .FormTop = 1
                            .FormLeft = 1
                            .FormWidth = 500
                            .FormHeight = 600
                            .MaximizeWindow = True
                        End With
                        myPDFReader.ShowPDFFile(myfile.FileName, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                    End If
                Catch ex As Exception

                End Try

            End If


            ' Mirrors the "_P" block but reads C_PDFData, requests DocType "C" and writes to
            ' FileFullName.
            If name.Contains("_C") Then
                Dim str As String = clickedItem.Name
                Dim start As Integer = InStr(str, "_")
                Dim length As Integer = str.Length - start

                PDFIndex = CInt(Mid(str, start + 2, length))


                '****To see if the downloaded file is already existing ****Begin****
                Dim RC_FullFileName As String
                Dim RC_StorageFileName As String
                Dim RC_StorageFileType As String


                Try
                    ' As in the "_P" block, a bad index is ignored here and surfaces again at the
                    ' download lookup.
                    RC_StorageFileName = C_PDFData.Records(PDFIndex).DocID
                    RC_StorageFileType = C_PDFData.Records(PDFIndex).FileType

                    ' If there already is a downloaded file... asks the user if he wants to overwite it
                    RC_FullFileName = TELTANORPathDataQCCUser & "\temp\" & RC_StorageFileName & "." & RC_StorageFileType

                    If System.IO.File.Exists(RC_FullFileName) Then

                        ' No shows the existing copy and returns. Yes deletes it so the fresh
                        ' download replaces it.
                        If MsgBox("Overwrite aleady existing file? " & "(" & RC_FullFileName & ")", vbYesNo, "Download File") = vbNo Then

                            'Show the PDF File
                            Dim myPDFReader As New TELTANORSystem.QSSPDFReader
                            With myPDFReader
                                .FormTop = 1
                                .FormLeft = 1
                                .FormWidth = 500
                                .FormHeight = 600
                                .MaximizeWindow = True
                            End With

                            myPDFReader.ShowPDFFile(RC_StorageFileName & "." & RC_StorageFileType, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                            Exit Sub
                        Else
                            System.IO.File.Delete(RC_FullFileName)

                        End If
                    End If

                Catch ex As Exception

                End Try

                Dim myfile As New GlobalServerCalls.RetrievePDFData

                myfile.District = CurrentReq.District
                myfile.DocID = C_PDFData.Records(PDFIndex).DocID
                myfile.Year = GetFourDigitYear(CurrentReq.Year)
                myfile.DocKey = C_PDFData.Records(PDFIndex).Key
                myfile.DocType = "C"

                ' The form is passed along with the request object, which holds the file name and
                ' content read afterwards.
                GlobalServerCalls.RetrievePDF(myfile, Me)

                FileFullName = TELTANORPathDataQCCUser & "\temp\" & myfile.FileName()

                Dim success As Boolean

                Try
                    ' Same write as the "_P" path: overwrite the temp file, then show it only if
                    ' the write succeeded.
                    Dim sw As New StreamWriter(FileFullName, False, System.Text.Encoding.Default)
                    sw.Write(myfile.FileAsString)
                    sw.Close()
                    success = True
                Catch ex As Exception
                    success = False
                    MsgBox("Unable to save the PDF file: " & ex.Message, vbExclamation, "Download File")
                End Try

                'Show the PDF File
                Try
                    If success Then
                        Dim myPDFReader As New TELTANORSystem.QSSPDFReader
                        With myPDFReader
                            .FormTop = 1
                            .FormLeft = 1
                            .FormWidth = 500
                            .FormHeight = 600
                            .MaximizeWindow = True
                        End With
                        myPDFReader.ShowPDFFile(myfile.FileName, TELTANORPathDataQCCUser & "\temp\", UseQSSPDFReader)
                    End If
                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception
            ' Failures outside the inner Try blocks land here, such as a bad index, a failed
            ' server call or a missing record.
            MsgBox("Unable to download the PDF file: " & ex.Message, vbExclamation, "Download File")
            Exit Sub
        Finally
            ' Runs on every exit from the Try, including the early Exit Sub after showing a cached
            ' copy, so a new click is accepted afterwards.
            gettingPDF = False
        End Try

    End Sub

    ''' <summary>
    ''' Sets the link text to "Attachment Req/PO: r/p". For example, a requisition with an
    ''' attachment and a PO without one gives "Attachment Req/PO: Y/N".
    ''' </summary>
    Private Sub GetAttachments()
        Try
            Dim ReqKey As Requisition = CurrentReq
            ' The lookup is keyed by district, year, requisition number and PO number of
            ' CurrentReq.
            Dim AttmResults As GlobalServerCalls.AttachmentData = GlobalServerCalls.GetAttachments(EntryPoint._MySocketProxy, ReqKey.District, ReqKey.Year, ReqKey.ReqNumber, ReqKey.PONumber)
            Dim rAtt, pAtt As String
            If AttmResults.ReqHasAttachment Then
                rAtt = "Y"
            Else
                rAtt = "N"
            End If

            If AttmResults.POHasAttachment Then
                pAtt = "Y"
            Else
                pAtt = "N"
            End If

            ' Only for the "QDBI" server type, files known to _frmViewFilesQuick can turn a flag
            ' to "Y". They never turn a server-reported "Y" back to "N".
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                If _frmViewFilesQuick.POHasFiles Then
                    pAtt = "Y"
                End If
                If _frmViewFilesQuick.ReqHasFiles Then
                    rAtt = "Y"
                End If
            End If

            ' Any exception before this line leaves the link text unchanged; ClearScreen blanks it
            ' beforehand.
            lnkAttachments.Text = "Attachment Req/PO: " & rAtt & "/" & pAtt
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Resets the address fields, the attachment link, the controls directly inside grpMain, and
    ''' the begin/end combo boxes.
    ''' </summary>
    Private Sub ClearScreen()

        'added code for addresses
        cboAddressNum.Clear()
        ' The address combo is re-seeded with the "00 - Default" entry, so it holds one item after
        ' clearing.
        cboAddressNum.AddItem("00 - Default", "00")

        txtVenAddress.Clear()
        txtRemitAddress.Clear()

        txtAltAddress.Clear()
        txtBrowseAddress.Clear()
        txtAddNum.Clear()

        lnkAttachments.Text = ""

        ' Only direct children of grpMain are visited, and the exact type comparison means
        ' subclasses of these control types and controls inside nested containers are left alone.
        For Each C1 As Control In grpMain.Controls
            If C1.GetType Is GetType(TELTANORCheckBox) Then

                CType(C1, CheckBox).Checked = False
            ElseIf C1.GetType Is GetType(TELTANORComboBox) Then
                ' Setting SelectedIndex to 0 throws on a combo with no items; the error is ignored
                ' and the combo is left as it was.
                Try
                    CType(C1, ComboBox).SelectedIndex = 0
                Catch ex As Exception
                End Try
            ElseIf C1.GetType Is GetType(TELTANORDateTimePicker2) Then
                CType(C1, TELTANORDateTimePicker2).ClearDate()
            ElseIf C1.GetType Is GetType(TELTANORTextBox) Then
                CType(C1, TELTANORTextBox).Clear()
            ElseIf C1.GetType Is GetType(MaskedTextBox) Then
                CType(C1, MaskedTextBox).Clear()
            ElseIf C1.GetType Is GetType(TELTANORMoneyTextBoxControl) Then
                CType(C1, TELTANORMoneyTextBoxControl).Clear()
            End If
        Next

        ' Each begin/end combo is reset in its own Try, so an empty list in one does not stop the
        ' rest from being reset.
        Try
            cboBeg1.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboBeg2.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboBeg3.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboBeg4.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboBeg5.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboEnd1.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboEnd2.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboEnd3.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboEnd4.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Try
            cboEnd5.SelectedIndex = 0
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Fills txtVenAddress and txtRemitAddress from _Vendor, or blanks them when the vendor is
    ''' inactive or has no number.
    ''' </summary>
    Private Sub VendorAddresses()

        VendorRecord()

        With lblInactiveVendor
            ' The label shows when Deleted is non-empty and found within "IY", such as "I" or "Y".
            ' For example, a Deleted value of "N" hides it and processing continues.
            .Visible = Not String.IsNullOrEmpty(_Vendor.Deleted) AndAlso "IY".Contains(_Vendor.Deleted)
            If .Visible Then
                txtVenAddress.Text = ""
                txtRemitAddress.Text = ""
                DisplayStatus("The Vendor is not valid, it is deleted.")
                ' An inactive vendor leaves both address boxes blank and keeps the status message.
                Exit Sub
            End If
        End With

        ' Clears any earlier inactive-vendor message before the addresses are shown.
        DisplayStatus(String.Empty)

        ' With no vendor number there is nothing to format, so both boxes are emptied.
        If _Vendor.No Is Nothing Then
            txtVenAddress.Text = ""
            txtRemitAddress.Text = ""
            Exit Sub
        Else

            'Added Code for Addresses from GLB_Address
            With _Vendor
                Dim VenAddress As String = .Name
                VenAddress = VenAddress & vbCrLf & .Addr1
                If .Addr2.Trim <> "" Then
                    VenAddress = VenAddress & vbCrLf & .Addr2
                End If
                If .Addr3.Trim <> "" Then
                    VenAddress = VenAddress & vbCrLf & .Addr3
                End If
                VenAddress = VenAddress & vbCrLf & .City.Trim
                VenAddress = VenAddress & ", " & .State.Trim
                VenAddress = VenAddress & "  " & .Zip
                ' When the remit name, three address lines, city and state are all blank, the
                ' remit box repeats the vendor address. Rzip is not part of that test.
                txtVenAddress.Text = VenAddress

                'added code for Remit to address
                If (.Rname.Trim = "") And (.Raddr1.Trim = "") And (.Raddr2.Trim = "") And (.Raddr3.Trim = "") And (.Rcity.Trim = "") And (.Rstate.Trim = "") Then
                    'VenAddress depends if address 2 and 3 were entered
                    VenAddress = .Name
                    VenAddress = VenAddress & vbCrLf & .Addr1
                    If .Addr2.Trim <> "" Then
                        VenAddress = VenAddress & vbCrLf & .Addr2
                    End If
                    If .Addr3.Trim <> "" Then
                        VenAddress = VenAddress & vbCrLf & .Addr3
                    End If
                    VenAddress = VenAddress & vbCrLf & .City.Trim
                    VenAddress = VenAddress & ", " & .State.Trim
                    VenAddress = VenAddress & "  " & .Zip
                    txtRemitAddress.Text = VenAddress
                Else
                    'Remit2Address depends if address 2 and 3 were entered
                    VenAddress = .Rname
                    ' Otherwise the remit address is built from the R-prefixed fields in the same
                    ' layout as the vendor address.
                    VenAddress = VenAddress & vbCrLf & .Raddr1
                    If .Raddr2.Trim <> "" Then
                        VenAddress = VenAddress & vbCrLf & .Raddr2
                    End If
                    If .Raddr3.Trim <> "" Then
                        VenAddress = VenAddress & vbCrLf & .Raddr3
                    End If
                    VenAddress = VenAddress & vbCrLf & .Rcity.Trim
                    VenAddress = VenAddress & ", " & .Rstate.Trim
                    VenAddress = VenAddress & "  " & .Rzip
                    txtRemitAddress.Text = VenAddress

                End If
            End With

        End If

    End Sub

End Class
