' Shows a requisition's board, budget and purchasing approval status on one form. On load it fills
' three in-memory tables of status codes and binds them to dropdowns. It then asks the requisition
' to inspect its board, budget and purchasing data. For each of the three areas, it either shows
' that area's message in place of its detail controls, or fills the controls from the
' requisition's flag, date, reason and user. The window layout is restored at the end of loading
' and saved again when the form closes.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Public Class frmRQInsBBPFlags
    ''' <summary>
    ''' This placeholder is replaced in the constructor by the caller's requisition, which is the
    ''' object Load inspects and reads from.
    ''' </summary>
    Private CurrentReq As Requisition = New Requisition()
    ' Vars to contain drop down list items
    Private ReadOnly _dsDropDownLists As New DataSet("DropDownList")
    Private ReadOnly _dtBoardAction As DataTable = _dsDropDownLists.Tables.Add("BoardAction")
    Private ReadOnly _dtBudgetAction As DataTable = _dsDropDownLists.Tables.Add("BudgetAction")
    Private ReadOnly _dtPurchasingAction As DataTable = _dsDropDownLists.Tables.Add("PurchasingAction")

    ''' <summary>
    ''' InitializeComponent must run first so the icon and controls exist before anything else
    ''' touches them.
    ''' </summary>
    Public Sub New(ByRef _CurrentReq As Requisition)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set form icon
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        ' Add any initialization after the InitializeComponent() call
        CurrentReq = _CurrentReq
    End Sub

    ''' <summary>
    ''' Pairs with LoadFormSettings at the end of Load, which passes the same last argument, so the
    ''' saved layout is the one restored next time.
    ''' </summary>
    Private Sub frmRQInsBBPFlags_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Save where form last was
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub frmRQInsBBPFlags_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim row As DataRow
        ' Show requisition number.
        txtReqNum.Text = CurrentReq.ReqNumber
        ' The requisition number is shown for reference only and cannot be edited.
        txtReqNum.Editable = False
        ' Set controls with dates
        ChangeDatePickerStyle((Me), TELTANOREnumerations.TELTANORDatePickerStyle.dptCheck)
        ' Date pickers get the check style and are cleared, so a picker only shows a date if
        ' SetDateControl later applies one from the requisition.
        ClearDates(Me)
        ' Load BoardAction Dropdown
        With _dtBoardAction
            .Clear()
            ' Columns are added in Load rather than when the table is created, so this block
            ' counts on Load running once per form instance.
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            ' Key holds the single-letter code kept on the requisition; Description is the text
            ' the user sees, with the code repeated in parentheses.
            row = .NewRow()
            row("Key") = "A"
            row("Description") = "Approved (A)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "N"
            row("Description") = "No approval necessary (N)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "R"
            row("Description") = "Re-approved (R)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "U"
            row("Description") = "Unapproved (U)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "Y"
            row("Description") = "Waiting for approval (Y)"
            .Rows.Add(row)
        End With
        With cboBoardAction
            .Clear()
            .DataSource = _dtBoardAction
            ' With Key as the value member, assigning a flag to SelectedValue later selects the
            ' matching row; for example, flag "R" selects "Re-approved (R)".
            .ValueMember = "Key"
            .DisplayMember = "Description"
            ' Assign default value
            Try
                ' The first row is the default in case the requisition's flag is never applied; a
                ' failure here is swallowed so loading continues.
                .SelectedIndex = 0
            Catch exc As Exception
                ' Errors are ignored.
            End Try
        End With
        ' Load BudgetAction Dropdown
        With _dtBudgetAction
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            row = .NewRow()
            row("Key") = "A"
            row("Description") = "Approved (A)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "N"
            row("Description") = "No approval necessary (N)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "R"
            row("Description") = "Re-approved (R)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "U"
            row("Description") = "Unapproved (U)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "Y"
            row("Description") = "Waiting for approval (Y)"
            .Rows.Add(row)
        End With
        With cboBudgetAction
            .Clear()
            .DataSource = _dtBudgetAction
            .ValueMember = "Key"
            .DisplayMember = "Description"
            ' Assign default value
            Try
                .SelectedIndex = 0
            Catch exc As Exception
                ' Errors are ignored.
            End Try
        End With
        ' Load PurchasingAction Dropdown
        With _dtPurchasingAction
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            row = .NewRow()
            ' Purchasing uses its own code set: here "Y" means approved, while on the board and
            ' budget lists "Y" means waiting for approval. This list also adds "H" for held,
            ' giving six entries instead of five.
            row("Key") = "Y"
            row("Description") = "Approved (Y)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "A"
            row("Description") = "Approved After Being Held for Review (A)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "N"
            row("Description") = "Approval Denied (N)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "H"
            row("Description") = "Held for Review (H)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "R"
            row("Description") = "Re-approved (R)"
            .Rows.Add(row)

            row = .NewRow()
            row("Key") = "U"
            row("Description") = "Unapproved After Being Held for Review (U)"
            .Rows.Add(row)
        End With
        With cboPurchAction
            .Clear()
            .DataSource = _dtPurchasingAction
            .ValueMember = "Key"
            .DisplayMember = "Description"
            ' Assign default value
            Try
                .SelectedIndex = 0
            Catch exc As Exception
                ' Errors are ignored.
            End Try
        End With

        ' Get Board/Budget/Purchasing Info
        Enabled = False
        ' The form is disabled while the requisition is inspected and the controls are filled. The
        ' inspection must happen before the HasMessage flags and values below are read.
        CurrentReq.InspectBoardBudgetPurchasing()

        ' Each area has its own Try block, so an error in one area leaves the other two still
        ' filled; an area that fails partway keeps whatever it had set so far.
        Try
            With CurrentReq
                ' Board info
                If .BoardHasMessage = True Then
                    ' When the area has a message, its entry controls and labels are hidden and
                    ' only the message box shows. Otherwise, the message box is hidden instead.
                    cboBoardAction.Visible = False
                    dtpBADate.Visible = False
                    txtAgendaItem.Visible = False
                    txtApprovalPerson.Visible = False
                    txtBoardMessage.Text = .BoardMessage
                    lblBoard1.Visible = False
                    lblBoard2.Visible = False
                    lblBoard3.Visible = False
                    lblBoard4.Visible = False
                Else
                    ' Values are shown only when there is no message; the flag selects the
                    ' dropdown row by key, and the date goes through SetDateControl.
                    cboBoardAction.SelectedValue = .BoardActionFlag
                    SetDateControl(dtpBADate, .BoardActionDate)
                    txtAgendaItem.Text = .BoardAgendaItem
                    txtApprovalPerson.Text = .BoardApprovalUser
                    txtBoardMessage.Visible = False
                End If
            End With
        Catch exc As Exception
            ' Errors are ignored.
        End Try
        Try
            With CurrentReq
                ' Budget info
                If .BudgetHasMessage = True Then
                    cboBudgetAction.Visible = False
                    dtpBudgetDate.Visible = False
                    txtBudgetReason.Visible = False
                    txtBudgetPerson.Visible = False
                    txtBudgetMessage.Text = .BudgetMessage
                    lblBudget1.Visible = False
                    lblBudget2.Visible = False
                    lblBudget3.Visible = False
                    lblBudget4.Visible = False
                Else
                    ' Same pattern as the board area, using the budget flag, date, reason and
                    ' user.
                    cboBudgetAction.SelectedValue = .BudgetActionFlag
                    SetDateControl(dtpBudgetDate, .BudgetActionDate)
                    txtBudgetReason.Text = .BudgetActionReason
                    txtBudgetPerson.Text = .BudgetApprovalUser
                    txtBudgetMessage.Visible = False
                End If
            End With
        Catch exc As Exception
            ' Errors are ignored.
        End Try
        Try
            With CurrentReq
                ' Purchasing info
                If .PurchasingHasMessage = True Then
                    cboPurchAction.Visible = False
                    dtpPurchDate.Visible = False
                    txtPurchReason.Visible = False
                    txtPurchPerson.Visible = False
                    txtPurchMessage.Text = .PurchasingMessage
                    lblPurch1.Visible = False
                    lblPurch2.Visible = False
                    lblPurch3.Visible = False
                    lblPurch4.Visible = False
                Else
                    ' Purchasing values are matched against the purchasing code list, not the
                    ' board/budget list.
                    cboPurchAction.SelectedValue = .PurchasingActionFlag
                    SetDateControl(dtpPurchDate, .PurchasingDate)
                    txtPurchReason.Text = .PurchasingReason
                    txtPurchPerson.Text = .PurchasingUser
                    txtPurchMessage.Visible = False
                End If
            End With
        Catch exc As Exception
            ' Errors are ignored.
        End Try
        ' Restore form to X,Y, Height and Width it was on last use.
        SaveCustomSettings.LoadFormSettings(Me, (625 - 28), (611 - 74), "")

        ' The form is enabled again only after all three areas and the restored layout have been
        ' applied.
        Enabled = True
    End Sub
End Class
