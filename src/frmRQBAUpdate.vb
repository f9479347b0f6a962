' Lets the user view and edit a requisition's board action: a status flag, a date, an agenda item
' and an approval person. Load fills the flag combo from a fixed code table, then calls
' BoardActionUpdateCall(True) on the requisition and, if that succeeds, shows its board fields.
' Picking flag Y clears and locks the other three inputs. OK validates, writes the screen values
' onto the same requisition and calls BoardActionUpdateCall(False), closing only when that call
' succeeds.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Public Class frmRQBAUpdate

    Private CurrentReq As New Requisition
    Private _dsDropDownLists As New DataSet("DropDownList")
    Private _dtAction As DataTable = _dsDropDownLists.Tables.Add("Action")


    Public Sub New(ByRef _CurrentReq As Requisition)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        ' OK later writes the edited values onto this object before the update call.
        CurrentReq = _CurrentReq
    End Sub

    Private Sub frmRQBAUpdate_FormClosing(ByVal sender As System.Object, _
   ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub frmRQBAUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtReqNum.Text = CurrentReq.ReqNumber
        txtReqNum.Editable = False
        ChangeDatePickerStyle(Me, TELTANOREnumerations.TELTANORDatePickerStyle.TELTANORDatePickerStyleCalendar)
        ClearDates(Me)
        ' Each row pairs a one-letter key with its label. Key is the ValueMember, so SelectedValue
        ' gives the bare letter that is compared to "Y" and matched against BoardActionFlag.
        With _dtAction
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            Dim drCurrRow As DataRow
            drCurrRow = .NewRow
            drCurrRow.Item("Key") = "A"
            drCurrRow.Item("Description") = "Approved (A)"
            .Rows.Add(drCurrRow)
            drCurrRow = .NewRow
            drCurrRow.Item("Key") = "N"
            drCurrRow.Item("Description") = "No approval necessary (N)"
            .Rows.Add(drCurrRow)
            drCurrRow = .NewRow
            drCurrRow.Item("Key") = "R"
            drCurrRow.Item("Description") = "Re-approved (R)"
            .Rows.Add(drCurrRow)
            drCurrRow = .NewRow
            drCurrRow.Item("Key") = "U"
            drCurrRow.Item("Description") = "Unapproved (U)"
            .Rows.Add(drCurrRow)
            drCurrRow = .NewRow
            drCurrRow.Item("Key") = "Y"
            drCurrRow.Item("Description") = "Waiting for approval (Y)"
            .Rows.Add(drCurrRow)
        End With

        With cboBoardAction
            .Clear()
            .DataSource = _dtAction
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

        ' Input stays blocked during the call. On failure the form closes before the stored values
        ' or saved layout are loaded.
        Enabled = False
        If Not CurrentReq.BoardActionUpdateCall(True) Then
            MsgBox(CurrentReq.BoardActionUpdateError, MsgBoxStyle.OkOnly, "Requisition Entry")
            Enabled = True
            Close()
            Exit Sub
        End If

        ' One Try covers every assignment. For example, if BoardAgendaItem is Nothing, its Trim
        ' throws and the approval person is never filled. A stored flag missing from the table
        ' also fails quietly.
        Try
            With CurrentReq
                cboBoardAction.SelectedValue = .BoardActionFlag
                SetDateControl(dtpBADate, .BoardActionDate)
                txtAgendaItem.Text = .BoardAgendaItem.Trim
                txtApprovalPerson.Text = .BoardApprovalUser.Trim
            End With
        Catch ex As Exception
        End Try

        ' This reloads the layout that FormClosing saves, but only after a successful fetch.
        SaveCustomSettings.LoadFormSettings(Me, 431, 270, "")
        Enabled = True

    End Sub


    Private Sub cboBoardAction_SelectedIndexChanged(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles cboBoardAction.SelectedIndexChanged
        Dim baFlag As String = ""
        Try
            ' With no selection, SelectedValue is Nothing and ToString throws. baFlag then stays
            ' "", which is not "Y", so the inputs are unlocked.
            baFlag = cboBoardAction.SelectedValue.ToString
        Catch ex As Exception
        End Try
        ' Waiting for approval has no date, agenda item or approver. The fields are blanked as
        ' well as locked, so stale values cannot be saved.
        If baFlag = "Y" Then
            SetDateControl(dtpBADate, TELTANORDateTimePicker2.ZERO_DATE)
            dtpBADate.Editable = False
            txtAgendaItem.Text = ""
            txtAgendaItem.Editable = False
            txtApprovalPerson.Text = ""
            txtApprovalPerson.Editable = False
            Exit Sub
        End If
        dtpBADate.Editable = True
        txtAgendaItem.Editable = True
        txtApprovalPerson.Editable = True

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim baFlag As String = ""
        Try
            ' An empty baFlag from a missing selection goes through the non-Y checks and, if those
            ' pass, is saved as "".
            baFlag = cboBoardAction.SelectedValue.ToString
        Catch ex As Exception
        End Try
        If baFlag <> "Y" Then
            ' ZERO_DATE marks an empty picker. Any date on or before it counts as missing.
            If dtpBADate.DateOnScreen <= TELTANORDateTimePicker2.ZERO_DATE Then
                MsgBox("A valid Date must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    dtpBADate.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
            If txtAgendaItem.Text.Trim = "" Then
                MsgBox("The Board Action Agenda Item must have an entry.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    txtAgendaItem.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
            If txtApprovalPerson.Text.Trim = "" Then
                MsgBox("The Board Action Approval Person must have an entry.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    txtApprovalPerson.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
        Else
            ' Clearing again here means a Y flag is always saved with ZERO_DATE and empty strings,
            ' whatever the controls held.
            SetDateControl(dtpBADate, TELTANORDateTimePicker2.ZERO_DATE)
            txtAgendaItem.Text = ""
            txtApprovalPerson.Text = ""
        End If

        Enabled = False
        With CurrentReq
            .BoardActionFlag = baFlag
            .BoardActionDate = dtpBADate.DateOnScreen
            .BoardAgendaItem = txtAgendaItem.Text
            .BoardApprovalUser = txtApprovalPerson.Text
        End With
        ' On failure the form stays open and enabled, so the user can correct the values and press
        ' OK again.
        If Not CurrentReq.BoardActionUpdateCall(False) Then
            MsgBox(CurrentReq.BoardActionUpdateError, MsgBoxStyle.OkOnly, "Requisition Entry")
            Enabled = True
            Exit Sub
        End If

        MsgBox("Board Action Update Successful.", MsgBoxStyle.OkOnly, "Requisition Entry")
        Enabled = True
        Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' This leaves CurrentReq unchanged, though FormClosing still saves the layout.
        Close()
    End Sub
End Class
