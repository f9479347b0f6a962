' Builds the lookup lists behind five combo boxes and sets up the form's status strip, including a
' custom-drawn message panel. LoadDropDowns fills small Key/Description tables and binds each one
' to its combo box. It also reads the item's account data from CurrentCO to decide which split
' choices to offer. setUpStatusStrips creates _SSManager and hooks PaintMessagePanel to its
' message panel, so it must run before that panel paints. Each repaint then redraws the fiscal
' year, requisition, PO and vendor text, and reapplies the caption, control order and override
' label.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class frmChangeItem
    Inherits System.Windows.Forms.Form

#Region "Private Variables"
#End Region

#Region "     - - - - -  R E Q U I S I T I O N  C O N T R O L S  - - - - - "


#End Region

    ''' <summary>
    ''' Each list is built the same way: clear its backing table, add Key and Description string
    ''' columns, add rows, then bind with Key as ValueMember and Description as DisplayMember. Code
    ''' reading SelectedValue gets the short code (for example "G") while the user sees "Global
    ''' Discount".
    ''' </summary>
    Private Sub LoadDropDowns()
        Dim dc As String
        Dim dsc As String
        Dim fl As String
        '
        Dim r As DataRow
        '
        Dim e As Exception
        '
        'load messages datatable
        GetMessages()
        '
        'setup the default sorting criteria for the messages datatable
        dc = "MsgId"
        dsc = " ASC"
        ' The template produces the sort expression "MsgId  ASC", which orders messages by id
        ' ascending; any exception from setting it is swallowed, leaving the view's existing
        ' order.
        fl = "{0} {1}"
        Try
            'Messages Table
            _dtMessages.DefaultView.Sort = String.Format(fl, dc, dsc)
        Catch e
            'do nothing right now...
        End Try
        '
        'load the print combo box
        With _dtPrint
            ' DataTable.Clear removes rows but not columns, so the Columns.Add calls below require
            ' the table to start with no columns; a second call on the same tables would throw on
            ' the duplicate column names.
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            '   - YES
            r = .NewRow
            r("Key") = "Y"
            r("Description") = "Yes"
            .Rows.Add(r)
            '   - NO
            r = .NewRow
            r("Key") = "N"
            r("Description") = "No"
            .Rows.Add(r)
            '   - DISPLAY ONLY
            r = .NewRow
            r("Key") = "D"
            r("Description") = "Display Only"
            .Rows.Add(r)
            '   - SHIP
            r = .NewRow
            r("Key") = "S"
            r("Description") = "Ship/Freight"
            .Rows.Add(r)
        End With
        With cboPrint
            .Clear()
            .DataSource = _dtPrint
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' Index 0 selects the first row added, here "Yes"; any exception from the
                ' selection is ignored.
                .SelectedIndex = 0
            Catch e
                'do nothing
            End Try
        End With
        '
        'load the discount type combo box
        With _dtDiscount
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            '
            r = .NewRow
            r("Key") = "N"
            r("Description") = "No Discount"
            .Rows.Add(r)
            '
            r = .NewRow
            r("Key") = "G"
            r("Description") = "Global Discount"
            .Rows.Add(r)
            '
            r = .NewRow
            r("Key") = "P"
            r("Description") = "Item Percentage"
            .Rows.Add(r)
            '
            r = .NewRow
            r("Key") = "D"
            r("Description") = "Item Dollar"
            .Rows.Add(r)
        End With
        With cboDiscountFlag
            .Clear()
            .DataSource = _dtDiscount
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch e
                'do nothing
            End Try
        End With
        '
        'load the splits combo box
        With _dtSplit
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            '
            r = .NewRow
            ' The blank first row is what index 0 selects, so the split starts with no choice
            ' made.
            r("Key") = ""
            r("Description") = ""
            .Rows.Add(r)
            '   - CALCULATED PERCENTAGE
            r = .NewRow
            r("Key") = "CP"
            r("Description") = "Calculate Percentage"
            .Rows.Add(r)
            '   - SPECIAL ALLOCATION
            If CurrentCO.ItemNumberOfAccounts > 1 Then
                'special
                r = .NewRow
                ' Reached only when ItemNumberOfAccounts exceeds 1; with one account the list
                ' holds just the blank row and Calculate Percentage.
                r("Key") = "SP"
                r("Description") = "Special Percentage"
                .Rows.Add(r)
                r = .NewRow
                r("Key") = "SD"
                r("Description") = "Special Dollar"
                .Rows.Add(r)
                'each account line
                Dim x As Integer = 0
                Dim s As String = ""
                ' One row per element of AccountClassInfo, keyed by its 1-based position padded to
                ' two digits: index 0 gives "01", index 9 gives "10". An array of three elements
                ' has UBound 2 and yields three rows. The count comes from the array, not from
                ' ItemNumberOfAccounts.
                For x = 0 To UBound(CurrentCO.AccountClassInfo)
                    r = .NewRow
                    s = CStr(x + 1).PadLeft(2, "0"c)
                    r("Key") = s
                    r("Description") = "Account Line " & s
                    .Rows.Add(r)
                Next
            End If
        End With
        With cboSplit
            .Clear()
            .DataSource = _dtSplit
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch e
                'do nothing
            End Try
        End With
        '
        'load the taxable combo box
        With _dtTax
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            '
            r = .NewRow
            ' As with splits, the blank first row lets the tax flag start unset rather than
            ' defaulting to Yes or No.
            r("Key") = ""
            r("Description") = ""
            .Rows.Add(r)
            '
            r = .NewRow
            r("Key") = "Y"
            r("Description") = "Yes"
            .Rows.Add(r)
            '
            r = .NewRow
            r("Key") = "N"
            r("Description") = "No"
            .Rows.Add(r)
        End With
        With cboTax
            .Clear()
            .DataSource = _dtTax
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch e
                'do nothing
            End Try
        End With
        '
        'load the fixed asset combo box
        With _dtFA
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            '
            r = .NewRow
            ' Blank first row so the fixed asset flag also starts unset.
            r("Key") = ""
            r("Description") = ""
            .Rows.Add(r)
            '
            r = .NewRow
            r("Key") = "Y"
            r("Description") = "Yes"
            .Rows.Add(r)
            '
            r = .NewRow
            r("Key") = "N"
            r("Description") = "No"
            .Rows.Add(r)
        End With
        With cboFA
            .Clear()
            .DataSource = _dtFA
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch e
                'do nothing
            End Try
        End With
    End Sub

    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)

        _SSManager.SetUpStatusStrips(True, True, True, _
                                    False, True, True, _
                                    True, True, True, _
                                    TELTANORStatusStripMode.LogicProcessingMode, _
                                    Mode)
        ' The message panel is kept in _tslEmployee so PaintMessagePanel can read its
        ' ContentRectangle and Font and draw onto it.
        _tslEmployee = _SSManager.MessagePanel
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        ssStatus.BringToFront()
    End Sub

    ''' <summary>
    ''' Runs on every paint of the message panel: it gathers the text, fills the background and
    ''' draws the strings left to right. It then redoes the caption, z-order and override label each
    ''' time.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        '
        Dim bc As Color = Color.LightBlue
        Dim sb As SolidBrush = New SolidBrush(bc)
        Dim fc As Color = Color.Black
        Dim sf As SolidBrush = New SolidBrush(fc)
        Dim r As Rectangle
        Dim fy As String = ""
        Dim po As String = ""
        Dim rq As String = ""
        Dim v As String = ""
        Dim s1 As SizeF
        Dim s2 As SizeF
        Dim s3 As SizeF
        Dim s4 As SizeF
        Dim x As Single
        Dim e1 As Exception
        '
        If Mode <> TELTANOREnumerations.DATA_FORM_MODE.frmAdd Then
            Try
                ' Any exception while reading CurrentCO is swallowed, so strings already assigned
                ' keep their text and the rest stay empty.
                If Not IsNothing(CurrentCO.ReqNumber) Then
                    fy = "FY: " & CurrentCO.Year
                    rq = "RQ: " & CurrentCO.ReqNumber
                    ' A PO number that trims to "000000" is treated as no purchase order and shown
                    ' as "PO: n/a".
                    If CurrentCO.PONumber.Trim <> "000000" Then
                        po = "PO: " & CurrentCO.PONumber
                    Else
                        po = "PO: n/a"
                    End If
                    v = CurrentCO.DisplayVendorString
                End If
            Catch e1
                'do nothing
            End Try
        End If
        '
        'do the real painting
        With _tslEmployee
            ' Strings are centred vertically at (panel height - text height) / 2; a 22-pixel panel
            ' with 15-pixel text draws at y = 3.5.
            r = .ContentRectangle
            e.Graphics.FillRectangle(sb, r)
            'set font size
            s1 = e.Graphics.MeasureString(fy, _tslEmployee.Font)
            s2 = e.Graphics.MeasureString(po, _tslEmployee.Font)
            s3 = e.Graphics.MeasureString(rq, _tslEmployee.Font)
            s4 = e.Graphics.MeasureString(v, _tslEmployee.Font)
            ' Layout starts 5 pixels in, and each string advances x by its measured width plus a
            ' 4-pixel gap. The order drawn is FY, RQ, PO, then vendor; a 40-pixel FY string puts
            ' RQ at x = 49.
            x = 5
            'draw the fiscal year
            e.Graphics.DrawString(fy, _tslEmployee.Font, sf, x, (r.Height - s1.Height) / 2)
            x += s1.Width + 4
            Try
                e.Graphics.DrawString(rq, _tslEmployee.Font, sf, x, (r.Height - s3.Height) / 2)
                x += s3.Width + 4
                e.Graphics.DrawString(po, _tslEmployee.Font, sf, x, (r.Height - s2.Height) / 2)
                x += s2.Width + 4
                e.Graphics.DrawString(v, _tslEmployee.Font, sf, x, (r.Height - s4.Height) / 2)
            Catch e1
                'do nothing
            End Try
        End With
        ' Both brushes are created on every paint, so they are disposed here each time.
        sb.Dispose()
        sf.Dispose()
        '
        'set the form's caption
        CoreRoutines.SetupFormCaption(Me, "Edit Item", _
                                TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, _
                                "TELTANOR/OASIS")
        ' Child index sets z-order, which for docked controls decides docking order; placing
        ' mnuMain at 5 and tsMain at 4 keeps the menu and toolbar in a fixed stacking relative to
        ' the status strip brought to the front.
        Me.Controls.SetChildIndex(mnuMain, 5)
        Me.Controls.SetChildIndex(tsMain, 4)
        ' In override mode the data access panel shows the mode's enum name followed by " -
        ' Override Mode", reapplied on every paint.
        If _booOverrideMode = True Then
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        End If
    End Sub

#Region "  - - - - - Override Mode Declaration and Code  - - - - - "

#End Region

End Class
