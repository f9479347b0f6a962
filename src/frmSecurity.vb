' Shows a read-only text report of the current user's security settings, taken from the
' _USERSEC_PXENCM, _USERSEC_GUIPURCH and _USERSEC_PXENCD objects. Each object is printed first as
' its raw Buffer and then field by field, with byte positions and allowed values. The Load handler
' builds the whole report through a chain of Add_Line calls, so the order of those calls is the
' order of the lines on screen. Saved form settings are restored at the end of Load and written
' back in FormClosing, which both close handlers reach through Me.Close.
Imports TELTANORSystem.TELTANORNetBase


Public Class frmSecurity

    ''' <summary>
    ''' Runs on every close path, including the menu and toolbar Close handlers below, so the form's
    ''' custom settings are saved however the user leaves. The empty string matches the last
    ''' argument of the LoadFormSettings call at the end of Load.
    ''' </summary>
    Private Sub frmSecurity_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    ''' <summary>
    ''' Builds the entire report once per load and nothing refreshes it afterwards, so the text
    ''' reflects the security objects as they stood when the form opened.
    ''' </summary>
    Private Sub frmNotes_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        SetupMenuIcons()
        SetupToolbar()
        ssStatus.BringToFront()
        Me.Enabled = True

        ' Clearing comes first because Add_Line only appends; without it, any text already in the
        ' box would come before the report.
        txtNote.Clear()

        'Display PXENCM data 
        Add_Line("PXENCM Security>" & _USERSEC_PXENCM.Buffer & "<")
        ' The raw buffers of all three records are printed first as a summary. The ">" and "<"
        ' around each value make leading and trailing spaces visible, which matters because many
        ' fields are spaces when unset.
        Add_Line("GUIPURCH Security>" & _USERSEC_GUIPURCH.Buffer & "<")
        Add_Line("PXENCD Security>" & _USERSEC_PXENCD.Buffer & "<")
        Add_Line("==========================================================================")
        ' The PXENCM buffer is printed again as the header of its detailed section, so the
        ' field-by-field lines below can be checked against it.
        Add_Line("PXENCM Security>" & _USERSEC_PXENCM.Buffer & "<")
        Add_Line("PXENCM Bytes 1       GLOBAL-USER-POST-FLAG=" & _USERSEC_PXENCM.GlobalUserPostFlag & "<")
        ' Lines with no appended value are static reference text listing the allowed values of the
        ' field printed just above, so the reader can compare the actual flag with them.
        Add_Line("PXENCM Bytes 1       88  GLOBAL-USER-POST-HARD    VALUE 'H'.")
        Add_Line("PXENCM Bytes 1       88  GLOBAL-USER-POST-SOFT    VALUE 'S'.")
        Add_Line("PXENCM Bytes 2       LOGON-USER-POST-FLAG=" & _USERSEC_PXENCM.LogonUserPostFlag & "<")
        Add_Line("PXENCM Bytes 2       88  LOGON-USER-POST-HARD     VALUE 'H'.")
        Add_Line("PXENCM Bytes 2       88  LOGON-USER-POST-SOFT     VALUE 'S'.")
        Add_Line("PXENCM Bytes 3       REMOTE-USER-POST-FLAG=" & _USERSEC_PXENCM.RemoteUserPostFlag & "<")
        Add_Line("PXENCM Bytes 3       88  REMOTE-USER-POST-HARD    VALUE 'H'.")
        Add_Line("PXENCM Bytes 3       88  REMOTE-USER-POST-SOFT    VALUE 'S'.")

        Add_Line("PXENCM Bytes 4-7 PRESET-BUYER-CODE If not spaces, default buyer code in add mode.=" & _USERSEC_PXENCM.PresetBuyerCode & "<")
        Add_Line("PXENCM Bytes 8 MAX-CO-NO If not spaces and number between 0-9, this is the highest CO (Confirm msg) number value in add/change mode. Default is 3 if no value found.=" & _USERSEC_PXENCM.MaxConfrimMsgNum & "<")

        Add_Line("PXENCM Bytes 9 PRESET-APPROVAL-FLAG  If not spaces, default Released flag in add mode (Y or N).=" & _USERSEC_PXENCM.PresetApprovalFlag & "<")
        Add_Line("PXENCM Bytes 10 CHECK-APPROVAL-ALWAYS  If Y and GUIPURCH byte 8 is a 1 or 5 ('not approval user') - user cannot set released flag to Y (add mode only).=" & _USERSEC_PXENCM.AlwaysCheckApproval & "<")
        Add_Line("PXENCM Bytes 11 PRESET-SUBJ-TAX If not spaces, default subject to tax flag value for adding items.=" & _USERSEC_PXENCM.SubjTaxPreset & "<")
        Add_Line("PXENCM Bytes 12-15  PRESET-SHIP-ADDRESS If 0000-9999 - default SHIP LOCATION in add mode (default is 0000 if no value).=" & _USERSEC_PXENCM.ShipAddressPreset & "<")
        Add_Line("PXENCM Bytes 16 REMOTE-CAN-ENTER-STOCK-NO =" & _USERSEC_PXENCM.RemoteCanEnterStockNo & "<")
        Add_Line("PXENCM Bytes 17 AUTO-ASSIGN-PO-FLAG=" & _USERSEC_PXENCM.AutoAssignPOFlag & "<")

        Add_Line("PXENCM Bytes 18 DEFAULT-CO-NO If 0-9 - default Confirming Message number in add mode (default is 0 if no value).=" & _USERSEC_PXENCM.DefaultConfirmMessage & "<")
        Add_Line("PXENCM Bytes 19     WAREHOUSE-PROCESSING-FLAG =" & _USERSEC_PXENCM.WarehouseProcessing & "<")
        Add_Line("PXENCM Bytes 20/21  PRESET-WAREHOUSE-NO =" & _USERSEC_PXENCM.WarehousePreset & "<")

        ' The byte numbers in the labels are 1-based while Substring is 0-based, so label byte N
        ' is index N-1. The five two-character warehouse slots for bytes 22-31 are therefore read
        ' at indices 21, 23, 25, 27 and 29, the last covering indices 29-30. The Buffer must hold
        ' at least 31 characters or Substring throws.
        Add_Line("PXENCM Bytes 22-31  VALID-WAREHOUSES OCCURS 5 TIMES PIC XX.0=" & _USERSEC_PXENCM.Buffer.Substring(21, 2) & "<")
        Add_Line("PXENCM Bytes 22-31  VALID-WAREHOUSES OCCURS 5 TIMES PIC XX.1=" & _USERSEC_PXENCM.Buffer.Substring(23, 2) & "<")
        Add_Line("PXENCM Bytes 22-31  VALID-WAREHOUSES OCCURS 5 TIMES PIC XX.2=" & _USERSEC_PXENCM.Buffer.Substring(25, 2) & "<")
        Add_Line("PXENCM Bytes 22-31  VALID-WAREHOUSES OCCURS 5 TIMES PIC XX.3=" & _USERSEC_PXENCM.Buffer.Substring(27, 2) & "<")
        Add_Line("PXENCM Bytes 22-31  VALID-WAREHOUSES OCCURS 5 TIMES PIC XX.4=" & _USERSEC_PXENCM.Buffer.Substring(29, 2) & "<")

        Add_Line("PXENCM Bytes 32 AUTO-NUMBER-PO-FLAG=" & _USERSEC_PXENCM.AutoNumberPO & "<")
        Add_Line("PXENCM Bytes 33 AUTO-NUMBER-STORES-FLAG=" & _USERSEC_PXENCM.AutoNumberStores & "<")
        Add_Line("PXENCM Bytes 34 COMMON-ODOMETER-FLAG=" & _USERSEC_PXENCM.CommonOdometer & "<")
        Add_Line("PXENCM Bytes 35 EDIT-BUYER-CODE-FLAG If Y - BUYER code must be entered(cant be space) in add/change modes and must be a valid buyer code.=" & _USERSEC_PXENCM.BuyerCodeRequired & "<")
        Add_Line("PXENCM Bytes 36 EDIT-PO-TYPE-FLAG If Y - PO-TYPE must be entered in add/change modes, but CAN be blank. (may not matter in GUI version since you're already validating against valid buyer codes on pulldown...)=" & _USERSEC_PXENCM.POTypeRequired & "<")
        Add_Line("PXENCM Bytes 37-38  PRESET-PO-TYPE If not space - default value of PO-TYPE in add mode.=" & _USERSEC_PXENCM.PresetPOType & "<")

        ' SpecialTextCharacter is only displayed here; the long label describes how the value is
        ' used, but nothing in this form acts on it.
        Add_Line("PXENCM Bytes 39 SPCL-TEXT-CHARACTER If not space, this is a 'sentinel' value the user can place in a requistion item description.  If sentinel is found, the characters following (until space) is the key to the text in D-MSG-LIBRARY that needs to be inserted at that point in the item description.  Use the value after the sentinel as the key value for calling the GLPXCM 13-03 command and insert the text in the req item description in place of the sentinel + code. (call if you have questions - this is a feature in the traditional that allows users to not have to repeat entering repetitive text in req item descriptions...)=" & _USERSEC_PXENCM.SpecialTextCharacter & "<")

        Add_Line("PXENCM Bytes 50 EDIT-SITE-FLAG If Y - SITE must be entered in add/change modes, but CAN be blak. (may not matter in GUI version since you're already validating against valid site codes on pulldown...)=" & _USERSEC_PXENCM.SiteRequired & "<")

        Add_Line("PXENCM Bytes 54 SD-SPLIT-USE-BASE-TAX-FLAG   IF Y - on SD items, the TAX amounts should be added into the base amounts that are displayed (default is to only display base amounts (with no tax included) on SD splits screen.  This has NO IMPACT on how tax is computed and stored, it just affects the" & vbTab & "values that display on the SD splits form.=" & _USERSEC_PXENCM.DisplayBaseTaxOnSDItems & "<")
        Add_Line("PXENCM Bytes 55 COMMODITY-REQ-FLAG IF Y - Commodity code is required in add and change modes (cannot be blank!)=" & _USERSEC_PXENCM.CommodityRequired & "<")
        Add_Line("PXENCM Bytes 56-59  DEFAULT-UNIT-ISSUE If not spaces, this is the default value for 'Unit' when adding items.=" & _USERSEC_PXENCM.DefaultUnitValue & "<")
        Add_Line("PXENCM Bytes 60     REMOTE-MUST-SHIP-FLAG    If Y - a requisition must have at least one shipping item (Print flag = 'shipping/freight' and item total amount > 0) - add and change req modes.=" & _USERSEC_PXENCM.ShippingRequired & "<")
        ' These two lines separate the PXENCM section from the GUIPURCH section. Each passes a
        ' single space, so the lines hold a space rather than being empty.
        Add_Line(" ")
        Add_Line(" ")

        'Display User Security Values for GUI Security setups from GUIPURCH file
        Add_Line("GUIPURCH Security" & _USERSEC_GUIPURCH.Buffer & "<")
        Add_Line("GUIPURCH 03  GUIPURCH-RQR-ENABLED         PIC X.                Bytes 1-1=" & _USERSEC_GUIPURCH.QueueManagementEnabled & "<")
        Add_Line("GUIPURCH 03  GUIPURCH-REQ-ENABLED         PIC X.                Bytes 2-2=" & _USERSEC_GUIPURCH.RequistionsEnabled & "<")
        Add_Line("GUIPURCH 03  GUIPURCH-PO-ENABLED          PIC X.                Bytes 3-3=" & _USERSEC_GUIPURCH.PurchaseOrdersEnabled & "<")
        Add_Line("GUIPURCH 03  GUIPURCH-STARTUP-APP         PIC X.                Bytes 4-4=" & _USERSEC_GUIPURCH.StartUpScreen & "<")
        ' Bytes 1 to 5 each map to one property shown directly. For this numeric option, the value
        ' list on the following lines gives the digits it may hold.
        Add_Line("GUIPURCH 03  PO-APPROVED-FLAG-OPTION      PIC 9.                Bytes 5-5=" & _USERSEC_GUIPURCH.SetPOApprovedFlag & "<")
        Add_Line("GUIPURCH   88  CALCULATE-PO-APPROVED    VALUE 0.")
        Add_Line("GUIPURCH   88  FORCE-PO-APPROVED-Y      VALUE 1.")
        Add_Line("GUIPURCH   88  FORCE-PO-APPROVED-N      VALUE 2.                     This is new and was added on 3/2/09")
        ' For the option bytes, the raw digit is read straight from the buffer (label byte 6 is
        ' index 5). Each decoded property is then shown beside the value list it belongs to, so
        ' the digit and every property's displayed value can be compared against those lists.
        Add_Line("GUIPURCH 03  REQ-APPROVAL-OPTION          PIC 9.                Bytes 6-6=" & _USERSEC_GUIPURCH.Buffer.Substring(5, 1) & "<")
        Add_Line("GUIPURCH   88  CANNOT-UNAPPROVE-USER    VALUES 0, 2.=" & _USERSEC_GUIPURCH.CannotUnapproveUser & "<")
        Add_Line("GUIPURCH   88  CAN-UNAPPROVE-USER       VALUES 1, 3.=" & _USERSEC_GUIPURCH.CanUnapproveUser & "<")
        Add_Line("GUIPURCH   88  CAN-ASSIGN-PO-NO         VALUES 2, 3.=" & _USERSEC_GUIPURCH.CanAssignPONumber & "<")
        Add_Line("GUIPURCH   88  VALID-REQ-APPROVAL       VALUES 0, 1, 2, 3.")
        Add_Line("GUIPURCH 03  BUD-BOARD-APPROVAL-OPTION    PIC 9.                Bytes 7-7=" & _USERSEC_GUIPURCH.Buffer.Substring(6, 1) & "<")
        Add_Line("GUIPURCH   88  CHANGE-BUDGET-USER       VALUE 1.=" & _USERSEC_GUIPURCH.ChangeBudgetUser & "<")
        Add_Line("GUIPURCH   88  CHANGE-BOARD-USER        VALUE 2.=" & _USERSEC_GUIPURCH.ChangeBoardUser & "<")
        Add_Line("GUIPURCH   88  CHANGE-BUD-BOARD-OK      VALUE 3.=" & _USERSEC_GUIPURCH.ChangeBudgetBoardOK & "<")
        Add_Line("GUIPURCH   88  CANNOT-CHANGE-BUD-BOARD  VALUE 0.=" & _USERSEC_GUIPURCH.CannotBudgetBoard & "<")
        ' This is the same pattern for byte 8 at index 7. One digit can fall in several of the
        ' listed value sets at once: for example, 5 appears under both NOT-APPROVAL-USER and
        ' ODOMETER-DISABLED, so two lines may show a match for a single digit.
        Add_Line("GUIPURCH 03  PO-APPROVAL-OPTION           PIC 9.                Bytes 8-8=" & _USERSEC_GUIPURCH.Buffer.Substring(7, 1) & "<")
        Add_Line("GUIPURCH   88  NOT-APPROVAL-USER        VALUE 1,5.=" & _USERSEC_GUIPURCH.NotApprovalUser & "<")
        Add_Line("GUIPURCH   88  APPROVAL-USER            VALUE 2,6.=" & _USERSEC_GUIPURCH.ApprovalUser & "<")
        Add_Line("GUIPURCH   88  INSPECT-USER             VALUE 3.=" & _USERSEC_GUIPURCH.InspectUser & "<")
        Add_Line("GUIPURCH   88  CLERK-USER               VALUE 4,7.=" & _USERSEC_GUIPURCH.ClerkUser & "<")
        Add_Line("GUIPURCH   88  ODOMETER-DISABLED        VALUE 5,6,7.=" & _USERSEC_GUIPURCH.OdometerDisabled & "<")
        Add_Line("GUIPURCH   88  VALID-APPROVAL           VALUES 1 THRU 7.")
        ' This is byte 9 at index 8, again shown raw before the property for each of its value
        ' sets.
        Add_Line("GUIPURCH 03  SITE-OPTIONS                 PIC 9.                Bytes 9-9=" & _USERSEC_GUIPURCH.Buffer.Substring(8, 1) & "<")
        Add_Line("GUIPURCH   88  LOGON-SITE-PO-INVISIBLE  VALUE 1.=" & _USERSEC_GUIPURCH.LogonSitePOInvisible & "<")
        Add_Line("GUIPURCH   88  LOGON-SITE-USER          VALUES 1,2.=" & _USERSEC_GUIPURCH.LogonSiteUser & "<")
        Add_Line("GUIPURCH   88  GLOBAL-SITE-USER         VALUES 3, 4.=" & _USERSEC_GUIPURCH.GlobalSiteUser & "<")
        Add_Line("GUIPURCH   88  CAN-RESET-PRINT-DATE     VALUE 4, 7.=" & _USERSEC_GUIPURCH.CanResetPrintDate & "<")
        Add_Line("GUIPURCH   88  REMOTE-CLERK-USER        VALUE 5.=" & _USERSEC_GUIPURCH.RemoteClerkUser & "<")
        Add_Line("GUIPURCH   88  REMOTE-ADMIN-USER        VALUE 6.=" & _USERSEC_GUIPURCH.RemoteAdminUser & "<")
        Add_Line("GUIPURCH   88  REMOTE-ENTRY-USER        VALUES 5, 6, 7.=" & _USERSEC_GUIPURCH.RemoteEntryUser & "<")
        Add_Line("GUIPURCH   88  VALID-SITE-OPTION        VALUES 1 THRU 7.")
        ' Bytes 10 to 13 have no decoded property here, so only the raw character at indices 9
        ' through 12 is displayed, followed by its reference value line.
        Add_Line("GUIPURCH 03  AUTO-ASSIGN-PRESET-FLAG      PIC 9 VALUE 0.        Bytes 10-10=" & _USERSEC_GUIPURCH.Buffer.Substring(9, 1) & "<")
        Add_Line("GUIPURCH   88  AUTO-ASSIGN-PRESET-Y           VALUE 1.")
        Add_Line("GUIPURCH 03  GUIPURCH-CAN-EXTEND-PO       PIC X.                Bytes 11-11=" & _USERSEC_GUIPURCH.Buffer.Substring(10, 1) & "<")
        Add_Line("GUIPURCH   88  CAN-EXTEND-PO            VALUE 'Y'.")
        Add_Line("GUIPURCH 03  GUIPURCH-CAN-CHANGE-PO       PIC X.                Bytes 12-12=" & _USERSEC_GUIPURCH.Buffer.Substring(11, 1) & "<")
        Add_Line("GUIPURCH   88  CAN-CHANGE-PO            VALUE 'Y'.")
        Add_Line("GUIPURCH 03  GUIPURCH-CONTROL-NO-REQ      PIC X.                Bytes 13-13=" & _USERSEC_GUIPURCH.Buffer.Substring(12, 1) & "<")
        ' This reads 47 characters from offset 13, so Buffer must be at least 60 characters long
        ' or Substring throws.
        Add_Line("GUIPURCH 03  GUIPURCH-RFU                 PIC X(47).            Bytes 14-60 = " & _USERSEC_GUIPURCH.Buffer.Substring(13, 47) & "<")
        Add_Line(" ")
        Add_Line(" ")

        'Print PXENCD Security Values
        Add_Line("PXENCD Security" & _USERSEC_PXENCD.Buffer & "<")

        ' The PXENCD section is shown only through properties after its raw buffer, with no
        ' per-byte Substring reads. This section therefore places no length requirement on that
        ' Buffer within this form.
        Add_Line("PXENCD Bytes 1 REMOTE-SITE-OVERRIDE-FLAG=" & _USERSEC_PXENCD.RemoteSiteOverride & "<")

        Add_Line("PXENCD Bytes 2 REMOTE-ENTRY-PURCH-USER-FLAG =" & _USERSEC_PXENCD.RemoteEntryPurchUser & "<")

        Add_Line("PXENCD Bytes 3 CANCEL-IS-DELETE-FLAG       If Y - requisting 'cancel req' option should force the 'delete req' option to" & vbTab & "be called.=" & _USERSEC_PXENCD.CancelIsDelete & "<")

        Add_Line("PXENCD Bytes 4 COPY-USE-TODAYS-DATE-FLAG   =" & _USERSEC_PXENCD.CopyUsesTodaysDate & "<")

        ' The vbTab inside the label inserts a tab character into the text box line, as the labels
        ' for PXENCM byte 54 and PXENCD byte 3 also do.
        Add_Line("PXENCD Bytes 5-6  PRESET-SPLIT-CODE" & vbTab & "Default Split value when adding new items, if spaces - the default should be CP(Calculate Percentage)=" & _USERSEC_PXENCD.PresetSplitCode & "<")

        'ALL DONE WITH PRINTING SECURITY SETUP OPTIONS!

        ssStatus.BringToFront()

        ' This is called last, after the report text is complete, so the saved settings are
        ' applied with the content already in place. The two numbers and the empty string are
        ' passed through unchanged.
        SaveCustomSettings.LoadFormSettings(Me, 809, 707, "")
    End Sub

    ''' <summary>
    ''' One handler serves the print-form and print-grid toolbar buttons and the print menu item, so
    ''' all three produce the same printout through PrintForm.
    ''' </summary>
    Private Sub tsbPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click, tsbPrintGrid.Click, mnuPrint.Click
        PrintForm()
    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, which saves the form settings; this menu item and the tsbClose
    ''' toolbar button below behave identically.
    ''' </summary>
    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each call reads the full current Text, appends the line and a CRLF, and writes everything
    ''' back, so lines accumulate in call order. For example, after Add_Line("A") and then
    ''' Add_Line("B"), the box holds "A", CRLF, "B", CRLF, ending with a trailing line break.
    ''' </summary>
    Private Sub Add_Line(LineIn As String)
        txtNote.Text = txtNote.Text & LineIn & vbCrLf
    End Sub

    Private Sub SetupMenuIcons()
        ' Icons are looked up by key through TELTANORGlobal. The form takes the Icon itself, while
        ' the menu images go through ToBitmap because menu items take an Image.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")  'Setup icon for this form
        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
    End Sub

    ''' <summary>
    ''' The toolbar reuses the same icon keys as the menu items, so the close and print actions look
    ''' the same on both paths.
    ''' </summary>
    Private Sub SetupToolbar()
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
    End Sub

    ''' <summary>
    ''' The form passes itself and two True flags to TELTANORFormPrinter.PrintForm. Keeping this
    ''' call in one place means every print trigger uses the same options.
    ''' </summary>
    Private Sub PrintForm()
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub


End Class
