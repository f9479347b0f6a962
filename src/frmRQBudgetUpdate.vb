Imports System.Windows
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls

Public Class frmRQBudgetUpdate

    Dim CurrentReq As New Requisition()
    'SetStart
    Private _dsDropDownLists As New DataSet("DropDownList")
    Private _dtAction As DataTable = _dsDropDownLists.Tables.Add("Action")

    ''' <summary>
    ''' ByRef lets this dialog hold the caller's requisition, so the values assigned in btnOK_Click
    ''' are set on that object and not on a copy made here.
    ''' </summary>
    Sub New(ByRef _CurrentReq As Requisition)
        'SetStart
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Set Icon
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        CurrentReq = _CurrentReq
    End Sub

    ''' <summary>
    ''' Settings are saved on every close, including Cancel and the close after a failed load.
    ''' </summary>
    Private Sub frmRQBudgetUpdate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Requisition is hosted in its own form...
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub frmRQBudgetUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtReqNum.Text = CurrentReq.ReqNumber
        txtReqNum.Editable = False
        'Set date picker style to short date
        modGlobal.ChangeDatePickerStyle(Me, TELTANOREnumerations.TELTANORDatePickerStyle.ShortDate)
        'Clear any values left by ResetPickers.
        modGlobal.ClearDates(Me)
        '*************************************************************
        'SetStart
        '
        Dim dt As DataTable = _dtAction
        'Clear any values from previous pass through Form Load.
        dt.Clear()
        'Set columns
        dt.Columns.Add("Key", Type.GetType("System.String"))
        dt.Columns.Add("Description", Type.GetType("System.String"))
        'Load the values
        'If CAPITALS, then can alter
        Dim dr As DataRow = dt.NewRow()
        ' ValueMember is "Key", so this letter is what SelectedValue returns and what is stored as
        ' BudgetActionFlag.
        dr.Item("Key") = "A"
        dr.Item("Description") = "Approved (A)"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("Key") = "N"
        dr.Item("Description") = "No approval necessary (N)"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("Key") = "R"
        dr.Item("Description") = "Re-approved (R)"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("Key") = "U"
        dr.Item("Description") = "Unapproved (U)"
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item("Key") = "Y"
        dr.Item("Description") = "Waiting for approval (Y)"
        dt.Rows.Add(dr)

        'Typically, you will pass the primary data table name to the Combo's DataSource property. This DataSource property
        'signals the Combo that there is, in this case, a new primary list to be fetched. It also clears the existing primary data. 
        'However, it's quite possible that you will want more than one primary DataTable - in such cases, set the combo's
        'PrimaryDataTableName property with the name of the "primary" data table within the .PrimaryDataSet property setting
        'structure.            

        With cboBudgetAction
            .Clear()
            .DataSource = _dtAction
            .ValueMember = "Key"
            .DisplayMember = "Description"

            Try
                ' The first row, "Approved (A)", is the default until the stored flag is applied
                ' below.
                .SelectedIndex = 0
            Catch eX As Exception
                'do nothing
            End Try

        End With

        'HERE DOWN IS JUST FORM SPECIFIC PROCESSING...
        Me.Enabled = False
        '*************************************************
        'Here the parent Requisition change is updating the budget change history...
        If Not CurrentReq.BudgetActionUpdateCall(True) Then
            MsgBox(CurrentReq.BudgetActionUpdateError, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            Me.Close()
            Exit Sub
        End If

        Try
            With CurrentReq
                ' Assigning SelectedValue raises SelectedIndexChanged, so for "Y" the handler
                ' empties and locks the fields before the next lines fill them from the
                ' requisition.
                cboBudgetAction.SelectedValue = .BudgetActionFlag
                modGlobal.SetDateControl(dtpBADate, .BudgetActionDate)
                txtActionReason.Text = .BudgetActionReason.Trim
                txtApprovalPerson.Text = .BudgetApprovalUser.Trim
            End With
        Catch ex As Exception
            'Just leave it....
        End Try

        SaveCustomSettings.LoadFormSettings(Me, 431, 270, "")

        Me.Enabled = True

    End Sub

    Private Sub cboBudgetAction_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBudgetAction.SelectedIndexChanged
        Dim SelectedValue As String = ""
        Try
            ' SelectedValue is Nothing when no row is selected, and ToString then throws. The
            ' empty string left behind is treated like any flag other than "Y", so the fields
            ' become editable.
            SelectedValue = cboBudgetAction.SelectedValue.ToString
        Catch ex As Exception
            'Just leave it blank
        End Try

        ' "Y" means approval is still pending, so date, reason and person are emptied as well as
        ' locked. OK then saves them blank.
        If SelectedValue = "Y" Then
            'Not approved yet, hence empty these fields.
            modGlobal.SetDateControl(dtpBADate, TELTANORDateTimePicker2.ZERO_DATE)
            dtpBADate.Editable = False
            txtActionReason.Text = ""
            txtActionReason.Editable = False
            txtApprovalPerson.Text = ""
            txtApprovalPerson.Editable = False
        Else
            dtpBADate.Editable = True
            txtActionReason.Editable = True
            txtApprovalPerson.Editable = True
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim SelectedValue As String = ""
        Try
            ' If nothing is selected this stays empty and falls to the Else branch, so all three
            ' fields are required.
            SelectedValue = cboBudgetAction.SelectedValue.ToString
        Catch ex As Exception
            'Just leave it blank
        End Try

        'Review of values entered... first those which can be blank and are not
        If SelectedValue = "Y" Then
            'Empty to be safe...
            modGlobal.SetDateControl(dtpBADate, TELTANORDateTimePicker2.ZERO_DATE)
            'okay... no entries needed, but clear anything hanging anyway...
            txtActionReason.Text = ""
            txtApprovalPerson.Text = ""
        Else
            'Then all values must be non-blank
            If dtpBADate.DateOnScreen <= TELTANORDateTimePicker2.ZERO_DATE Then
                MsgBox("A valid Date must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    dtpBADate.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            ElseIf txtActionReason.Text.Trim = "" Then
                MsgBox("The Budget Action Reason must have an entry.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    txtActionReason.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            ElseIf txtApprovalPerson.Text.Trim = "" Then
                MsgBox("The Budget Action Approval Person must have an entry.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    txtApprovalPerson.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
        End If

        '*************************************************
        Me.Enabled = False

        With CurrentReq
            .BudgetActionFlag = SelectedValue
            ' For "Y" this is the zero date set above.
            .BudgetActionDate = dtpBADate.DateOnScreen
            .BudgetActionReason = txtActionReason.Text
            .BudgetApprovalUser = txtApprovalPerson.Text
        End With

        If CurrentReq.BudgetActionUpdateCall(False) Then
            MsgBox("Budget Action Update Successful.", MsgBoxStyle.OkOnly, "Requisition Entry")
        Else
            MsgBox(CurrentReq.BudgetActionUpdateError, MsgBoxStyle.OkOnly, "Requisition Entry")
            ' On failure the form stays open with the entries kept, so the user can correct them
            ' and press OK again.
            Me.Enabled = True
            Return
        End If

        ' The dialog closes only after a successful save.
        Me.Enabled = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

End Class
