' Stands in for the framework's account lookup (TELTANORSystem.TELTANORNetBase.GLLookupWrapper): a
' window that lists the accounts the stand-in server stores for the district and fiscal year, with
' their budgets and balances, filtered by a (partial or wildcard) account or a description; the chosen
' account is handed back in AccountReturned, which the forms poll. One window is open at a time.

Imports TELTANORSystem.AppServer

Namespace TELTANORSystem.TELTANORNetBase

    Public NotInheritable Class GLLookupWrapper

        Private Sub New()
        End Sub

        Private Shared _Window As GLLookupForm
        Private Shared _AccountReturned As String = ""

        Public Shared Property SessionID As String = ""
        Public Shared Property UserDI As String = ""
        Public Shared Property UserYR As String = ""
        Public Shared Property UserSite As String = ""
        ''' <summary>Name of the list the lookup keeps its accounts under.</summary>
        Public Shared Property DATAName As String = ""
        ''' <summary>The lookup only shows the accounts; nothing is handed back.</summary>
        Public Shared Property DontReturnAcct As Boolean

        ''' <summary>The plain account chosen ("" until one is chosen).</summary>
        Public Shared ReadOnly Property AccountReturned As String
            Get
                Return _AccountReturned
            End Get
        End Property

        ''' <summary>Prepares a new lookup: 0 when ready, 1 when a lookup window is still open.</summary>
        Public Shared Function InitLookup() As Integer
            If _Window IsNot Nothing AndAlso Not _Window.IsDisposed AndAlso _Window.Visible Then Return 1
            _AccountReturned = ""
            Return 0
        End Function

        ''' <summary>Opens the lookup window (not modal), first filtered by startAccount when given ("?" matches any character).</summary>
        Public Shared Sub ShowLookUp(Optional ByVal startAccount As String = Nothing)
            If _Window IsNot Nothing AndAlso Not _Window.IsDisposed AndAlso _Window.Visible Then
                _Window.Activate()
                Return
            End If
            _Window = New GLLookupForm(UserDI, UserYR, If(startAccount, ""), Not DontReturnAcct)
            _Window.Show()
        End Sub

        Friend Shared Sub Choose(ByVal account As String)
            _AccountReturned = account
        End Sub
    End Class

    ''' <summary>The account lookup window.</summary>
    Friend Class GLLookupForm
        Inherits Form

        Private ReadOnly _District As String
        Private ReadOnly _Year As String
        Private ReadOnly _Returns As Boolean
        Private ReadOnly _Filter As New TextBox With {.Dock = DockStyle.Fill}
        Friend ReadOnly AccountGrid As New DataGridView
        Private ReadOnly _Select As New Button With {.Text = "&Select", .Width = 90}
        Private ReadOnly _Cancel As New Button With {.Text = "&Cancel", .Width = 90, .DialogResult = DialogResult.Cancel}
        Private _Lengths As List(Of Integer)
        Private _Delimiters As List(Of String)

        Public Sub New(ByVal district As String, ByVal year As String, ByVal startAccount As String, ByVal returns As Boolean)
            _District = district
            _Year = year
            _Returns = returns
            LookupData.AccountLayout(district, year, _Lengths, _Delimiters)
            If _Delimiters.Count = 0 Then _Delimiters.Add("-")
            Text = "Account Lookup - District " & LookupData.District2(district) & ", Fiscal Year " & LookupData.Year2(year)
            Size = New Size(820, 520)
            StartPosition = FormStartPosition.CenterScreen
            AcceptButton = _Select
            CancelButton = _Cancel

            Dim top As New TableLayoutPanel With {.Dock = DockStyle.Top, .Height = 30, .ColumnCount = 2}
            top.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            top.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            top.Controls.Add(New Label With {.Text = "Find (account, ? = any, or description):", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 0)
            top.Controls.Add(_Filter, 1, 0)

            VendorLookupForm.SetUpGrid(AccountGrid, "Account", "Account", "Description", "Description", "Budget", "Budget", "Balance", "Balance")
            AccountGrid.Dock = DockStyle.Fill
            AccountGrid.Columns("Budget").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            AccountGrid.Columns("Balance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            AccountGrid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Plain", .Visible = False})

            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.AddRange(New Control() {_Cancel, _Select})
            _Select.Enabled = returns

            Controls.Add(AccountGrid)
            Controls.Add(buttons)
            Controls.Add(top)

            ' An all-wildcard start (an empty account box) lists everything.
            If startAccount.Replace("?", "").Replace(" ", "").Trim(_Delimiters.SelectMany(Function(d) d.ToCharArray).ToArray) <> "" Then _Filter.Text = startAccount.Trim
            AddHandler _Filter.TextChanged, Sub() FillAccounts()
            AddHandler AccountGrid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then ChooseCurrent()
            AddHandler _Select.Click, Sub() ChooseCurrent()
            AddHandler _Cancel.Click, Sub() Close()
            FillAccounts()
        End Sub

        ''' <summary>Whether a plain account matches a plain pattern (? any character; a shorter pattern matches the start).</summary>
        Private Shared Function Matches(ByVal plain As String, ByVal pattern As String) As Boolean
            If pattern.Length > plain.Length Then Return False
            For i As Integer = 0 To pattern.Length - 1
                If pattern(i) <> "?"c AndAlso pattern(i) <> plain(i) Then Return False
            Next
            Return True
        End Function

        ''' <summary>Lists the accounts that match the filter as an account or hold it in their description.</summary>
        Friend Sub FillAccounts()
            Dim f As String = _Filter.Text.Trim.ToUpper
            Dim pattern As String = LookupData.PlainAccount(f, _Delimiters).TrimEnd("?"c)
            AccountGrid.Rows.Clear()
            For Each a As StoreRow In LookupData.Accounts(_District, _Year)
                If a("Status").Trim.ToUpper = "I" Then Continue For
                Dim plain As String = a("Account").Trim.ToUpper
                If f = "" OrElse Matches(plain, pattern) OrElse a("Description").ToUpper.Contains(f) Then
                    AccountGrid.Rows.Add(LookupData.FormatAccount(plain, _Lengths, _Delimiters), a("Description").Trim,
                                         a.Dec("Budget").ToString("#,##0.00"), LookupData.Balance(a).ToString("#,##0.00"), plain)
                End If
            Next
        End Sub

        Friend Sub ChooseCurrent()
            If Not _Returns Then Return
            If AccountGrid.CurrentRow Is Nothing OrElse AccountGrid.CurrentRow.Index < 0 Then Return
            GLLookupWrapper.Choose(CStr(AccountGrid.CurrentRow.Cells("Plain").Value))
            Close()
        End Sub
    End Class

End Namespace
