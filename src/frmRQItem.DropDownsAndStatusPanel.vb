' Fills five Key/Description lookup tables (print, discount, split, tax and fixed asset) and binds
' each one to its combo box. The split list also gets one numbered row for each account line on
' the current requisition. The status strip is built through the status strip manager, and this
' form paints the strip's message panel itself. That panel shows fiscal year, requisition, PO and
' vendor text taken from CurrentReq. setUpStatusStrips has to run before the panel is painted,
' because PaintMessagePanel draws into the _tslEmployee reference that setUpStatusStrips stores.
#Region " Imports Statements "

Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Math
Imports TELTANORSystem.ConstantsAndStructures.GlobalConstants
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

#End Region

Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form

#Region " Class level variables "

    '---- Status Strip ----'

    '---- Status Strip Controls ----'

#End Region

#Region " Data form region "

    ''' <summary>
    ''' Each block follows the same pattern: empty the table, add two string columns, add fixed
    ''' rows, then bind the table to a combo box and try to select the first row.
    ''' </summary>
    Private Sub LoadDropDowns()

        ' For printing items
        With _dtPrint
            ' Clear empties the table's rows before the fixed rows are added again.
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim r As DataRow
            r = .NewRow
            r("Key") = "Y"
            r("Description") = "Yes"
            .Rows.Add(r)
            r = .NewRow
            r("Key") = "N"
            r("Description") = "No"
            .Rows.Add(r)
            r = .NewRow
            r("Key") = "D"
            r("Description") = "Display Only"
            .Rows.Add(r)
            r = .NewRow
            r("Key") = "S"
            r("Description") = "Ship/Freight"
            .Rows.Add(r)
        End With

        With cboPrint
            .Clear()
            .DataSource = _dtPrint
            ' With ValueMember set to Key, SelectedValue gives the short code such as "Y" or "D",
            ' while the user sees the Description text.
            .ValueMember = "Key"
            .DisplayMember = "Description"

            ' Any exception from setting the index is swallowed, so the remaining drop-downs still
            ' load even if this selection fails.
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        ' For discount item
        With _dtDiscount
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim r As DataRow
            r = .NewRow
            r("Key") = "N"
            r("Description") = "No Discount"
            .Rows.Add(r)
            r = .NewRow
            r("Key") = "G"
            r("Description") = "Global Discount"
            .Rows.Add(r)
            r = .NewRow
            r("Key") = "P"
            r("Description") = "Item Percentage"
            .Rows.Add(r)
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
            Catch ex As Exception

            End Try
        End With

        ' For split item
        With _dtSplit
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim r As DataRow
            r = .NewRow
            ' The blank first row is what SelectedIndex 0 selects later, so the split combo starts
            ' with no split type chosen.
            r("Key") = ""
            r("Description") = ""
            .Rows.Add(r)

            r = .NewRow
            r("Key") = "CP"
            r("Description") = "Calculate Percentage"
            .Rows.Add(r)
            r = .NewRow
            r("Key") = "SP"
            r("Description") = "Special Percentage"
            .Rows.Add(r)
            r = .NewRow
            r("Key") = "SD"
            r("Description") = "Special Dollar"
            .Rows.Add(r)
            Dim intCnt As Integer = 0
            Dim strCnt As String = ""
            ' If AccountClassInfo is Nothing, the split list holds only the blank row and the
            ' three fixed choices.
            If CurrentReq.AccountClassInfo IsNot Nothing Then
                For intCnt = 0 To UBound(CurrentReq.AccountClassInfo)
                    r = .NewRow
                    strCnt = (intCnt + 1).ToString.PadLeft(2, "0"c)
                    r("Key") = strCnt
                    r("Description") = "Account Line " + strCnt
                    .Rows.Add(r)
                Next intCnt
            End If

        End With

        With cboSplit
            .Clear()
            .DataSource = _dtSplit
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With
        ' For tax item
        With _dtTax
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim r As DataRow
            r = .NewRow
            ' The blank first row leaves the tax choice unset when SelectedIndex 0 is applied.
            r("Key") = ""
            r("Description") = ""
            .Rows.Add(r)

            r = .NewRow
            r("Key") = "Y"
            r("Description") = "Yes"
            .Rows.Add(r)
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
            Catch ex As Exception

            End Try
        End With
        ' For Fixed Asset Y/N
        With _dtFA
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim r As DataRow
            r = .NewRow
            ' As with tax, the blank first row means no fixed asset Yes/No choice is selected at
            ' the start.
            r("Key") = ""
            r("Description") = ""
            .Rows.Add(r)
            r = .NewRow
            r("Key") = "Y"
            r("Description") = "Yes"
            .Rows.Add(r)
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
            Catch ex As Exception

            End Try
        End With
    End Sub
#End Region

#Region "Setup Status Strip"
    ''' <summary>
    ''' Creates the status strip manager for this form and keeps a reference to its message panel so
    ''' this form can paint that panel itself.
    ''' </summary>
    Private Sub setUpStatusStrips()

        ' Set up the status strip manager. bSetUpMessagePanel=true
        ' to display the current database and logged on user
        _SSManager = New TELTANORStatusStripManager(Me)
        ' The form's current Mode is passed to the manager together with the
        ' display-save-print-cancel strip mode.
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORStatusStripMode.DisplaySavePrintCancel, Mode)

        ' Set up the reference to the Employee panel.
        _tslEmployee = _SSManager.MessagePanel

        ' Paint the employee/PO status strip panel ourselves
        AddHandler _tslEmployee.Paint, New PaintEventHandler(AddressOf PaintMessagePanel)

        ' Set the message userSec String for remarks
        _SSManager.setUsersecString(StatusStripDisplayLine())

        ' Bring the status strip to the front
        ssStatus.BringToFront()
    End Sub
    ''' <summary>
    ''' Runs on every paint of the message panel. It fills the content rectangle light blue and then
    ''' draws up to four text segments left to right.
    ''' </summary>
    Private Sub PaintMessagePanel(sender As Object, e As PaintEventArgs)
        Dim bckColor As Color = Color.LightBlue
        Dim bckBrush As New SolidBrush(bckColor)

        Dim foreColor As Color = Color.Black
        Dim foreBrush As New SolidBrush(foreColor)

        Dim strPO As String = ""
        Dim strReq As String = ""
        Dim strFY As String = ""
        Dim strVendor As String = ""
        ' In add mode the four strings stay empty, so only the blue background is drawn.
        If Mode <> DATA_FORM_MODE.ADD_MODE Then
            ' If any requisition property fails to read, the exception is swallowed. Strings that
            ' were already set are kept, and the rest stay empty.
            Try
                If Not IsNothing(CurrentReq.ReqNumber) Then
                    strFY = "FY: " & CurrentReq.Year
                    strReq = "RQ: " & CurrentReq.ReqNumber
                    ' A PO number of "000000" is treated as having no PO and is shown as "PO:
                    ' n/a".
                    If CurrentReq.PONumber.Trim <> "000000" Then
                        strPO = "PO: " & CurrentReq.PONumber
                    Else
                        strPO = "PO: n/a"
                    End If
                    strVendor = CurrentReq.DisplayVendorString
                End If

            Catch ex As Exception
                ' Could not get PO number or requistion number 
                ' from the requisition object.
            End Try
        End If


        With _tslEmployee
            e.Graphics.FillRectangle(bckBrush, .ContentRectangle)

            Dim szfFY As SizeF = e.Graphics.MeasureString(strFY, .Font)
            Dim szfPO As SizeF = e.Graphics.MeasureString(strPO, .Font)
            Dim szfReq As SizeF = e.Graphics.MeasureString(strReq, .Font)
            Dim szfVendor As SizeF = e.Graphics.MeasureString(strVendor, .Font)

            ' Text starts 5 pixels from the left edge. Each segment moves xPos by its measured
            ' width plus a 4 pixel gap, so if the FY text measures 40 wide, the RQ text is drawn
            ' at x = 49.
            Dim xPos As Single = 5
            ' The y position centres the text vertically: with a content height of 22 and a text
            ' height of 14, the text is drawn at y = 4.
            e.Graphics.DrawString(strFY, .Font, foreBrush, xPos, (.ContentRectangle.Height - szfFY.Height) / 2)
            xPos += szfFY.Width + 4
            e.Graphics.DrawString(strReq, .Font, foreBrush, xPos, (.ContentRectangle.Height - szfPO.Height) / 2)
            xPos += szfReq.Width + 4
            e.Graphics.DrawString(strPO, .Font, foreBrush, xPos, (.ContentRectangle.Height - szfReq.Height) / 2)
            xPos += szfPO.Width + 4
            e.Graphics.DrawString(strVendor, .Font, foreBrush, xPos, (.ContentRectangle.Height - szfVendor.Height) / 2)
        End With
        ' Both brushes are created on each paint, so they are disposed here once drawing has
        ' finished.
        bckBrush.Dispose()
        foreBrush.Dispose()
        ' Set the form caption.
        SetupFormCaption(Me, "Requisition Entry", TELTANORClass.UserDiNo + " - " + CurrentDistRecord.Name, "TELTANOR/OASIS")

    End Sub

#End Region

End Class
