' Stands in for the framework's vendor lookup (TELTANORSystem.TELTANORNetBase.VendorLookupWrapper): a
' window that lists the vendors the stand-in server stores for the district (filtered by what the user
' types) and, when asked, the chosen vendor's addresses; the choice is handed back in VendorReturned and
' VendorAddressNumber, which the forms poll. One lookup window is open at a time (InitLookup).

Imports TELTANORSystem.AppServer

Namespace TELTANORSystem.TELTANORNetBase

    Public NotInheritable Class VendorLookupWrapper

        Private Sub New()
        End Sub

        Private Shared _Window As VendorLookupForm
        Private Shared _VendorReturned As String = ""
        Private Shared _VendorAddressNumber As String = ""

        Public Shared Property SessionID As String = ""
        Public Shared Property VendorServerPort As String = ""
        Public Shared Property UserDI As String = ""
        Public Shared Property UserYR As String = ""
        Public Shared Property UserSite As String = ""
        ''' <summary>Name of the list the lookup keeps its vendors under.</summary>
        Public Shared Property DATAName As String = ""
        ''' <summary>The lookup only shows the vendors; nothing is handed back.</summary>
        Public Shared Property DontReturnVendor As Boolean
        ''' <summary>The vendors may be maintained from the lookup (not offered by the stand-in).</summary>
        Public Shared Property VendorMaint As Boolean
        ''' <summary>After the vendor, the user picks one of its addresses (00 is the vendor's own).</summary>
        Public Shared Property ReturnVendorAddress As Boolean

        ''' <summary>The district (2) and vendor number (6) chosen ("" until one is chosen).</summary>
        Public Shared ReadOnly Property VendorReturned As String
            Get
                Return _VendorReturned
            End Get
        End Property

        ''' <summary>The address number chosen with the vendor ("00" for the vendor's own address).</summary>
        Public Shared ReadOnly Property VendorAddressNumber As String
            Get
                Return _VendorAddressNumber
            End Get
        End Property

        ''' <summary>Prepares a new lookup: 0 when ready, 1 when a lookup window is still open.</summary>
        Public Shared Function InitLookup() As Integer
            If _Window IsNot Nothing AndAlso Not _Window.IsDisposed AndAlso _Window.Visible Then Return 1
            _VendorReturned = ""
            _VendorAddressNumber = ""
            Return 0
        End Function

        ''' <summary>Opens the lookup window (not modal); owner is the window it stays in front of.</summary>
        Public Shared Sub ShowLookUp(Optional ByVal owner As Object = Nothing)
            If _Window IsNot Nothing AndAlso Not _Window.IsDisposed AndAlso _Window.Visible Then
                _Window.Activate()
                Return
            End If
            _Window = New VendorLookupForm(UserDI, ReturnVendorAddress, Not DontReturnVendor)
            Dim ownerWindow As IWin32Window = TryCast(owner, IWin32Window)
            If ownerWindow IsNot Nothing Then _Window.Show(ownerWindow) Else _Window.Show()
        End Sub

        ''' <summary>Hands back the choice (the address number first, as the forms read the vendor first).</summary>
        Friend Shared Sub Choose(ByVal vendorNo As String, ByVal addressNo As String)
            _VendorAddressNumber = If(String.IsNullOrEmpty(addressNo), "00", addressNo)
            _VendorReturned = vendorNo
        End Sub
    End Class

    ''' <summary>The vendor lookup window.</summary>
    Friend Class VendorLookupForm
        Inherits Form

        Private ReadOnly _District As String
        Private ReadOnly _AskAddress As Boolean
        Private ReadOnly _Returns As Boolean
        Private ReadOnly _Filter As New TextBox With {.Dock = DockStyle.Fill}
        Friend ReadOnly VendorGrid As New DataGridView
        Friend ReadOnly AddressGrid As New DataGridView
        Private ReadOnly _Select As New Button With {.Text = "&Select", .Width = 90}
        Private ReadOnly _Cancel As New Button With {.Text = "&Cancel", .Width = 90, .DialogResult = DialogResult.Cancel}

        Public Sub New(ByVal district As String, ByVal askAddress As Boolean, ByVal returns As Boolean)
            _District = district
            _AskAddress = askAddress
            _Returns = returns
            Text = "Vendor Lookup - District " & LookupData.District2(district)
            Size = New Size(720, 520)
            StartPosition = FormStartPosition.CenterScreen
            AcceptButton = _Select
            CancelButton = _Cancel

            Dim top As New TableLayoutPanel With {.Dock = DockStyle.Top, .Height = 30, .ColumnCount = 2}
            top.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            top.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            top.Controls.Add(New Label With {.Text = "Find (number or name):", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 0)
            top.Controls.Add(_Filter, 1, 0)

            SetUpGrid(VendorGrid, "No", "Vendor", "Name", "Name", "City", "City", "State", "State")
            VendorGrid.Dock = DockStyle.Fill
            SetUpGrid(AddressGrid, "AddressNo", "Address", "Name", "Name", "Address1", "Address", "City", "City")
            AddressGrid.Dock = DockStyle.Bottom
            AddressGrid.Height = 140
            AddressGrid.Visible = askAddress

            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.AddRange(New Control() {_Cancel, _Select})
            _Select.Enabled = returns

            Controls.Add(VendorGrid)
            Controls.Add(AddressGrid)
            Controls.Add(buttons)
            Controls.Add(top)

            AddHandler _Filter.TextChanged, Sub() FillVendors()
            AddHandler VendorGrid.SelectionChanged, Sub() FillAddresses()
            AddHandler VendorGrid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then ChooseCurrent()
            AddHandler AddressGrid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then ChooseCurrent()
            AddHandler _Select.Click, Sub() ChooseCurrent()
            AddHandler _Cancel.Click, Sub() Close()
            FillVendors()
        End Sub

        Friend Shared Sub SetUpGrid(ByVal g As DataGridView, ByVal ParamArray namesAndHeaders() As String)
            g.ReadOnly = True
            g.AllowUserToAddRows = False
            g.AllowUserToDeleteRows = False
            g.RowHeadersVisible = False
            g.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            g.MultiSelect = False
            g.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            For i As Integer = 0 To namesAndHeaders.Length - 2 Step 2
                g.Columns.Add(namesAndHeaders(i), namesAndHeaders(i + 1))
            Next
        End Sub

        ''' <summary>Lists the district's vendors whose number or name holds the filter text.</summary>
        Friend Sub FillVendors()
            Dim f As String = _Filter.Text.Trim.ToUpper
            VendorGrid.Rows.Clear()
            For Each v As StoreRow In LookupData.Vendors(_District)
                If f = "" OrElse v("No").ToUpper.Contains(f) OrElse v("Name").ToUpper.Contains(f) Then
                    VendorGrid.Rows.Add(v("No").Trim, v("Name").Trim, v("City").Trim, v("State").Trim)
                End If
            Next
            FillAddresses()
        End Sub

        Private Function CurrentVendor() As String
            If VendorGrid.CurrentRow Is Nothing OrElse VendorGrid.CurrentRow.Index < 0 Then Return ""
            Return CStr(VendorGrid.CurrentRow.Cells(0).Value)
        End Function

        ''' <summary>Lists the chosen vendor's addresses: its own (00) and the additional ones.</summary>
        Private Sub FillAddresses()
            AddressGrid.Rows.Clear()
            If Not _AskAddress Then Return
            Dim vendorNo As String = CurrentVendor()
            If vendorNo = "" Then Return
            Dim v As StoreRow = LookupData.Vendors(_District).FirstOrDefault(Function(r) r("No").Trim = vendorNo)
            If v IsNot Nothing Then AddressGrid.Rows.Add("00", v("Name").Trim, v("Addr1").Trim, v("City").Trim)
            For Each a As StoreRow In LookupData.VendorAddresses(_District, vendorNo)
                AddressGrid.Rows.Add(a("AddressNo").Trim, a("Name").Trim, a("Address1").Trim, a("City").Trim)
            Next
        End Sub

        ''' <summary>Hands back the current vendor (and address) and closes.</summary>
        Friend Sub ChooseCurrent()
            If Not _Returns Then Return
            Dim vendorNo As String = CurrentVendor()
            If vendorNo = "" Then Return
            Dim addressNo As String = "00"
            If _AskAddress AndAlso AddressGrid.CurrentRow IsNot Nothing AndAlso AddressGrid.CurrentRow.Index >= 0 Then
                addressNo = CStr(AddressGrid.CurrentRow.Cells(0).Value)
            End If
            VendorLookupWrapper.Choose(_District & vendorNo, addressNo)
            Close()
        End Sub
    End Class

End Namespace
