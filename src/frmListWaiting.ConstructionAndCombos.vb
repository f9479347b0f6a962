' Sets up a search form for waiting items. The constructor fills the lookup tables and binds each
' combo box. The Load handler then prepares the toolbar, menus and status strips, restores the
' saved settings and applies the default values. A vendor number is padded and checked against the
' vendor record when the user leaves the box. Search calls GetSearchData and closes the form only
' when modGlobal._ResultsFound is set. Settings are saved whenever the form closes.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports System.ComponentModel
Partial Public Class frmListWaiting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each table below is bound as a combo's DataSource, so replacing one after binding leaves the
    ''' combo showing the old table until it is rebound.
    ''' </summary>
    Private _MyReqDataSet As New DataTable("MyReqDataSet")
    Private _WaitingDataSet As New DataTable("WaitingDataSet")
    Private _SiteDataSet As New DataTable("SiteDataSet")
    Private _YearDataSet As New DataTable("YearDataSet")
    Private _POTypeDataSet As New DataTable("POTypeDataSet")
    Private _QueueDataSet As New DataTable("QueueDataSet")
    Private _UserDataSet As New DataTable("UserDataSet")
    ''' <summary>
    ''' Filled by VendorRecord during validation; a Nothing No after the lookup marks the vendor
    ''' number as invalid.
    ''' </summary>
    Private _Vendor As New TELTANORSystem.Databases.GLDSYS.VENDOR("Initialize")
    Private _intRecordCount As Integer = 0

    Public Sub New()

        InitializeComponent()

        ' The combos are filled here, before Load, so they are already bound when LoadSettings and
        ' SetDefaultValues run.
        PopulateMyReqCombo()
        PopulateWaitingCombo()
        PopulateSiteCombo()
        PopulateYearCombo()
        PopulatePOTypeCombo()
        PopulateQueueCombo()
        PopulateUserCombo()
        PopulateAccounts()
        PopulateFieldNames()

    End Sub

    Private Sub frmListWaiting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' This runs on every close, including the close that follows a successful search.
        SaveSettings()

    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Call TELTANORGlobal.CloseProgress()

        SeupToolbar()

        SetupMenuIcons()

        LoadSettings()

        TELTANORStatusStripManager.SetUpStatusStrips(Me, True, True, True, True, False, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.Progress, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.None)

        Call BuildFormCaption()

        Call SetDefaultValues()

        ' Any earlier search result held in modGlobal is discarded each time the form loads.
        modGlobal._LWSearchResults = Nothing

    End Sub
    ''' <summary>
    ''' A blank number clears the name and is accepted. Otherwise the number is padded and looked
    ''' up, and an unknown vendor sets e.Cancel, which keeps focus in the box until it is corrected.
    ''' </summary>
    Private Sub txtVenNum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVenNum.Validating

        If (Me.txtVenNum.Text.Trim = "") Then
            txtVenName.Text = ""
            Exit Sub
        End If

        Try

            ' Pads to six digits, so "123" becomes "000123" before the lookup.
            txtVenNum.Text = txtVenNum.Text.PadLeft(6, "0"c)

            VendorRecord()

            Try
                If (IsNothing(_Vendor.No)) Then
                    txtVenName.Text = ""
                    MsgBox("The vendor entered is invalid.", MsgBoxStyle.OkOnly, "List Waiting")
                    e.Cancel = True
                Else
                    txtVenName.Text = _Vendor.Name
                End If
            Catch ex As Exception

            End Try

        Catch exAny As Exception
            ' Any failure while padding or looking up shows the message and keeps focus in the
            ' box, like an invalid vendor does.
            txtVenName.Text = ""
            MsgBox(exAny.Message, MsgBoxStyle.OkOnly, "List Waiting")
            e.Cancel = True
        End Try

    End Sub
    Private Sub cboMyReqs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMyReqs.SelectedIndexChanged

        Try
            ' "Y" limits the search to the user's own requests, so the originator choice is
            ' switched off. SelectedValue can be Nothing while the combo is still binding, and the
            ' Try absorbs the resulting error.
            If (cboMyReqs.SelectedValue.ToString = "Y") Then
                cboOriginator.Enabled = False
            Else
                cboOriginator.Enabled = True
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub mnuClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClear.Click, tsbClear.Click

        SetDefaultValues()

    End Sub

    Private Sub mnuSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSearch.Click, tsbSearch.Click

        Call GetSearchData()
        ' When the search finds nothing, the form stays open so the criteria can be changed.
        If (modGlobal._ResultsFound = True) Then
            Me.Close()
        End If

    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click, tsbClose.Click

        Me.Close()

    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click

        TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub
    Private Sub PopulateMyReqCombo()

        Dim drwNew As DataRow

        Try
            Call _MyReqDataSet.Clear()

            Call _MyReqDataSet.Columns.Add("Value", System.Type.GetType("System.String"))
            Call _MyReqDataSet.Columns.Add("Description", System.Type.GetType("System.String"))


        Catch exAny As Exception

        End Try

        ' Fixed two-row list. The value "Y" is the one the SelectedIndexChanged handler tests.
        drwNew = _MyReqDataSet.NewRow
        drwNew.Item("Value") = "Y"
        drwNew.Item("Description") = "Yes"
        _MyReqDataSet.Rows.Add(drwNew)
        drwNew = _MyReqDataSet.NewRow
        drwNew.Item("Value") = "N"
        drwNew.Item("Description") = "No"
        _MyReqDataSet.Rows.Add(drwNew)

        With cboMyReqs
            .DataSource = _MyReqDataSet
            .DisplayMember = "Description"
            .ValueMember = "Value"
        End With

    End Sub

    Private Sub PopulateSiteCombo()

        ' Copy gives this form its own table, so sorting it does not reorder the shared modGlobal
        ' table.
        _SiteDataSet = modGlobal._dtLocation.Copy
        Dim strField As String = ""
        Dim strOrder As String = ""
        Dim strFormat As String = ""
        strField = "Description"
        strOrder = " ASC"
        strFormat = "{0} {1}"
        Try
            ' The format yields "Description  ASC". The combo binds to the table's DefaultView, so
            ' this sort sets the order the user sees.
            _SiteDataSet.DefaultView.Sort = String.Format(strFormat, strField, strOrder)
        Catch exAny As Exception

        End Try

        With cboSite
            .DataSource = _SiteDataSet
            .DisplayMember = "Description"
            .ValueMember = "No"
        End With

    End Sub
    Private Sub PopulateYearCombo()

        Dim drwNew As DataRow
        Dim strDescription As String = "  "
        ' The counter starts at 1994 and is incremented before each row, so the 100 rows run from
        ' "1995" to "2094". PadLeft(2) leaves these four-digit values unchanged.
        Dim intCount As Integer = 1994
        Dim intYearLoopCount As Integer = 0

        Try
            Call _YearDataSet.Clear()

            Call _YearDataSet.Columns.Add("Value", System.Type.GetType("System.String"))
            Call _YearDataSet.Columns.Add("Description", System.Type.GetType("System.String"))


        Catch exAny As Exception

        End Try

        For intYearLoopCount = 1 To 100
            intCount += 1
            strDescription = intCount.ToString.PadLeft(2, "0"c)
            drwNew = _YearDataSet.NewRow
            drwNew.Item("Value") = strDescription
            drwNew.Item("Description") = strDescription
            _YearDataSet.Rows.Add(drwNew)

        Next

        With cboYear
            .DataSource = _YearDataSet
            .DisplayMember = "Description"
            .ValueMember = "Value"
        End With
    End Sub
    Private Sub PopulatePOTypeCombo()

        _POTypeDataSet = modGlobal._dtM_PO_Type.Copy
        Dim strField As String = ""
        Dim strOrder As String = ""
        Dim strFormat As String = ""
        strField = "Description"
        strOrder = " ASC"
        strFormat = "{0} {1}"
        Try
            _POTypeDataSet.DefaultView.Sort = String.Format(strFormat, strField, strOrder)
        Catch exAny As Exception

        End Try

        With cboType
            .DataSource = _POTypeDataSet
            .DisplayMember = "Description"
            ' The selected value is the table's PotType column, while the description is only
            ' shown.
            .ValueMember = "PotType"
        End With
    End Sub
    Private Sub PopulateQueueCombo()

        ' GetQueueRecords runs first, so that its data can be sorted and bound in the steps that
        ' follow.
        GetQueueRecords()

        Dim strField As String = ""
        Dim strOrder As String = ""
        Dim strFormat As String = ""
        strField = "Description"
        strOrder = " ASC"
        strFormat = "{0} {1}"
        Try
            _QueueDataSet.DefaultView.Sort = String.Format(strFormat, strField, strOrder)
        Catch exAny As Exception

        End Try

        With cboQueue
            .DataSource = _QueueDataSet
            .DisplayMember = "Description"
            .ValueMember = "Value"
        End With

    End Sub
    Private Sub PopulateUserCombo()

        GetUserRecords()

        Dim strField As String = ""
        Dim strOrder As String = ""
        Dim strFormat As String = ""
        strField = "Description"
        strOrder = " ASC"
        strFormat = "{0} {1}"
        Try
            _UserDataSet.DefaultView.Sort = String.Format(strFormat, strField, strOrder)
        Catch exAny As Exception

        End Try

        With cboUser
            .DataSource = _UserDataSet
            .DisplayMember = "Description"
            .ValueMember = "Value"
        End With

        ' cboOriginator gets a separate copy. Two controls bound to one table in the same
        ' BindingContext share a CurrencyManager, so choosing a user would also move the
        ' originator.
        Dim DataTable As DataTable = _UserDataSet.Copy
        strField = "Description"
        strOrder = " ASC"
        strFormat = "{0} {1}"
        Try
            DataTable.DefaultView.Sort = String.Format(strFormat, strField, strOrder)
        Catch exAny As Exception

        End Try

        With cboOriginator
            .Clear()
            .DataSource = DataTable
            .ValueMember = "Value"
            .DisplayMember = "Description"
            Try
                ' Starts on the first sorted entry. On an empty list this throws, and the Try
                ' leaves no selection.
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With
    End Sub
End Class
