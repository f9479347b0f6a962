' Windows form that shows one purchase order's change-order history and opens the dialogs that
' record each kind of change against it. The constructor receives the purchase order and vendor.
' Load checks POCO security, loads change-order info, history and requisition into CurrentCO, then
' fills the header fields, history grid, PDF menus and menu enablement in that order. Every change
' menu first runs HaveXOData, which validates the effective date and note and adds a new change
' record to CurrentCO, then opens a modal dialog on that shared object; when the shared flag
' booUpdateOnReturn comes back True, the form re-reads everything and redraws. The note box is
' limited to four wrapped lines held in _strHoldArray, and the PDF menus download purchase order
' and change order documents into the user's temp folder before showing them.
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports System.IO

''' <summary>
''' Change-order screen for a single purchase order; CurrentCO is the shared object every child
''' dialog reads and updates.
''' </summary>
Public Class frmChangeOrder
    ''' <summary>
    ''' Recreated on every setUpStatusStrips call, so it always matches the current Mode.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Message panel taken from the status strip manager; its Paint event is routed to
    ''' PaintMessagePanel, which draws the PO, requisition and vendor summary.
    ''' </summary>
    Private _tslEmployee As ToolStripStatusLabel
    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE
    ''' <summary>
    ''' Replaced by the constructor argument, so it can be Nothing if the caller passed Nothing;
    ''' Load checks for that before any other use.
    ''' </summary>
    Private CurrentPO As New PurchaseOrder
    ''' <summary>
    ''' Replaced with a fresh ChangeOrder in Load and after that only mutated; the change dialogs
    ''' receive this same instance, and the form re-reads into it after they report an update.
    ''' </summary>
    Private CurrentCO As New ChangeOrder
    ''' <summary>
    ''' Replaced by the constructor argument; only its Name is used, appended to the vendor text in
    ''' the status panel.
    ''' </summary>
    Private _Vendor As New GLDSYS.VENDOR("Initialize")

    ''' <summary>
    ''' POCO permission flags; Load refuses to open when POCOEnabled is off, and EnableDisableFields
    ''' and HaveXOData read the remaining flags.
    ''' </summary>
    Friend _USERSEC_POCO As UserSecurityManager.USERSEC_POCO
    ''' <summary>
    ''' Note text captured on each key press, before the keystroke is applied, so TextChanged can
    ''' restore it when a change overflows the line limit.
    ''' </summary>
    Private _HoldtxtNote As String = Nothing
    ''' <summary>
    ''' Maximum number of wrapped note lines a change record may carry; txtNote_TextChanged rejects
    ''' edits that produce more.
    ''' </summary>
    Private _BlankLines As Integer = 4
    ''' <summary>
    ''' Note text split into wrapped lines by LoadCommentsIntoArray; HaveXOData passes it to
    ''' AddNewXORecord as the description of the new change.
    ''' </summary>
    Private _strHoldArray() As String = Nothing
    ''' <summary>
    ''' Purchase order ("P") PDF records; menu item names carry an index into its Records array.
    ''' </summary>
    Private P_PDFData As New GlobalServerCalls.PDFData
    ''' <summary>
    ''' Change order ("C") PDF records, indexed the same way as P_PDFData through menu item names.
    ''' </summary>
    Private C_PDFData As New GlobalServerCalls.PDFData
    ''' <summary>
    ''' Re-entrancy guard for tsbPDFMenu_Click, so a second click during a download is ignored until
    ''' the first finishes.
    ''' </summary>
    Private gettingPDF As Boolean = False

    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = value
            ' Rebuilds the status strips so the message panel and mode display follow the new
            ' mode.
            Call setUpStatusStrips()
        End Set
    End Property

    ''' <summary>
    ''' Stores the purchase order and vendor, prepares the date pickers and security flags, then
    ''' sets Mode; data loading waits for Load.
    ''' </summary>
    Public Sub New(ByVal formMode As TELTANOREnumerations.DATA_FORM_MODE, ByVal holdPurchaseOrder As PurchaseOrder, ByVal Vendor As GLDSYS.VENDOR)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        CurrentPO = holdPurchaseOrder
        _Vendor = Vendor
        ' Add any initialization after the InitializeComponent() call.
        ChangeDatePickerStyle(Me, TELTANOREnumerations.TELTANORDatePickerStyle.Normal)
        ClearDates(Me)
        ' Prepares the POCO security flags that Load and EnableDisableFields read later.
        _USERSEC_POCO.Initialize()
        ' Set through the property rather than the field, so the status strips are built right
        ' after construction.
        Me.Mode = formMode
    End Sub

    ''' <summary>
    ''' Opens the PDF search modally in POCO mode; errors from the dialog are swallowed, and it is
    ''' disposed once it closes.
    ''' </summary>
    Private Sub mnuPOCOPDFSearch_Click(sender As Object, e As EventArgs) Handles mnuPOCOPDFSearch.Click
        Dim PDFSearchDialog As New frmPDFSearch(frmPDFSearch.PDFCallingMode.POCO)
        Try
            PDFSearchDialog.ShowDialog(Me)
        Catch ex As Exception

        End Try
        PDFSearchDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Any key press on the form clears the status text, including the limited-options notice set
    ''' in Load.
    ''' </summary>
    Private Sub frmChangeOrder_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Mouse movement over the form also clears the status message.
    ''' </summary>
    Private Sub frmChangeOrder_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        Call DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Loads everything the screen needs; each failed precondition shows a message, closes the form
    ''' and stops, so the later steps run only for a valid PO with POCO enabled.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If IsNothing(CurrentPO) Then
            MsgBox("There is not a Purchase Order", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Me.Close()
            Exit Sub
        End If

        Call CloseProgress()

        ' Checked before any data is read, so a user without POCO access never triggers the
        ' database calls below.
        If Not _USERSEC_POCO.POCOEnabled Then
            MsgBox("Purchase Order Change Orders is not enabled in POCO security.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Me.Close()
            Exit Sub
        End If

        Call LoadSettings()
        Call SetupToolbar()
        Call SetupMenuIcons()
        Call setUpStatusStrips()
        ' Grid output files go to the same per-user temp folder the PDF cache uses.
        grdData.FileSaveLocation = TELTANORPathDataIXSARIXUser & "\temp\"
        ' Columns must exist before LoadData, which writes cells by column index 0 to 6.
        Call FormatGrid()

        ' Fresh object for this PO; GetPOCOInfo fills it, and a False result closes the form with
        ' its dbError text.
        CurrentCO = New ChangeOrder()

        ' Try to Get the PO Co Info
        If Not CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber) Then
            MsgBox(CurrentCO.dbError, MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Me.Close()
            Exit Sub
        End If
        ' The district is left-padded with zeros to three characters, e.g. "7" becomes "007", and
        ' the year is widened to four digits; the same keys are reused on every reload below. The
        ' result of the history read is not checked, so an empty history just leaves the grid
        ' blank.
        CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
        '*****get requisiton information as well, will determine order changes possibility
        CurrentCO.COGetRequisition()
        ' Header, history, PDF menus and enablement run in this order because EnableDisableFields
        ' reads ReqNumber, payment and cancel state that the reads above have filled.
        Call LoadData()
        Call GetPDFFiles()
        Call EnableDisableFields()

        ' A requisition number of "000000" or blank means no requisition; EnableDisableFields has
        ' already cut the menus down to cancel/uncancel, so this only tells the user why.
        If (CurrentCO.ReqNumber = "000000" Or CurrentCO.ReqNumber.Trim() = "") AndAlso (_USERSEC_POCO.AllowPOOnly) Then
            DisplayStatus("No requisition exists for this PO.  POCO options are limited!")
        End If

    End Sub

    ''' <summary>
    ''' Saves form and grid layout, then records in _HoldCONumber the highest change sequence number
    ''' for this PO.
    ''' </summary>
    Private Sub frmChangeOrder_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call SaveSettings()

        Try
            If IsNothing(CurrentCO.ChangeHistory) Then
                _HoldCONumber = ""
            Else
                Dim intHoldLastCO As Integer = 0
                ' Takes the numeric maximum of SeqNum over the whole history, not the first or
                ' last entry; a SeqNum that will not convert counts as 0.
                For idx As Integer = 0 To UBound(CurrentCO.ChangeHistory)
                    Dim intHoldBreakCONumber As Integer = 0
                    Try
                        intHoldBreakCONumber = CInt(CurrentCO.ChangeHistory(idx).SeqNum)
                    Catch ex As Exception
                    End Try
                    If intHoldBreakCONumber > intHoldLastCO Then
                        intHoldLastCO = intHoldBreakCONumber
                    End If
                Next
                ' Padded to two digits, e.g. SeqNums "01", "07" and "03" give 7, stored as "07";
                ' if every entry fails to convert the result is "00", and a missing history or any
                ' other failure gives "".
                _HoldCONumber = intHoldLastCO.ToString.PadLeft(2, "0"c)
            End If
        Catch ex As Exception
            _HoldCONumber = ""
        End Try


    End Sub

    ''' <summary>
    ''' Opens the reset dialog modelessly on the shared CurrentCO, so this form stays usable while
    ''' it is open.
    ''' </summary>
    Private Sub mnuResetPrintDate_Click(sender As Object, e As EventArgs) Handles mnuResetPrintDate.Click
        Dim ResetPrintDateDialog As New frmChangeResetPrint(CurrentCO)
        Try
            ' When the dialog raises PrintDateReset, RefreshData re-reads the history so the
            ' Printed column updates without reopening the form.
            AddHandler ResetPrintDateDialog.PrintDateReset, AddressOf RefreshData
            ResetPrintDateDialog.Show()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Re-wraps the note after every change and, if it now needs more than _BlankLines lines, puts
    ''' back the text saved at the last key press.
    ''' </summary>
    Private Sub txtNote_TextChanged(sender As Object, e As System.EventArgs) Handles txtNote.TextChanged

        Call LoadCommentsIntoArray()
        ' UBound + 1 is the wrapped line count, e.g. five lines gives 4 - 5 = -1, so the edit is
        ' rejected; four or fewer lines pass.
        If (_BlankLines - (UBound(_strHoldArray) + 1)) < 0 Then
            ' Setting Text raises TextChanged again, which re-wraps the restored text, so
            ' _strHoldArray matches what is shown before the warning appears.
            txtNote.Text = _HoldtxtNote
            MessageBox.Show("You have exceeded the maximum available comment lines.", "Edit Notes", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub txtNote_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNote.KeyPress

        ' KeyPress runs before the character reaches the box, so this holds the last text that
        ' passed the line limit.
        _HoldtxtNote = txtNote.Text
    End Sub

    Private Sub mnuGridOutput_Click(sender As System.Object, e As System.EventArgs) Handles tsbGridOutput.Click, mnuGridOutput.Click
        Call grdData.OutputGrid()
    End Sub

    Private Sub mnuExit_Click(sender As System.Object, e As System.EventArgs) Handles mnuExit.Click, tsbClose.Click
        Me.Close()
    End Sub

    Private Sub mnuPrint_Click(sender As System.Object, e As System.EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click

        ' Prints an image of this form.
        Call TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuDetail_Click(sender As System.Object, e As System.EventArgs) Handles mnuDetail.Click, tsbDetail.Click

        ' Detail only views the shared CurrentCO; it does not use booUpdateOnReturn, so nothing is
        ' reloaded afterwards.
        Dim holdDetailform As New frmChangeDetail(CurrentCO)
        Try
            holdDetailform.ShowDialog(Me)
        Catch ex As Exception
        End Try
        holdDetailform.Dispose()

    End Sub

    ''' <summary>
    ''' Uncancel follows the same pattern as every change menu below: validate and stage a change
    ''' record, run the dialog modally, then reload only if the dialog reported a saved update.
    ''' </summary>
    Private Sub mnuUncancel_Click(sender As Object, e As EventArgs) Handles mnuUncancel.Click
        Dim HoldUncancelDialog As frmChangeUncancel
        ' HaveXOData adds the new change record to CurrentCO as a side effect, so validation must
        ' pass before the dialog opens; a failure leaves the form unchanged.
        If Not HaveXOData() Then
            Exit Sub
        End If
        ' Cleared first so that only a True set while the dialog is open triggers the reload
        ' below.
        booUpdateOnReturn = False
        HoldUncancelDialog = New frmChangeUncancel(CurrentCO)
        Try
            HoldUncancelDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldUncancelDialog.Dispose()

        If booUpdateOnReturn Then
            ' The form is disabled while it re-reads, so no menu can fire against a half-refreshed
            ' CurrentCO.
            Me.Enabled = False
            ' Raised so that code outside this form knows the purchase order changed and must be
            ' read again.
            booPONeedsReread = True
            ' Info, history and requisition are re-read in the same order as in Load, so LoadData
            ' and EnableDisableFields see current payment, cancel and requisition state.
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                ' LoadData reset the effective date to its default, so focus goes back there for
                ' the next change.
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Cancel runs the same validate, dialog, conditional reload sequence as Uncancel.
    ''' </summary>
    Private Sub mnuCancel_Click(sender As Object, e As EventArgs) Handles mnuCancel.Click

        Dim HoldCancelDialog As frmChangeCancel
        If Not HaveXOData() Then
            Exit Sub
        End If
        booUpdateOnReturn = False
        HoldCancelDialog = New frmChangeCancel(CurrentCO)
        Try
            HoldCancelDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldCancelDialog.Dispose()

        If booUpdateOnReturn Then
            Me.Enabled = False
            booPONeedsReread = True
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Header changes use the same validate, dialog, conditional reload sequence.
    ''' </summary>
    Private Sub mnuHeaderData_Click(sender As Object, e As System.EventArgs) Handles mnuHeaderData.Click

        Dim HoldHeaderDialog As frmChangeHeader

        If Not HaveXOData() Then
            Exit Sub
        End If

        booUpdateOnReturn = False
        HoldHeaderDialog = New frmChangeHeader(CurrentCO)
        Try
            HoldHeaderDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldHeaderDialog.Dispose()

        If booUpdateOnReturn Then
            Me.Enabled = False
            booPONeedsReread = True
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Opens frmChangeItem with 1 as its first argument; Add Item uses the same dialog with 2.
    ''' </summary>
    Private Sub mnuChangeItem_Click(sender As Object, e As System.EventArgs) Handles mnuChangeItem.Click

        Dim HoldChangeItemDialog As frmChangeItem
        If Not HaveXOData() Then
            Exit Sub
        End If
        booUpdateOnReturn = False
        ' Only the first constructor argument differs from mnuAddItem_Click; both dialogs get the
        ' shared CurrentCO.
        HoldChangeItemDialog = New frmChangeItem(1, CurrentCO)
        Try
            HoldChangeItemDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldChangeItemDialog.Dispose()

        If booUpdateOnReturn Then
            Me.Enabled = False
            booPONeedsReread = True
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Add Item shares frmChangeItem with Change Item, passing 2 instead of 1.
    ''' </summary>
    Private Sub mnuAddItem_Click(sender As Object, e As System.EventArgs) Handles mnuAddItem.Click

        Dim HoldAddItemDialog As frmChangeItem
        If Not HaveXOData() Then
            Exit Sub
        End If

        booUpdateOnReturn = False
        HoldAddItemDialog = New frmChangeItem(2, CurrentCO)
        Try
            HoldAddItemDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldAddItemDialog.Dispose()

        If booUpdateOnReturn Then
            Me.Enabled = False
            booPONeedsReread = True
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Item description changes use the same validate, dialog, conditional reload sequence.
    ''' </summary>
    Private Sub mnuChangeDesc_Click(sender As Object, e As System.EventArgs) Handles mnuChangeDesc.Click

        Dim HoldChangeDescDialog As frmChangeDescription
        If Not HaveXOData() Then
            Exit Sub
        End If

        booUpdateOnReturn = False
        HoldChangeDescDialog = New frmChangeDescription(1, CurrentCO)
        Try
            HoldChangeDescDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldChangeDescDialog.Dispose()

        If booUpdateOnReturn Then
            Me.Enabled = False
            booPONeedsReread = True
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Item deletion uses the same validate, dialog, conditional reload sequence.
    ''' </summary>
    Private Sub mnuDeleteItem_Click(sender As Object, e As System.EventArgs) Handles mnuDeleteItem.Click

        Dim HoldDeleteItemDialog As frmChangeDelete
        If Not HaveXOData() Then
            Exit Sub
        End If
        booUpdateOnReturn = False
        HoldDeleteItemDialog = New frmChangeDelete(1, CurrentCO)
        Try
            HoldDeleteItemDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldDeleteItemDialog.Dispose()

        If booUpdateOnReturn Then
            Me.Enabled = False
            booPONeedsReread = True
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Account changes use the same validate, dialog, conditional reload sequence.
    ''' </summary>
    Private Sub mnuAccounts_Click(sender As Object, e As System.EventArgs) Handles mnuAccounts.Click

        Dim HoldAccountDialog As frmChangeAccount

        If Not HaveXOData() Then
            Exit Sub
        End If
        booUpdateOnReturn = False
        HoldAccountDialog = New frmChangeAccount(CurrentCO)
        Try
            HoldAccountDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldAccountDialog.Dispose()

        If booUpdateOnReturn Then
            Me.Enabled = False
            booPONeedsReread = True
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Merge is the only change dialog that also receives the purchase order itself.
    ''' </summary>
    Private Sub mnuMerge_Click(sender As Object, e As System.EventArgs) Handles mnuMerge.Click

        Dim HoldMergeDialog As frmChangeMerge
        If Not HaveXOData() Then
            Exit Sub
        End If
        booUpdateOnReturn = False
        HoldMergeDialog = New frmChangeMerge(CurrentCO, CurrentPO)
        Try
            HoldMergeDialog.ShowDialog(Me)
        Catch ex As Exception
        End Try
        HoldMergeDialog.Dispose()

        If booUpdateOnReturn Then
            Me.Enabled = False
            booPONeedsReread = True
            CurrentCO.GetPOCOInfo(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            '*****get requisiton information as well, will determine order changes possibility
            CurrentCO.COGetRequisition()
            Call LoadData()
            Call EnableDisableFields()
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If

    End Sub

#Region "PDF Menu Codes"

    ''' <summary>
    ''' Rebuilds both PDF drop-downs (toolbar and main menu) from two server lookups, one for
    ''' purchase order documents and one for change order documents; both menus stay disabled unless
    ''' a lookup returns records.
    ''' </summary>
    Private Sub GetPDFFiles()
        tsbPDFMenu.Enabled = False
        tsmPDFMenu.Enabled = False

        ' Cleared first because this runs again whenever needed, and stale items would otherwise
        ' point at indexes into a replaced record array.
        tsbPDFMenu.DropDownItems.Clear()
        tsmPDFMenu.DropDownItems.Clear()
        ' No lookup is made for a blank or "000000" PO number, so both menus stay empty and
        ' disabled.
        If CurrentPO.PONumber.Trim() <> "" AndAlso CurrentPO.PONumber <> "000000" Then
            'GetPO Records
            P_PDFData = New GlobalServerCalls.PDFData
            P_PDFData.District = CurrentPO.District
            P_PDFData.POYear = GetFourDigitYear(CurrentPO.Year)
            P_PDFData.PONumber = CurrentPO.PONumber
            ' Record type "P" requests purchase order documents; the second lookup below uses "C"
            ' for change order documents.
            P_PDFData.RecType = "P"
            GlobalServerCalls.GetPDFRecord(P_PDFData)

            ' Records stays Nothing when the lookup finds nothing, so the loop only runs on at
            ' least one record.
            If Not IsNothing(P_PDFData.Records) Then
                tsbPDFMenu.Enabled = True
                tsmPDFMenu.Enabled = True
                For idx As Integer = 0 To UBound(P_PDFData.Records)
                    ' The name encodes source and index, e.g. record 3 becomes "tsbPDFMenu_P3";
                    ' tsbPDFMenu_Click parses it back to find the record. Both menus get identical
                    ' items that share one click handler.
                    Dim strName As String = "tsbPDFMenu_P" & idx.ToString
                    tsbPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(P_PDFData, idx), Nothing, AddressOf tsbPDFMenu_Click).Name = strName
                    strName = "tsmPDFMenu_P" & idx.ToString
                    tsmPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(P_PDFData, idx), Nothing, AddressOf tsbPDFMenu_Click).Name = strName
                Next
            End If

            'GetCO Records
            C_PDFData = New GlobalServerCalls.PDFData
            C_PDFData.District = CurrentPO.District
            C_PDFData.POYear = GetFourDigitYear(CurrentPO.Year)
            C_PDFData.PONumber = CurrentPO.PONumber
            ' Change order documents are fetched the same way and named with "_C" so the click
            ' handler picks C_PDFData.
            C_PDFData.RecType = "C"
            GlobalServerCalls.GetPDFRecord(C_PDFData)

            If Not IsNothing(C_PDFData.Records) Then
                tsbPDFMenu.Enabled = True
                tsmPDFMenu.Enabled = True
                For idx As Integer = 0 To UBound(C_PDFData.Records)
                    Dim strName As String = "tsbPDFMenu_C" & idx.ToString
                    tsbPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(C_PDFData, idx), Nothing, AddressOf tsbPDFMenu_Click).Name = strName
                    strName = "tsmPDFMenu_C" & idx.ToString
                    tsmPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(C_PDFData, idx), Nothing, AddressOf tsbPDFMenu_Click).Name = strName
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the PDF behind a drop-down item: decide the source array from the item name, reuse or
    ''' replace any cached copy in the temp folder, otherwise download, write and show it. A click
    ''' on the drop-down button itself matches neither "_P" nor "_C" and does nothing.
    ''' </summary>
    Private Sub tsbPDFMenu_Click(sender As Object, e As EventArgs) Handles tsbPDFMenu.Click
        ' Ignores clicks while another download is in progress; the Finally block below clears the
        ' flag on every path, including the early Exit Sub.
        If gettingPDF Then Exit Sub
        gettingPDF = True
        Try
            Dim item As ToolStripItem = CType(sender, ToolStripItem)
            Dim sName As String
            sName = item.Name

            ' Item names are built only in GetPDFFiles, so "_P" here means an index into
            ' P_PDFData.Records.
            If sName.Contains("_P") Then
                Dim strName = item.Name
                Dim iPos As Integer = InStr(strName, "_")
                Dim iLen As Integer = strName.Length - iPos
                ' Skips the underscore and the type letter, e.g. "tsbPDFMenu_P3": the underscore
                ' is at position 11, reading starts at 13, giving "3" and index 3.
                Dim iKey As Integer = CInt(Mid(strName, iPos + 2, iLen))
                Try
                    Dim strFile As String = P_PDFData.Records(iKey).DocID
                    Dim strExt As String = P_PDFData.Records(iKey).FileType
                    ' Cached copies are named DocID plus the record's file type, in the per-user
                    ' temp folder.
                    Dim strCacheFile As String = TELTANORPathDataIXSARIXUser & "\temp\" & strFile & "." & strExt
                    If File.Exists(strCacheFile) = True Then
                        ' Answering No opens the cached copy and skips the download; Yes deletes
                        ' it and falls through to a fresh download.
                        If MsgBox("Overwrite aleady existing file? (" & strCacheFile & ")", vbYesNo, "Download File") = vbNo Then
                            Dim qpr As New TELTANORSystem.QSSPDFReader
                            With qpr
                                .FormTop = 1
                                .FormLeft = 1
                                .FormWidth = 500
                                .FormHeight = 600
                                .MaximizeWindow = True
                            End With
                            'Open file
                            qpr.ShowPDFFile(strFile & "." & strExt, TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataIXSARIXUser & "\temp\", UseQSSPDFReader)
                            ' Leaves the whole handler; the Finally block still resets gettingPDF.
                            Exit Sub
                        Else
                            File.Delete(strCacheFile)
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' The request is keyed by district, document ID, four-digit year, record key and
                ' type "P"; RetrievePDF fills FileName and FileAsString on the same object.
                Dim GetPDFData As New GlobalServerCalls.RetrievePDFData
                GetPDFData.District = CurrentPO.District
                GetPDFData.DocID = P_PDFData.Records(iKey).DocID
                GetPDFData.Year = GetFourDigitYear(CurrentPO.Year)
                GetPDFData.DocKey = P_PDFData.Records(iKey).Key
                GetPDFData.DocType = "P"
                GlobalServerCalls.RetrievePDF(GetPDFData, Me)

                ' Written under the FileName returned by the server, which may differ from the
                ' DocID-based name checked above.
                Dim strCashFile As String = TELTANORPathDataIXSARIXUser & "\temp\" & GetPDFData.FileName

                'Write to Cache folder.
                Dim bWritten As Boolean
                Try

                    Dim MyFile As System.IO.StreamWriter
                    ' Any existing file is overwritten, and the string is written in the system
                    ' ANSI code page.
                    MyFile = New System.IO.StreamWriter(strCashFile, False, System.Text.Encoding.Default)
                    MyFile.Write(GetPDFData.FileAsString)
                    MyFile.Close()
                    bWritten = True
                Catch ex As Exception
                    bWritten = False
                End Try

                'Open file
                Try
                    ' The viewer opens only after the write succeeded; a failed write shows
                    ' nothing and gives no message.
                    If bWritten = True Then
                        Dim qpr As New TELTANORSystem.QSSPDFReader
                        With qpr
                            .FormTop = 1
                            .FormLeft = 1
                            .FormWidth = 500
                            .FormHeight = 600
                            .MaximizeWindow = True
                        End With
                        'Open file
                        qpr.ShowPDFFile(GetPDFData.FileName, TELTANORPathDataIXSARIXUser & "\temp\", UseQSSPDFReader)
                    End If
                Catch ex As Exception
                End Try

            End If

            ' Same flow as the "_P" branch, but reads C_PDFData and requests document type "C".
            If sName.Contains("_C") Then
                Dim strName = item.Name
                Dim iPos As Integer = InStr(strName, "_")
                Dim iLen As Integer = strName.Length - iPos
                ' Same parsing as above, e.g. "tsmPDFMenu_C0" gives index 0.
                Dim iKey As Integer = CInt(Mid(strName, iPos + 2, iLen))
                Try

                    Dim strFile As String = C_PDFData.Records(iKey).DocID
                    Dim strExt As String = C_PDFData.Records(iKey).FileType
                    Dim strCacheFile As String = TELTANORPathDataIXSARIXUser & "\temp\" & strFile & "." & strExt
                    If File.Exists(strCacheFile) = True Then
                        If MsgBox("Overwrite aleady existing file? (" & strCacheFile & ")", vbYesNo, "Download File") = vbNo Then
                            Dim qpr As New TELTANORSystem.QSSPDFReader
                            With qpr
                                .FormTop = 1
                                .FormLeft = 1
                                .FormWidth = 500
                                .FormHeight = 600
                                .MaximizeWindow = True
                            End With
                            'Open file
                            qpr.ShowPDFFile(strFile & "." & strExt, TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataIXSARIXUser & "\temp\", UseQSSPDFReader)
                            Exit Sub
                        Else
                            File.Delete(strCacheFile)
                        End If
                    End If
                Catch ex As Exception
                End Try

                Dim GetPDFData As New GlobalServerCalls.RetrievePDFData
                GetPDFData.District = CurrentPO.District
                GetPDFData.DocID = C_PDFData.Records(iKey).DocID
                GetPDFData.Year = GetFourDigitYear(CurrentPO.Year)
                GetPDFData.DocKey = C_PDFData.Records(iKey).Key
                GetPDFData.DocType = "C"
                GlobalServerCalls.RetrievePDF(GetPDFData, Me)

                Dim strCashFile As String = TELTANORPathDataIXSARIXUser & "\temp\" & GetPDFData.FileName

                'Write to Cache folder.
                Dim bWritten As Boolean
                Try

                    Dim MyFile As System.IO.StreamWriter
                    ' Same overwrite and encoding as the purchase order branch.
                    MyFile = New System.IO.StreamWriter(strCashFile, False, System.Text.Encoding.Default)
                    MyFile.Write(GetPDFData.FileAsString)
                    MyFile.Close()
                    bWritten = True
                Catch ex As Exception
                    bWritten = False
                End Try

                'Open file
                Try
                    If bWritten = True Then
                        Dim qpr As New TELTANORSystem.QSSPDFReader
                        With qpr
                            .FormTop = 1
                            .FormLeft = 1
                            .FormWidth = 500
                            .FormHeight = 600
                            .MaximizeWindow = True
                        End With
                        'Open file
                        qpr.ShowPDFFile(GetPDFData.FileName, TELTANORPathDataIXSARIXUser & "\temp\", UseQSSPDFReader)
                    End If
                Catch ex As Exception
                End Try
            End If


        Catch ex As Exception
        Finally
            ' Runs on every exit path so the next click is accepted.
            gettingPDF = False
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Re-reads only the change history, not the PO info or requisition, which is enough after a
    ''' print date reset, then redraws and re-enables.
    ''' </summary>
    Private Sub RefreshData()

        CurrentCO.GetPOCOHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
        Call LoadData()
        Call EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Wraps txtNote.Text into lines of about 30 characters, breaking after the last space when
    ''' possible, and stores them in _strHoldArray; the array always has at least one element, an
    ''' empty string when the note is empty.
    ''' </summary>
    Private Sub LoadCommentsIntoArray()
        Dim strSource As String = txtNote.Text
        Dim strHold As String = ""
        Dim strWork As String = ""
        Dim intSubArrayCount As Integer = 0
        Dim i As Integer
        Dim intTextMess As Integer = 0
        Dim iPos As Integer
        Dim strOverFlow As String = ""
        Dim bLargeArray As Boolean = False


        ' Starts from one empty line so an empty note still gives UBound 0, which counts as one
        ' line against the limit.
        ReDim _strHoldArray(0)

        '*** Initialize the first index made repeated blank lines not print
        _strHoldArray(0) = ""

        For i = 1 To Len(strSource)
            strWork = Mid(strSource, i, 1)
            ' A carriage return ends the current line, but only when more than one character
            ' follows it, so a trailing CR+LF does not add a line.
            If strWork = Chr(13) Then
                If (Len(strSource) - i) > 1 Then
                    'This was not the last return
                    bLargeArray = True
                End If
            ElseIf strWork = Chr(10) Then
                'Ignore linefeed
            Else
                ' Only printable characters count toward the 30-character width; line feeds are
                ' dropped.
                strHold = strHold & strWork
                intTextMess = intTextMess + 1
            End If
            strOverFlow = ""
            ' Fires when the 31st counted character arrives on the current line.
            If intTextMess > 30 Then
                'Split overflow data responding to end spaces
                iPos = InStrRev(strHold, " ")
                ' No space to break at, so the line is cut hard: e.g. 31 "x" characters keep 30 on
                ' this line and carry the 31st to the next.
                If iPos = 0 Then
                    strOverFlow = Mid(strHold, 31, 1)
                    strHold = Mid(strHold, 1, 30)
                    bLargeArray = True
                Else
                    ' Otherwise everything after the last space is carried over and the line keeps
                    ' its text through that space, so words are not split.
                    strOverFlow = Mid(strHold, iPos + 1, 31 - iPos)
                    strHold = Mid(strHold, 1, iPos)
                    bLargeArray = True

                End If
            End If
            ' Stores the finished line and resets the counters; a carriage return sets this
            ' without any overflow.
            If bLargeArray = True Then
                ReDim Preserve _strHoldArray(0 To intSubArrayCount)
                _strHoldArray(intSubArrayCount) = strHold
                intSubArrayCount = intSubArrayCount + 1
                intTextMess = 0
                bLargeArray = False
                strHold = ""
            End If
            ' Carried text starts the next line and counts toward its width; blank overflow is
            ' dropped.
            If strOverFlow.Trim <> "" Then
                strHold = strOverFlow
                intTextMess = Len(strOverFlow)
            End If
        Next i

        ' Stores whatever remains after the last break, unless it is only spaces.
        If strHold.Trim <> "" Then
            ReDim Preserve _strHoldArray(0 To intSubArrayCount)
            _strHoldArray(intSubArrayCount) = strHold
            intSubArrayCount = intSubArrayCount + 1
        End If


    End Sub

    ''' <summary>
    ''' Validates the effective date and note for a new change and, only when every check passes,
    ''' adds the change record to CurrentCO; every change menu calls this before its dialog.
    ''' </summary>
    Private Function HaveXOData() As Boolean

        'Check for required data
        Dim dateHoldEffectiveDate As Date
        Try
            ' A picker that throws or has no date is treated as ZERO_DATE, which fails the next
            ' check.
            dateHoldEffectiveDate = dtpEffectiveDate.DateOnScreen
        Catch ex As Exception
            dateHoldEffectiveDate = TELTANORDateTimePicker2.ZERO_DATE
        End Try

        If dateHoldEffectiveDate = TELTANORDateTimePicker2.ZERO_DATE Then
            MsgBox("You must enter a valid effective date.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Return False
        End If

        ' The date must lie in the purchase order's fiscal year, as judged by IsDateInFiscalYear.
        If Not IsDateInFiscalYear(CurrentPO.Year, dateHoldEffectiveDate) Then
            MsgBox("The date must be in the current fiscal year.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Try
                dtpEffectiveDate.Focus()
            Catch ex As Exception

            End Try
            Return False
        End If

        ' Compares only against the first history entry; an unparsable date there skips this check
        ' instead of blocking the change.
        If Not IsNothing(CurrentCO.ChangeHistory) Then
            Dim dateHoldLastChange As Date
            Try
                dateHoldLastChange = CDate(CurrentCO.ChangeHistory(0).ChangeDate)
            Catch ex As Exception
                dateHoldLastChange = TELTANORDateTimePicker2.ZERO_DATE
            End Try
            If dateHoldLastChange <> TELTANORDateTimePicker2.ZERO_DATE Then
                ' Equal dates pass, so several changes may share one effective date.
                If Not dateHoldEffectiveDate >= dateHoldLastChange Then
                    MsgBox("The Effective Date cannot be before the last Changed Date in the Previous Changes.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
                    Try
                        dtpEffectiveDate.Focus()
                    Catch ex As Exception

                    End Try
                    Return False
                End If
            End If

        End If

        ' A note is required only when the POCO security setting asks for one.
        If _USERSEC_POCO.ChangeDescRequired Then
            If txtNote.Text.Trim() = "" Then
                MsgBox("A description must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
                Try
                    txtNote.Focus()
                Catch ex As Exception

                End Try
                Return False
            End If
        End If
        ' The wrapped note lines built by LoadCommentsIntoArray become the new record's
        ' description, so they must reflect the current txtNote text.
        CurrentCO.AddNewXORecord(dateHoldEffectiveDate, _strHoldArray)

        Return True

    End Function

    ''' <summary>
    ''' Sets every action menu from the requisition state, security flags, the global security flag,
    ''' pending payments and cancel status; any exception leaves menus as they were.
    ''' </summary>
    Private Sub EnableDisableFields()
        Try
            ' Without a requisition only view actions and cancel/uncancel can be available, and
            ' the method stops after setting them.
            If CurrentCO.ReqNumber = "000000" Or CurrentCO.ReqNumber.Trim() = "" Then
                'all changes excluded by line items will not be allowed
                Me.mnuHeaderData.Enabled = False
                Me.mnuChangeItem.Enabled = False
                Me.mnuAddItem.Enabled = False
                Me.mnuDeleteItem.Enabled = False
                Me.mnuAccounts.Enabled = False
                Me.mnuMerge.Enabled = False
                Me.mnuChangeDesc.Enabled = False

                ' Viewing change detail depends only on its own permission, in this branch and in
                ' the full branch below.
                If Me._USERSEC_POCO.ViewChangeDetail Then
                    Me.mnuDetail.Enabled = True
                    Me.tsbDetail.Enabled = True
                Else
                    Me.mnuDetail.Enabled = False
                    Me.tsbDetail.Enabled = False
                End If

                ' PDF search and print date reset are always off when there is no requisition.
                Me.mnuPOCOPDFSearch.Enabled = False
                Me.mnuResetPrintDate.Enabled = False

                'Cancel/Uncancel is allowed

                If Me._USERSEC_POCO.AllowPOOnly Then
                    'determine by current pending situation and setting of cancel pending state
                    If Me._USERSEC_POCO.CancelPOEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending Then
                        ' Without a requisition the cancel state comes from the change history
                        ' rather than POIsCancelled; exactly one of Cancel and Uncancel is
                        ' enabled.
                        If CurrentCO.HistoryShowsCanceled Then
                            Me.mnuCancel.Enabled = False
                            Me.mnuUncancel.Enabled = True
                        Else
                            Me.mnuCancel.Enabled = True
                            Me.mnuUncancel.Enabled = False
                        End If
                    Else
                        Me.mnuCancel.Enabled = False
                        Me.mnuUncancel.Enabled = False
                    End If
                Else
                    'pending pays or no cancel/uncancel allowed , in all cases cancel not allowed in allowpo only situation
                    Me.mnuCancel.Enabled = False
                    Me.mnuUncancel.Enabled = False
                End If
                ' Stops here so the requisition-based rules below cannot re-enable the menus just
                ' turned off.
                Exit Sub
            End If

            ' Print date reset follows the separate POCOPRT access check, not the POCO flags.
            If UserSecurityManager.USERSEC_POCOPRT.CanAccess Then
                mnuResetPrintDate.Enabled = True
            Else
                mnuResetPrintDate.Enabled = False
            End If
            '*****Cancel/Uncancel
            If Me._USERSEC_POCO.CancelPOEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending Then
                ' Cancel and Uncancel share the same conditions and use POIsCancelled in opposite
                ' ways, so at most one is enabled.
                If CurrentCO.POIsCancelled Then
                    Me.mnuCancel.Enabled = False
                Else
                    Me.mnuCancel.Enabled = True
                End If
            Else
                Me.mnuCancel.Enabled = False
            End If

            If Me._USERSEC_POCO.CancelPOEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending Then
                If CurrentCO.POIsCancelled Then
                    Me.mnuUncancel.Enabled = True
                Else
                    Me.mnuUncancel.Enabled = False
                End If
            Else
                Me.mnuUncancel.Enabled = False
            End If

            '*****header
            If Me._USERSEC_POCO.POHeaderDataEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending And Not CurrentCO.POIsCancelled Then
                ' Each edit menu in this group needs its own POCO flag, a global security flag
                ' other than "R", no pending payments, and a PO that is not cancelled.
                Me.mnuHeaderData.Enabled = True
            Else
                Me.mnuHeaderData.Enabled = False
            End If

            '*****Change Line Item
            If Me._USERSEC_POCO.ChangeItemEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending And Not CurrentCO.POIsCancelled Then
                Me.mnuChangeItem.Enabled = True
            Else
                Me.mnuChangeItem.Enabled = False
            End If

            '*****Add New Line Item
            If Me._USERSEC_POCO.AddItemEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending And Not CurrentCO.POIsCancelled Then
                Me.mnuAddItem.Enabled = True
            Else
                Me.mnuAddItem.Enabled = False
            End If

            '*****Delete Line Item
            If Me._USERSEC_POCO.DeleteItemEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending And Not CurrentCO.POIsCancelled Then
                Me.mnuDeleteItem.Enabled = True
            Else
                Me.mnuDeleteItem.Enabled = False
            End If

            '*****Line Item Accounts
            If Me._USERSEC_POCO.ReplaceAddAcctsEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending And Not CurrentCO.POIsCancelled Then
                Me.mnuAccounts.Enabled = True
            Else
                Me.mnuAccounts.Enabled = False
            End If

            '*****Merge Item
            If Me._USERSEC_POCO.MergeItemEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending And Not CurrentCO.POIsCancelled Then
                Me.mnuMerge.Enabled = True
            Else
                Me.mnuMerge.Enabled = False
            End If

            '*****Change Item description
            If Me._USERSEC_POCO.ChangeItemDescEnabled And __GlobalSecurityFlag <> "R" And CurrentCO.NoPaymentsPending And Not CurrentCO.POIsCancelled Then
                Me.mnuChangeDesc.Enabled = True
            Else
                Me.mnuChangeDesc.Enabled = False
            End If

            '*****Change Detail
            If Me._USERSEC_POCO.ViewChangeDetail Then
                Me.mnuDetail.Enabled = True
                Me.tsbDetail.Enabled = True
            Else
                Me.mnuDetail.Enabled = False
                Me.tsbDetail.Enabled = False
            End If

            ' PDF search availability comes from the purchasing security settings, not the POCO
            ' ones.
            If _USERSEC_GUIPURCH.POCOPDFMenuAvailable Then
                mnuPOCOPDFSearch.Enabled = True
            Else
                mnuPOCOPDFSearch.Enabled = False
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the seven read-only history columns; their order fixes the indexes 0 to 6 used by
    ''' LoadData.
    ''' </summary>
    Private Sub FormatGrid()
        With grdData
            .Editable = True
            .ReadOnly = False
            ' A fixed-width font keeps the multi-line descriptions aligned in the grid.
            .GridFont = New Font("Courier New", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))


            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .AllowUserToOrderColumns = True
            .Columns.Add("No", "No")
            .Columns("No").HeaderText = "No"
            .Columns("No").Width = 50
            .Columns("No").ReadOnly = True
            .Columns("No").Visible = True
            .Columns("No").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("No").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Changed", "Changed")
            .Columns("Changed").HeaderText = "Changed"
            .Columns("Changed").Width = 100
            .Columns("Changed").ReadOnly = True
            .Columns("Changed").Visible = True
            .Columns("Changed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Changed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Printed", "Printed")
            .Columns("Printed").HeaderText = "Printed"
            .Columns("Printed").Width = 100
            .Columns("Printed").ReadOnly = True
            .Columns("Printed").Visible = True
            .Columns("Printed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Printed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("CO", "CO")
            .Columns("CO").HeaderText = "CO"
            .Columns("CO").Width = 50
            .Columns("CO").ReadOnly = True
            .Columns("CO").Visible = True
            .Columns("CO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("CO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("User", "User")
            .Columns("User").HeaderText = "User"
            .Columns("User").Width = 85
            .Columns("User").ReadOnly = True
            .Columns("User").Visible = True
            .Columns("User").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("User").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Change", "Change")
            .Columns("Change").HeaderText = "Change"
            .Columns("Change").Width = 135
            .Columns("Change").ReadOnly = True
            .Columns("Change").Visible = True
            .Columns("Change").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Change").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Description", "Description")
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 248
            .Columns("Description").ReadOnly = True
            .Columns("Description").Visible = True
            .Columns("Description").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Description").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Saved layout is applied after the columns exist, under the same key that
            ' SaveSettings writes on close.
            Call SaveCustomSettings.LoadGridSettings(Me.grdData, True, True, False, "frmChangeOrderGrid")

        End With

    End Sub

    ''' <summary>
    ''' Fills the header fields from ChangeInfo and adds one grid row per history entry, sizing each
    ''' row for its description lines; any exception stops filling silently.
    ''' </summary>
    Private Sub LoadData()
        Dim strTotalRows As Integer
        Dim strDescriptions As String
        Dim iDescNo As Integer
        Dim iAddHeight As Integer
        Try
            'First setup header information
            dtpEffectiveDate.ClearDate()
            ' The date is cleared and reset to its default, so each reload starts a new change
            ' from a fresh date.
            dtpEffectiveDate.Value = GetDefaultDate()
            txtNote.Clear()
            txtPONumber.Text = CurrentPO.PONumber
            With CurrentCO.ChangeInfo
                txtDescription.Text = .Description
                txtDateEntered.Text = .POEnteredDate
                txtPODate.Text = .PODate
                txtPOTotal.Text = .TotalAmt
                txtAmtPaid.Text = .TotalPaid
                txtPaymentsPaid.Text = .PaymentsMade
                txtPending.Text = .PaymentsPending
                ' With payments pending the label is set and a message box appears on every load
                ' or reload, matching the pending-payment condition in EnableDisableFields.
                If CurrentCO.NoPaymentsPending Then
                    lblPendingPayments.Text = ""
                Else
                    lblPendingPayments.Text = "Cannot change, pending payments."
                    MsgBox("Cannot change, pending payments.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
                End If
                txtSite.Text = .Site
                txtVendor.Text = .Vendor
                txtVendorDesc.Text = .VendorDesc
            End With

            Try
                ' Rows are cleared before refilling, so grid row x matches history index x below.
                grdData.Rows.Clear()
            Catch ex As Exception
            End Try

            ' No history leaves the header filled and the grid empty.
            If IsNothing(CurrentCO.ChangeHistory) Then Exit Sub


            strTotalRows = 0
            For x As Integer = 0 To UBound(CurrentCO.ChangeHistory, 1)
                iDescNo = 1
                strDescriptions = ""
                ' Every entry is expected to have four description slots; non-blank ones are
                ' joined with new lines in slot order.
                If CurrentCO.ChangeHistory(x).Description(0).Trim() <> "" Then
                    strDescriptions = strDescriptions & CurrentCO.ChangeHistory(x).Description(0).Trim()
                End If
                If CurrentCO.ChangeHistory(x).Description(1).Trim() <> "" Then
                    iDescNo = iDescNo + 1
                    strDescriptions = strDescriptions & vbNewLine
                    strDescriptions = strDescriptions & CurrentCO.ChangeHistory(x).Description(1).Trim()
                End If
                If CurrentCO.ChangeHistory(x).Description(2).Trim() <> "" Then
                    iDescNo = iDescNo + 1
                    strDescriptions = strDescriptions & vbNewLine
                    strDescriptions = strDescriptions & CurrentCO.ChangeHistory(x).Description(2).Trim()
                End If
                If CurrentCO.ChangeHistory(x).Description(3).Trim() <> "" Then
                    iDescNo = iDescNo + 1
                    strDescriptions = strDescriptions & vbNewLine
                    strDescriptions = strDescriptions & CurrentCO.ChangeHistory(x).Description(3).Trim()
                End If


                ' Base height 22 plus 14 for each extra non-blank slot after the first: 22, 36, 50
                ' or 64 for one to four lines.
                iAddHeight = 22
                If iDescNo = 2 Then
                    iAddHeight = iAddHeight + 14
                End If
                If iDescNo = 3 Then
                    iAddHeight = iAddHeight + 28
                End If
                If iDescNo = 4 Then
                    iAddHeight = iAddHeight + 42
                End If

                ' RowHeight is set before AddRow so the new row takes the height of its own entry.
                grdData.RowHeight = iAddHeight
                grdData.AddRow()

                ' Characters 3 and 4 of the entry's four-digit year are compared with
                ' CurrentCO.Year; a match shows SeqNum alone, e.g. "04", otherwise the year is
                ' prefixed, e.g. "17-04".
                If Mid(CurrentCO.ChangeHistory(x).Year, 3, 2) = CurrentCO.Year Then
                    grdData.SetCellValue(0, x, CurrentCO.ChangeHistory(x).SeqNum)
                Else
                    grdData.SetCellValue(0, x, Mid(CurrentCO.ChangeHistory(x).Year, 3, 2) & "-" & CurrentCO.ChangeHistory(x).SeqNum)
                End If
                grdData.SetCellValue(1, x, CurrentCO.ChangeHistory(x).ChangeDate)
                grdData.SetCellValue(2, x, CurrentCO.ChangeHistory(x).DatePrinted)
                ' A number that pads to "000" (blank or zero) leaves the CO cell empty; otherwise
                ' the raw value is shown.
                If CurrentCO.ChangeHistory(x).VECONo.PadLeft(3, "0"c) <> "000" Then
                    grdData.SetCellValue(3, x, CurrentCO.ChangeHistory(x).VECONo)
                End If
                grdData.SetCellValue(4, x, CurrentCO.ChangeHistory(x).UserName)
                grdData.SetCellValue(5, x, CurrentCO.ChangeHistory(x).TypeCodeDesc)
                ' The combined multi-line description goes in the last column.
                grdData.SetCellValue(6, x, strDescriptions)

            Next
        Catch ex As Exception
        End Try

    End Sub

#Region "Form Control Routines"

    Private Sub LoadSettings()
        'Call LoadFormSettings... insures that form will appear on screen.
        SaveCustomSettings.LoadFormSettings(Me, 842, 623, "")
    End Sub

    Private Sub SaveSettings()
        'Call SaveFormSettings...
        SaveCustomSettings.SaveFormSettings(Me, "")
        ' Stored under the same key that FormatGrid loads from.
        Call SaveCustomSettings.SaveGridSettings(Me.grdData, True, True, True, "frmChangeOrderGrid")
    End Sub

#End Region

#Region "ToolStrip/Menu Icon And Status Routines"

    ''' <summary>
    ''' Creates a new status strip manager for the current Mode and hooks the message panel's Paint
    ''' to PaintMessagePanel.
    ''' </summary>
    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Windows, Mode)
        _tslEmployee = _SSManager.MessagePanel
        ' A new manager and a new handler are created each time Mode is set or Load runs, on the
        ' panel that manager returns.
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        ssStatus.BringToFront()
    End Sub

    ''' <summary>
    ''' Paints the PO, requisition and vendor summary in the message panel on each repaint, and
    ''' refreshes the form caption and CurrentCO.DisplayVendorString as a side effect.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim holdColor As Color = Color.LightBlue
        Dim holdBrush As New SolidBrush(holdColor)

        Dim defaultColor As Color = Color.Black
        Dim defaultBrush As New SolidBrush(defaultColor)

        Dim holdPONumberLoaded As String = ""
        Dim holdReqNumberLoaded As String = ""
        Dim holdVendorLoaded As String = ""

        ' In ADD_MODE all three strings stay empty, so only the blue background is drawn.
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
        Else
            Try
                holdPONumberLoaded = "PO: " & CurrentPO.PONumber
                ' A blank requisition shows "RQ: n/a".
                If CurrentPO.ReqNumber.Trim() <> "" Then
                    holdReqNumberLoaded = "RQ: " & CurrentPO.ReqNumber
                Else
                    holdReqNumberLoaded = "RQ: n/a"
                End If
                holdVendorLoaded = "VE: " & CurrentPO.Vendor & "/" & CurrentPO.VendorAddrNumber
                'Overwrite vendorld with actual name
                holdVendorLoaded = holdVendorLoaded & "  " & _Vendor.Name
                ' Stored on the shared change order so other code can reuse the same vendor line.
                CurrentCO.DisplayVendorString = holdVendorLoaded
            Catch ex As Exception
            End Try
        End If
        ' Brushes are created on every paint and disposed at the end of this method.
        Dim myRect As Rectangle = _tslEmployee.ContentRectangle
        With e.Graphics
            .FillRectangle(holdBrush, myRect)

            Dim holdPOSize As SizeF = .MeasureString(holdPONumberLoaded, _tslEmployee.Font)
            Dim holdReqSize As SizeF = .MeasureString(holdReqNumberLoaded, _tslEmployee.Font)
            Dim holdVendorSize As SizeF = .MeasureString(holdVendorLoaded, _tslEmployee.Font)

            ' Strings are drawn left to right from 5 pixels in, each placed 4 pixels after the
            ' measured width of the one before and centered vertically by a measured height.
            Dim startAdjust As Single = 5

            .DrawString(holdPONumberLoaded, _tslEmployee.Font, defaultBrush, startAdjust, (myRect.Height - holdPOSize.Height) / 2)
            startAdjust += holdPOSize.Width + 4

            .DrawString(holdReqNumberLoaded, _tslEmployee.Font, defaultBrush, startAdjust, (myRect.Height - holdVendorSize.Height) / 2)
            startAdjust += holdReqSize.Width + 4

            .DrawString(holdVendorLoaded, _tslEmployee.Font, defaultBrush, startAdjust, (myRect.Height - holdVendorSize.Height) / 2)
        End With
        holdBrush.Dispose()
        defaultBrush.Dispose()

        ' The caption is rebuilt on each paint from the user's district number and the current
        ' district name.
        CoreRoutines.SetupFormCaption(Me, "Purchase Order Change Orders", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' The F-key hints in these tooltips are text only; no key handling for them appears on this
    ''' form.
    ''' </summary>
    Private Sub SetupToolbar()
        Me.tsbClose.ToolTipText = "Close [F12]"
        Me.tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
        Me.tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        Me.tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        Me.tsbGridOutput.ToolTipText = "Grid Output [Shift + F11]"
        Me.tsbGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
        Me.tsbDetail.ToolTipText = "Change Detail [F4]"
        Me.tsbDetail.Image = GetTELTANORIcon("icoWORKPAGE24").ToBitmap
        Me.tsbPDFMenu.ToolTipText = "View PDF Files"
        Me.tsbPDFMenu.Image = GetTELTANORIcon("icoADOBE24").ToBitmap
    End Sub

    ''' <summary>
    ''' Gives menu items the same icons as their toolbar buttons and sets the form icon.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")
        Me.mnuExit.ToolTipText = "Close"
        Me.mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
        Me.mnuPrint.ToolTipText = "Print this Form"
        Me.mnuPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        Me.mnuGridOutput.ToolTipText = "Grid Output"
        Me.mnuGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
        Me.mnuDetail.ToolTipText = "Change Detail"
        Me.mnuDetail.Image = GetTELTANORIcon("icoWORKPAGE24").ToBitmap
        Me.tsmPDFMenu.Image = GetTELTANORIcon("icoADOBE24").ToBitmap
    End Sub

#End Region

End Class
