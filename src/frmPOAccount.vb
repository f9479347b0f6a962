Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases.GLDSYS

''' <summary>
''' Dialog for one account line of a stored purchase order, opened from frmPOInspect's Add Account
''' (MODE_ADD: a new line) and Change Account (MODE_EDIT: the line at CurrentPO.ActiveAccountLine).
''' OK validates the account and checks funds, then stores the line at once through the
''' PurchaseOrder; CurrentPO.UpdateAccountSuccessful tells the caller whether to reload.
''' </summary>
Public Class frmPOAccount

    Private _Mode As DATA_FORM_MODE
    Private CurrentPO As PurchaseOrder
    Private _Vendor As VENDOR
    Private _booOverrideMode As Boolean = False
    ' Index into CurrentPO.AccountClassInfo of the line being changed.
    Private _AccountIndex As Integer = -1
    Private _OriginalAccount As String = ""
    Private _OriginalAmount As Double = 0
    Private _dsDropDownLists As DataSet = New DataSet("DropDownList")
    Private _dtPayStatus As DataTable = _dsDropDownLists.Tables.Add("PayStatus")
    Private _USERSEC_APYPMT As UserSecurityManager.USERSEC_APYPMT

    Public Sub New(ByVal formMode As DATA_FORM_MODE, ByVal PO As PurchaseOrder, ByVal Vendor As VENDOR, ByVal booOverrideMode As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Mode = formMode
        CurrentPO = PO
        _Vendor = Vendor
        _booOverrideMode = booOverrideMode
        _USERSEC_APYPMT.Initialize()
        'Set the Icon for the form
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

    End Sub

    Private Sub frmPOAccount_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only a store made from this dialog may report success to the caller.
        CurrentPO.UpdateAccountSuccessful = False

        SetUpAccountDataEntry(acctAccount, CurrentDistRecord)
        With txtAmount
            .DisplayZeroWhenEmpty = False
            .DisplayDollarSign = False
            .DisplayCommas = True
            .MoneyPrecision = 2
            .AllowNegativeNumbers = True
        End With

        txtPONumber.Text = CurrentPO.PONumber
        Try
            txtVendor.Text = CurrentPO.Vendor & "/" & CurrentPO.VendorAddrNumber & "  " & _Vendor.Name
        Catch ex As Exception
            txtVendor.Text = CurrentPO.Vendor
        End Try

        ' The pay statuses of frmPOInspect's grid.
        Dim objRow As DataRow
        With _dtPayStatus
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            Dim strKeys() As String = {"", "P", "F", "C", "O", "M", "N", "L", "R", "Y", "X"}
            Dim strDescriptions() As String = {"", "P - Partial payment", "F - Final payment", "C - Closed", "O - Reopened", "M - Credit memo", "N - Notation", "L - Liability", "R - Roll to next fiscal year as a PO", "Y - Reopened and posted immediately", "X - Closed and posted immediately"}
            For i As Integer = 0 To UBound(strKeys)
                objRow = .NewRow
                objRow("Key") = strKeys(i)
                objRow("Description") = strDescriptions(i)
                .Rows.Add(objRow)
            Next
        End With
        With cboStatus
            .Clear()
            .DataSource = _dtPayStatus
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

        If _Mode = DATA_FORM_MODE.MODE_EDIT Then
            Me.Text = "Change Account"
            Dim Line As PO_DETAIL
            Try
                _AccountIndex = CurrentPO.ActiveAccountLine
                Line = CurrentPO.AccountClassInfo(_AccountIndex)
            Catch ex As Exception
                MsgBox("Select the account line to change first.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                Me.Close()
                Exit Sub
            End Try
            txtLine.Text = Line.PodxAtLine
            acctAccount.ClipText = Line.PodxAtAcctclass.Trim
            _OriginalAccount = acctAccount.ClipText
            Try
                _OriginalAmount = CDbl(Line.PodxAtAmt)
            Catch ex As Exception
                _OriginalAmount = 0
            End Try
            txtAmount.Text = CStr(_OriginalAmount)
            Try
                cboStatus.SelectedValue = Line.PodxAtStat.Trim
            Catch ex As Exception
            End Try
            ' A line with payment activity keeps its account; only amount and status may change.
            If Line.PodxAtStat.Trim = "P" Or Line.PodxAtStat.Trim = "F" Then
                acctAccount.Enabled = False
            End If
        Else
            Me.Text = "Add Account"
            txtLine.Text = "New"
            ' A new line has no payment activity yet.
            cboStatus.Enabled = False
        End If

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not ValidAccountData() Then Exit Sub

        Dim dblAmount As Double = AmountOnScreen()
        If _Mode = DATA_FORM_MODE.MODE_EDIT Then
            Dim strStatus As String = ""
            Try
                strStatus = cboStatus.SelectedValue.ToString
            Catch ex As Exception
            End Try
            CurrentPO.ChangeAccount(_AccountIndex, acctAccount.ClipText, dblAmount, strStatus)
        Else
            CurrentPO.AddAccount(acctAccount.ClipText, dblAmount)
        End If

        If CurrentPO.UpdateAccountSuccessful Then
            Me.Close()
        Else
            MsgBox(CurrentPO.ServerError, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The amount typed: ClipText is the plain amount (UnformattedValue counts cents).
    ''' </summary>
    Private Function AmountOnScreen() As Double
        Try
            Return Val(txtAmount.ClipText)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The account must be valid for POs in the PO's district and year, the amount must not be
    ''' zero, and what the line adds to the encumbrance must pass funds verification.
    ''' </summary>
    Private Function ValidAccountData() As Boolean
        If acctAccount.ClipText.Trim = "" Then
            MsgBox("An account must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            acctAccount.Focus()
            Return False
        End If

        Dim AccountClassValidInfo As AccountClassValidator.AccountClassFullValidationInfo = AccountClassValidator.GetAccountClassFullValidationInfo(EntryPoint._MySocketProxy, CurrentPO.District, CurrentPO.Year, "PO", acctAccount.ClipText)
        If AccountClassValidInfo.IsValidAccount = False Then
            MsgBox(AccountClassValidInfo.ToString, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            acctAccount.Focus()
            Return False
        End If

        Dim dblAmount As Double = AmountOnScreen()
        If dblAmount = 0 Then
            MsgBox("An amount must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            txtAmount.Focus()
            Return False
        End If

        ' Only what is added to the encumbrance needs funds: the whole amount on a new line or a
        ' new account, the increase on the same account.
        Dim dblCheck As Double = dblAmount
        If _Mode = DATA_FORM_MODE.MODE_EDIT AndAlso acctAccount.ClipText = _OriginalAccount Then
            dblCheck = dblAmount - _OriginalAmount
        End If
        If dblCheck > 0 AndAlso Mid(CurrentDistRecord.ActbalFlag, 1, 1) = "P" Then
            Dim strStatus As String = GlobalServerCalls.FundsVerification(EntryPoint._MySocketProxy, CurrentPO.Year, CurrentPO.District, dblCheck.ToString, acctAccount.ClipText, "POENCM  ", _USERSEC_APYPMT.POENCMBudgetCheckOpt)
            If strStatus = "LE" Then
                MsgBox("Error: Lockout found for acctclass - cannot post.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                Return False
            End If
            If Not _booOverrideMode Then
                If strStatus = "BE" Then
                    MsgBox("Error: Insufficient funds on BB summary record.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                    Return False
                ElseIf strStatus = "SE" Then
                    MsgBox("Error: Insufficient funds on standard ACCOUNT record.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                    Return False
                ElseIf strStatus = "BW" Then
                    If MsgBox("Warning: Insufficient funds on BB summary record. Do you want to continue the save?", MsgBoxStyle.YesNo, "Purchase Order Encumbering") = MsgBoxResult.No Then
                        Return False
                    End If
                End If
            End If
        End If

        Return True
    End Function

End Class
