' Lets a user record a purchasing hold or unapprove action, with its date, reason and person, on a
' requisition passed in by the caller. Load fills the action list with six fixed codes and calls
' HoldUnapproveCall(True). If that call fails, the form closes at once; otherwise the
' requisition's purchasing fields are copied into the controls. OK validates the entries, writes
' them back onto the same requisition and calls HoldUnapproveCall(False), and the form closes only
' when that call succeeds. Layout settings are loaded at the end of Load and saved whenever the
' form closes.
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls

Public Class frmRQHoldUnapprove
    ''' <summary>
    ''' The constructor replaces this default instance with the caller's requisition, and both Load
    ''' and OK read and write its purchasing fields.
    ''' </summary>
    Dim CurrentReq As New Requisition

    Public Sub New(ByRef _CurrentReq As Requisition)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        ' Add any initialization after the InitializeComponent() call.
        CurrentReq = _CurrentReq

    End Sub

    Private _dsDropDownLists As New DataSet("DropDownList")

    ''' <summary>
    ''' The table gets its columns only in Load, so it has no schema until the form has loaded.
    ''' </summary>
    Private _dtAction As DataTable = _dsDropDownLists.Tables.Add("Action")

    Private Sub frmRQHoldUnapprove_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveFormSettings(Me, "")
    End Sub
    Private Sub frmRQHoldUnapprove_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim aRow As DataRow

        txtReqNum.Text = CurrentReq.ReqNumber
        txtReqNum.Editable = False

        ChangeDatePickerStyle(Me, TELTANOREnumerations.TELTANORDatePickerStyle.Windows)
        ClearDates(Me)

        With _dtAction
            ' Clear removes only rows, so the columns added below must not already exist.
            .Clear()
            .Columns.Add("Key", System.Type.GetType("System.String"))
            .Columns.Add("Description", System.Type.GetType("System.String"))

            aRow = .NewRow()
            aRow.Item("Key") = "Y"
            aRow.Item("Description") = "Approved (Y)"
            .Rows.Add(aRow)

            aRow = .NewRow()
            aRow.Item("Key") = "A"
            aRow.Item("Description") = "Approved After Being Held for Review (A)"
            .Rows.Add(aRow)

            aRow = .NewRow()
            aRow.Item("Key") = "N"
            aRow.Item("Description") = "Approval Denied (N)"
            .Rows.Add(aRow)

            aRow = .NewRow()
            aRow.Item("Key") = "H"
            aRow.Item("Description") = "Held for Review (H)"
            .Rows.Add(aRow)

            aRow = .NewRow()
            aRow.Item("Key") = "R"
            aRow.Item("Description") = "Re-approved (R)"
            .Rows.Add(aRow)

            aRow = .NewRow()
            aRow.Item("Key") = "U"
            aRow.Item("Description") = "Unapproved After Being Held for Review (U)"
            .Rows.Add(aRow)

        End With

        With cboAction
            .Clear()
            .DataSource = _dtAction
            .ValueMember = "Key"
            .DisplayMember = "Description"
            ' Any failure to select the first entry is ignored, and the list is left as bound.
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        ' The form stays disabled during the call so no input arrives. On failure, Exit Sub skips
        ' LoadFormSettings because the form is already closing.
        Me.Enabled = False
        If Not CurrentReq.HoldUnapproveCall(True) Then
            MsgBox(CurrentReq.HoldUnapproveError,, "Requisition Entry")
            Me.Enabled = True
            Me.Close()
            Exit Sub
        End If

        ' A single Try covers all four copies. If one throws, for example Trim on an empty reason
        ' value, the lines after it are skipped silently and those controls stay blank.
        Try
            With CurrentReq
                cboAction.SelectedValue = .PurchasingActionFlag
                SetDateControl(dtpDate, .PurchasingDate)
                txtReason.Text = .PurchasingReason.Trim
                txtPerson.Text = .PurchasingUser.Trim
            End With
        Catch ex As Exception

        End Try

        LoadFormSettings(Me, 431, 270, "")
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' A missing selection makes ToString throw, and cAction then stays "". Choosing "Y" blanks and
    ''' locks the date, reason and person. Any other code, including "", unlocks them but does not
    ''' restore cleared values.
    ''' </summary>
    Private Sub cboAction_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAction.SelectedIndexChanged
        Dim cAction As String

        cAction = ""
        Try
            cAction = cboAction.SelectedValue.ToString
        Catch ex As Exception
        End Try

        If cAction = "Y" Then
            SetDateControl(dtpDate, TELTANORDateTimePicker2.ZERO_DATE)
            dtpDate.Editable = False
            txtReason.Text = ""
            txtReason.Editable = False
            txtPerson.Text = ""
            txtPerson.Editable = False
        Else
            dtpDate.Editable = True
            txtReason.Editable = True
            txtPerson.Editable = True
        End If

    End Sub

    ''' <summary>
    ''' The checks run in this order: an action, not "Y", a date after ZERO_DATE, a reason, a
    ''' person. The first failure shows its message, focuses a control and exits, so nothing is
    ''' written.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cAction As String


        cAction = ""
        Try
            cAction = cboAction.SelectedValue.ToString
        Catch ex As Exception
        End Try

        If cAction = "" Then
            MsgBox("An Action must be selected.",, "Requisition Entry")
            Try
                cboAction.Focus()
            Catch ex As Exception
            End Try
            Exit Sub
        ElseIf cAction = "Y" Then
            MsgBox("Approved (Y) is not a valid action in this option.",, "Requisition Entry")
            Try
                txtPerson.Focus()
            Catch ex As Exception
            End Try
            Exit Sub
        ElseIf dtpDate.DateOnScreen <= TELTANORDateTimePicker2.ZERO_DATE Then
            MsgBox("A valid Date must be entered.",, "Requisition Entry")
            Try
                dtpDate.Focus()
            Catch ex As Exception
            End Try
            Exit Sub
        ElseIf txtReason.Text.Trim = "" Then
            MsgBox("The Purchasing Reason must have an entry.",, "Requisition Entry")
            Try
                txtReason.Focus()
            Catch ex As Exception
            End Try
            Exit Sub
        ElseIf txtPerson.Text.Trim = "" Then
            MsgBox("The Purchasing Person must have an entry.",, "Requisition Entry")
            Try
                txtPerson.Focus()
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        Me.Enabled = False

        ' The values are assigned before the call. If the call fails, they stay on the requisition
        ' and the form remains open for correction.
        With CurrentReq
            .PurchasingActionFlag = cboAction.SelectedValue.ToString
            .PurchasingDate = dtpDate.DateOnScreen
            .PurchasingReason = txtReason.Text
            .PurchasingUser = txtPerson.Text

            If Not CurrentReq.HoldUnapproveCall(False) Then
                MsgBox(CurrentReq.HoldUnapproveError,, "Requisition Entry")
                Me.Enabled = True
            Else
                MsgBox("Hold/Unapprove Successful.",, "Requisition Entry")
                Me.Enabled = True
                Me.Close()
            End If
        End With


    End Sub

    ''' <summary>
    ''' Closing here leaves the requisition unchanged, but FormClosing still saves the form
    ''' settings.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub
End Class
