' Fills five lookup combo boxes from small key/description tables and owner-draws a status-strip
' message panel showing the current requisition. LoadDropDowns builds each DataTable, binds its
' combo with Key as the value and Description as the display text, and selects the first row. The
' split table's contents depend on CurrentReq's account count, so CurrentReq must be loaded before
' LoadDropDowns runs. setUpStatusStrips creates the status strip manager and hooks
' PaintMessagePanel to the message panel's Paint event, so the panel text is rebuilt from
' CurrentReq every time the panel repaints.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports TELTANORSystem.GUI
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.ConstantsAndStructures
Imports System.Windows

Partial Public Class frmChangeMergeItem
    Inherits System.Windows.Forms.Form

#Region " Member Variables "

    'design combo data tables

    'status strip management

#End Region

#Region " Methods "

    ''' <summary>
    ''' Each block follows the same pattern: clear the table, add string Key and Description
    ''' columns, add the rows, then bind the matching combo to the table.
    ''' </summary>
    Private Sub LoadDropDowns()
        Dim dtRow As DataRow

        'print table
        With _dtPrint
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            dtRow = .NewRow()
            dtRow("Key") = "Y"
            dtRow("Description") = "Yes"
            .Rows.Add(dtRow)

            dtRow = .NewRow()
            dtRow("Key") = "N"
            dtRow("Description") = "No"
            .Rows.Add(dtRow)

            dtRow = .NewRow()
            dtRow("Key") = "D"
            dtRow("Description") = "Display Only"
            .Rows.Add(dtRow)

            dtRow = .NewRow
            dtRow("Key") = "S"
            dtRow("Description") = "Ship/Freight"
            .Rows.Add(dtRow)

        End With 'done loading print table

        'load the combo
        With cboPrint
            .Clear()
            ' DataSource is assigned before ValueMember and DisplayMember, so both names refer to
            ' columns of the bound table.
            .DataSource = _dtPrint
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' Index 0 makes the first row the default. Any exception from setting it is
                ' ignored, which leaves the combo with whatever selection the binding gave it.
                .SelectedIndex = 0
            Catch Exp As Exception


            End Try
        End With

        'discount flag table
        With _dtDiscount
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            dtRow = .NewRow()
            dtRow("Key") = "N"
            dtRow("Description") = "No Discount"
            .Rows.Add(dtRow)

            dtRow = .NewRow()
            dtRow("Key") = "G"
            dtRow("Description") = "Global Discount"
            .Rows.Add(dtRow)

            dtRow = .NewRow()
            dtRow("Key") = "P"
            dtRow("Description") = "Item Percentage"
            .Rows.Add(dtRow)

            dtRow = .NewRow
            dtRow("Key") = "D"
            dtRow("Description") = "Item Dollar"
            .Rows.Add(dtRow)

        End With 'done loading the discount table

        'load the combo
        With cboDiscountFlag
            .Clear()
            .DataSource = _dtDiscount
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch Exp As Exception


            End Try
        End With

        'account class table
        With _dtSplit
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            'always add a blank
            dtRow = .NewRow()
            ' The blank row comes first, so the default selection at index 0 is an empty split key
            ' rather than CP.
            dtRow("Key") = ""
            dtRow("Description") = ""
            .Rows.Add(dtRow)

            dtRow = .NewRow()
            dtRow("Key") = "CP"
            dtRow("Description") = "Calculate Percentage"
            .Rows.Add(dtRow)

            'see if we can set special percentage etc...which arent available on single account classes
            If CurrentReq.ItemNumberOfAccounts > 1 Then
                dtRow = .NewRow()
                dtRow("Key") = "SP"
                dtRow("Description") = "Special Percentage"
                .Rows.Add(dtRow)


                dtRow = .NewRow()
                dtRow("Key") = "SD"
                dtRow("Description") = "Special Dollar"
                .Rows.Add(dtRow)

                'add other lines...
                Dim intcounter As Integer = 0
                Dim strNumber As String = ""
                For intcounter = 0 To UBound(CurrentReq.AccountClassInfo)
                    dtRow = .NewRow()
                    ' The one-based index is padded to two digits, so index 0 becomes 01 and index
                    ' 9 becomes 10. From index 99 onward the key becomes three digits.
                    strNumber = CStr(intcounter + 1).PadLeft(2, "0"c)
                    dtRow("Key") = strNumber
                    dtRow("Description") = "Account Line " & strNumber
                    .Rows.Add(dtRow)
                Next

            End If

        End With 'done loading the split table

        'load the combo
        With cboSplit
            .Clear()
            .DataSource = _dtSplit
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch Exp As Exception


            End Try
        End With

        'tax
        With _dtTax
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            'always add a blank
            dtRow = .NewRow()
            ' As with the split table, the blank row at index 0 leaves tax unset by default
            ' instead of choosing Yes.
            dtRow("Key") = ""
            dtRow("Description") = ""
            .Rows.Add(dtRow)


            dtRow = .NewRow()
            dtRow("Key") = "Y"
            dtRow("Description") = "Yes"
            .Rows.Add(dtRow)

            dtRow = .NewRow()
            dtRow("Key") = "N"
            dtRow("Description") = "No"
            .Rows.Add(dtRow)

        End With 'done loading the tax table

        'load the combo
        With cboTax
            .Clear()
            .DataSource = _dtTax
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch Exp As Exception


            End Try
        End With

        'fixed asset
        With _dtFA
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            'always add a blank
            dtRow = .NewRow()
            ' Same blank-first layout as the tax table, so fixed asset also defaults to no value.
            dtRow("Key") = ""
            dtRow("Description") = ""
            .Rows.Add(dtRow)


            dtRow = .NewRow()
            dtRow("Key") = "Y"
            dtRow("Description") = "Yes"
            .Rows.Add(dtRow)

            dtRow = .NewRow()
            dtRow("Key") = "N"
            dtRow("Description") = "No"
            .Rows.Add(dtRow)

        End With 'done loading the FA table

        'load the combo
        With cboFA
            .Clear()
            .DataSource = _dtFA
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch Exp As Exception


            End Try
        End With
    End Sub
    ''' <summary>
    ''' The manager is created with this form, and its MessagePanel is stored in _tslEmployee so
    ''' PaintMessagePanel can draw on it. BringToFront moves ssStatus to the front of the form's
    ''' z-order.
    ''' </summary>
    Private Sub setUpStatusStrips()

        'attach status strip manager
        _SSManager = New TELTANORStatusStripManager(Me)

        'set up the basic manager
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.ParentMode, Mode)

        'set up the message panel
        _tslEmployee = _SSManager.MessagePanel

        'create a paint event handler for the status strip
        AddHandler _tslEmployee.Paint, AddressOf Me.PaintMessagePanel

        'make sure the status strips are at the front
        ssStatus.BringToFront()

    End Sub
    ''' <summary>
    ''' Fills the panel's content rectangle light blue, then draws year, requisition, PO and vendor
    ''' in black from left to right, each vertically centred. In add mode all four strings stay
    ''' empty, so only the background is painted.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        'build some colors
        Dim color_1 As Color = Color.LightBlue
        Dim brush_1 As New SolidBrush(color_1)
        Dim color_2 As Color = Color.Black
        Dim brush_2 As New SolidBrush(color_2)

        'get the strings to draw
        Dim strYear As String = ""
        Dim strPO As String = ""
        Dim strReq As String = ""
        Dim strVendor As String = ""

        'leave emtpy if we have bad data
        '*************************************************************
        'Make sure I have what I need...to add...req or vendor
        If Mode <> TELTANOREnumerations.DATA_FORM_MODE.AddMode Then

            ' Any exception here is swallowed, and strings assigned before it keep their values.
            ' For example, if PONumber is Nothing, Trim throws after year and requisition are set,
            ' so only those two appear.
            Try
                'make sure we have something
                If Not IsNothing(CurrentReq.ReqNumber) Then

                    strYear = "FY: " & CurrentReq.Year
                    strReq = "RQ: " & CurrentReq.ReqNumber


                    ' A PO number that trims to 000000 is displayed as PO: n/a instead of the
                    ' number.
                    If CurrentReq.PONumber.Trim() <> "000000" Then
                        strPO = "PO: " & CurrentReq.PONumber
                    Else
                        strPO = "PO: n/a"
                    End If
                    strVendor = CurrentReq.DisplayVendorString

                End If
            Catch Exp As Exception


            End Try
        End If

        With _tslEmployee
            e.Graphics.FillRectangle(brush_1, .ContentRectangle)

            Dim sizef_Year As SizeF = e.Graphics.MeasureString(strYear, _tslEmployee.Font)
            Dim sizef_PoNumber As SizeF = e.Graphics.MeasureString(strPO, _tslEmployee.Font)
            Dim sizef_ReqNumber As SizeF = e.Graphics.MeasureString(strReq, _tslEmployee.Font)
            Dim sizef_VendorString As SizeF = e.Graphics.MeasureString(strVendor, _tslEmployee.Font)

            ' Drawing starts 5 units from the left, and after each string x advances by that
            ' string's measured width plus 4. If the year text measures 50 wide, the requisition
            ' starts at 5 + 50 + 4 = 59.
            Dim SingleInt As Single = 5.0F
            'draw text
            e.Graphics.DrawString(strYear, _tslEmployee.Font, brush_2, SingleInt, (.ContentRectangle.Height - sizef_Year.Height) / 2)
            SingleInt += (sizef_Year.Width + 4.0F)
            e.Graphics.DrawString(strReq, _tslEmployee.Font, brush_2, SingleInt, (.ContentRectangle.Height - sizef_PoNumber.Height) / 2)
            SingleInt += (sizef_ReqNumber.Width + 4.0F)
            e.Graphics.DrawString(strPO, _tslEmployee.Font, brush_2, SingleInt, (.ContentRectangle.Height - sizef_PoNumber.Height) / 2)
            SingleInt += (sizef_PoNumber.Width + 4.0F)
            e.Graphics.DrawString(strVendor, _tslEmployee.Font, brush_2, SingleInt, (.ContentRectangle.Height - sizef_VendorString.Height) / 2)

        End With
        ' Both brushes are created on every paint, so they are disposed here on every paint as
        ' well.
        brush_1.Dispose()
        brush_2.Dispose()

        'set form caption
        SetupFormCaption(Me, "Change Description", TELTANORNetBase.TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

        'order menu
        Me.Controls.SetChildIndex(Me.mnuMain, 5)
        ' This line and the surrounding caption and menu-index calls run on every repaint of the
        ' message panel, not only once. WinForms docks controls according to their child index, so
        ' these indexes decide how the docked menu and toolbar stack against the other docked
        ' controls.
        Me.Controls.SetChildIndex(Me.tsMain, 4)

        ' In override mode the data access panel text is rewritten on each paint as the mode name
        ' followed by Override Mode. For example, with _Mode set to EditMode it would read
        ' EditMode - Override Mode.
        If _booOverrideMode Then
            _SSManager.DataAccessModePanel.Text = _Mode.ToString() & " - " & "Override Mode"
        End If

    End Sub
#End Region


End Class
