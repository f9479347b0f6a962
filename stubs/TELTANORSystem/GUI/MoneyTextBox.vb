' Stands in for the framework's money controls (TELTANORSystem.GUI.Controls): the money text box,
' which formats and parses amounts (precision, commas, dollar sign, negatives, minimum and maximum,
' the plain ClipText and the zero-filled UnformattedValue the server commands carry), and the grid
' column that shows and edits amounts the same way.

Imports System.Globalization

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>A text box for amounts.</summary>
    Public Class TELTANORMoneyTextBoxControl
        Inherits TELTANORTextBox

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private _Precision As Integer = 2
        Private _Formatting As Boolean

        Public Sub New()
            MyBase.New()
            TextAlign = HorizontalAlignment.Right
            ContentSpec = ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Money
        End Sub

#Region "Settings"
        ''' <summary>An empty box shows (and returns) zero.</summary>
        Public Property DisplayZeroWhenEmpty As Boolean = True
        Public Property DisplayDollarSign As Boolean
        Public Property DisplayCommas As Boolean

        ''' <summary>Decimal places.</summary>
        Public Shadows Property MoneyPrecision As Integer
            Get
                Return _Precision
            End Get
            Set(value As Integer)
                _Precision = Math.Max(0, Math.Min(10, value))
                MyBase.MoneyPrecision = _Precision
                If Not Focused Then Reformat()
            End Set
        End Property

        Public Property MaxAmount As Double = 999999999999.99
        Public Property MinAmount As Double = -999999999999.99

        ''' <summary>An amount outside MinAmount..MaxAmount is refused when the box is left.</summary>
        Public Property MaxMinErrorChecking As Boolean

        ''' <summary>In a grid, the cell gets the plain amount (ClipText) rather than the formatted one.</summary>
        Public Property GridReturnUnformatted As Boolean

        ''' <summary>Digits of UnformattedValue (zero-filled on the left).</summary>
        Public Property UnformattedLength As Integer

        ' A money box offers none of a text box's completion, casing, line and scroll bar features; the
        ' designers switch each of them off (False) and True turns the plain text box feature back on.
        Public Shadows Property AutoCompleteMode As Boolean
            Get
                Return MyBase.AutoCompleteMode <> Windows.Forms.AutoCompleteMode.None
            End Get
            Set(value As Boolean)
                MyBase.AutoCompleteMode = If(value, Windows.Forms.AutoCompleteMode.SuggestAppend, Windows.Forms.AutoCompleteMode.None)
            End Set
        End Property

        Public Shadows Property AutoCompleteSource As Boolean
            Get
                Return MyBase.AutoCompleteSource <> Windows.Forms.AutoCompleteSource.None
            End Get
            Set(value As Boolean)
                MyBase.AutoCompleteSource = If(value, Windows.Forms.AutoCompleteSource.CustomSource, Windows.Forms.AutoCompleteSource.None)
            End Set
        End Property

        ''' <summary>True: the amounts typed before in this box are offered for completion.</summary>
        Public Shadows Property AutoCompleteCustomSource As Boolean

        Public Shadows Property CharacterCasing As Boolean
            Get
                Return MyBase.CharacterCasing <> Windows.Forms.CharacterCasing.Normal
            End Get
            Set(value As Boolean)
                MyBase.CharacterCasing = If(value, Windows.Forms.CharacterCasing.Upper, Windows.Forms.CharacterCasing.Normal)
            End Set
        End Property

        ''' <summary>True: the box may hold more than one line.</summary>
        Public Shadows Property Lines As Boolean
            Get
                Return Multiline
            End Get
            Set(value As Boolean)
                Multiline = value
            End Set
        End Property

        Public Shadows Property ScrollBars As Boolean
            Get
                Return MyBase.ScrollBars <> Windows.Forms.ScrollBars.None
            End Get
            Set(value As Boolean)
                MyBase.ScrollBars = If(value, Windows.Forms.ScrollBars.Vertical, Windows.Forms.ScrollBars.None)
            End Set
        End Property
#End Region

#Region "Parsing and formatting"
        ''' <summary>Reads an amount typed or stored in any of the usual forms; Nothing when blank or not a number.</summary>
        Friend Shared Function ParseAmount(ByVal s As String) As Decimal?
            If s Is Nothing Then Return Nothing
            Dim t As String = s.Trim
            If t = "" Then Return Nothing
            Dim negative As Boolean = False
            If t.StartsWith("(") AndAlso t.EndsWith(")") Then
                negative = True
                t = t.Substring(1, t.Length - 2)
            End If
            If t.EndsWith("-") Then
                negative = True
                t = t.Substring(0, t.Length - 1)
            End If
            t = t.Replace("$", "").Replace(",", "").Replace(" ", "")
            If t.StartsWith("-") Then
                negative = Not negative
                t = t.Substring(1)
            End If
            If t = "" OrElse t = "." Then Return If(s.Trim = "." OrElse s.Trim.EndsWith("."), CType(0D, Decimal?), Nothing)
            Dim d As Decimal
            If Not Decimal.TryParse(t, NumberStyles.AllowDecimalPoint, Inv, d) Then Return Nothing
            Return If(negative, -d, d)
        End Function

        ''' <summary>The amount the box holds (Nothing when blank).</summary>
        Friend Function Amount() As Decimal?
            Dim d As Decimal? = ParseAmount(MyBase.Text)
            If Not d.HasValue Then Return Nothing
            Dim v As Decimal = Math.Round(d.Value, _Precision, MidpointRounding.AwayFromZero)
            If v < 0 AndAlso Not AllowNegativeNumbers Then v = Math.Abs(v)
            Return v
        End Function

        ''' <summary>
        ''' The shown layout: with commas #,##0.00; without, the whole part has no leading zero (.000),
        ''' as the designers' boxes show it; plain (ClipText) always 0.00.
        ''' </summary>
        Private Function NumberFormat(ByVal commas As Boolean, Optional ByVal plain As Boolean = False) As String
            Dim decimals As String = If(_Precision > 0, "." & New String("0"c, _Precision), "")
            If plain Then Return "0" & decimals
            If commas Then Return "#,##0" & decimals
            Return If(_Precision > 0, "#" & decimals, "0")
        End Function

        ''' <summary>An amount laid out by this box's settings.</summary>
        Friend Function FormatAmount(ByVal d As Decimal?) As String
            If Not d.HasValue Then
                If Not DisplayZeroWhenEmpty Then Return ""
                d = 0D
            End If
            Dim v As Decimal = d.Value
            Dim s As String = Math.Abs(v).ToString(NumberFormat(DisplayCommas), Inv)
            If DisplayDollarSign Then s = "$" & s
            If v < 0 Then s = "-" & s
            Return s
        End Function

        ''' <summary>Shows the amount in its formatted form.</summary>
        Private Sub Reformat()
            If _Formatting Then Return
            _Formatting = True
            Try
                Dim d As Decimal? = Amount()
                If d.HasValue OrElse MyBase.Text.Trim = "" Then MyBase.Text = FormatAmount(d)
            Finally
                _Formatting = False
            End Try
        End Sub
#End Region

#Region "Values"
        ''' <summary>The text; a value the program puts in is shown formatted.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                If Not Focused Then Reformat()
            End Set
        End Property

        ''' <summary>The amount with the box's formatting (commas, dollar sign); blank or zero when empty.</summary>
        Public Property FormattedValue As String
            Get
                Return FormatAmount(Amount())
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        ''' <summary>The plain amount: digits, point and sign only, at the box's precision.</summary>
        Public Property ClipText As String
            Get
                Dim d As Decimal? = Amount()
                If Not d.HasValue Then
                    If Not DisplayZeroWhenEmpty Then Return ""
                    d = 0D
                End If
                Return d.Value.ToString(NumberFormat(False, True), Inv)
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        ''' <summary>
        ''' The amount as whole units of the last decimal place, zero-filled to UnformattedLength
        ''' (e.g. 12.34 at precision 2 gives "1234"; a negative amount starts with "-", within the length).
        ''' </summary>
        Public Property UnformattedValue As String
            Get
                Dim d As Decimal = If(Amount(), 0D)
                Dim units As Decimal = Math.Round(Math.Abs(d) * CDec(10 ^ _Precision), 0)
                Dim s As String = units.ToString("0", Inv)
                If d < 0 Then
                    ' The sign takes the first of the UnformattedLength positions.
                    If UnformattedLength > 1 Then s = s.PadLeft(UnformattedLength - 1, "0"c)
                    Return "-" & s
                End If
                If UnformattedLength > 0 Then s = s.PadLeft(UnformattedLength, "0"c)
                Return s
            End Get
            Set(value As String)
                Dim t As String = If(value, "").Trim
                Dim negative As Boolean = t.StartsWith("-") OrElse t.EndsWith("-")
                t = t.Replace("-", "")
                Dim units As Decimal
                If t = "" OrElse Not Decimal.TryParse(t, NumberStyles.None, Inv, units) Then
                    Text = ""
                    Return
                End If
                Dim d As Decimal = units / CDec(10 ^ _Precision)
                Text = If(negative, -d, d).ToString(NumberFormat(False, True), Inv)
            End Set
        End Property
#End Region

#Region "Typing"
        Protected Overrides Function AcceptsCharacter(ByVal c As Char) As Boolean
            If Char.IsDigit(c) Then Return True
            If c = "."c Then Return _Precision > 0 AndAlso Not (MyBase.Text.Contains(".") AndAlso Not SelectedText.Contains("."))
            If c = "-"c Then Return AllowNegativeNumbers
            Return c = ","c OrElse c = "$"c
        End Function

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            ' Editing shows the plain amount.
            Dim d As Decimal? = Amount()
            If d.HasValue AndAlso Editable Then
                _Formatting = True
                Try
                    MyBase.Text = d.Value.ToString(NumberFormat(False, True), Inv)
                Finally
                    _Formatting = False
                End Try
                SelectAll()
            End If
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As ComponentModel.CancelEventArgs)
            If MaxMinErrorChecking AndAlso Editable Then
                Dim d As Decimal? = Amount()
                If d.HasValue AndAlso (d.Value > CDec(MaxAmount) OrElse d.Value < CDec(MinAmount)) Then
                    MessageBox.Show("The amount must be between " & FormatAmount(CDec(MinAmount)) & " and " & FormatAmount(CDec(MaxAmount)) & ".",
                                    "Amount", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    SelectAll()
                    Return
                End If
            End If
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Reformat()
            If AutoCompleteCustomSource AndAlso MyBase.Text.Trim <> "" AndAlso Not MyBase.AutoCompleteCustomSource.Contains(MyBase.Text) Then
                MyBase.AutoCompleteCustomSource.Add(MyBase.Text)
            End If
        End Sub
#End Region

        ''' <summary>Takes the settings of another money box.</summary>
        Friend Sub CopySettingsFrom(ByVal other As TELTANORMoneyTextBoxControl)
            If other Is Nothing Then Return
            DisplayZeroWhenEmpty = other.DisplayZeroWhenEmpty
            DisplayDollarSign = other.DisplayDollarSign
            DisplayCommas = other.DisplayCommas
            AllowNegativeNumbers = other.AllowNegativeNumbers
            MaxAmount = other.MaxAmount
            MinAmount = other.MinAmount
            MaxMinErrorChecking = other.MaxMinErrorChecking
            GridReturnUnformatted = other.GridReturnUnformatted
            UnformattedLength = other.UnformattedLength
            MoneyPrecision = other.MoneyPrecision
        End Sub
    End Class

    ''' <summary>The editing control of a money column: a money box inside a grid cell.</summary>
    Public Class TELTANORMoneyTextBoxEditingControl
        Inherits TELTANORMoneyTextBoxControl
        Implements IDataGridViewEditingControl
        Implements IEndUserEdit

        Private _Grid As DataGridView
        Private _RowIndex As Integer
        Private _Changed As Boolean
        ' Set once the grid has shown the control for the user's edit (PrepareEditingControlForEdit, which
        ' comes after the cell's InitializeEditingControl) and cleared by the cell before it loads its value:
        ' only the user's typing marks the cell dirty (under Mono the control is never Focused while typed in).
        Friend UserEditing As Boolean

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return _Grid
            End Get
            Set(value As DataGridView)
                _Grid = value
            End Set
        End Property

        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting)
            End Get
            Set(value As Object)
                ' The grid's own setting of the text is no edit of the user's.
                Dim editing As Boolean = UserEditing
                UserEditing = False
                Text = If(value Is Nothing, "", value.ToString)
                UserEditing = editing
            End Set
        End Property

        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return _RowIndex
            End Get
            Set(value As Integer)
                _RowIndex = value
            End Set
        End Property

        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _Changed
            End Get
            Set(value As Boolean)
                _Changed = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.IBeam
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = dataGridViewCellStyle.Font
            ForeColor = dataGridViewCellStyle.ForeColor
            BackColor = dataGridViewCellStyle.BackColor
        End Sub

        Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.Delete, Keys.Back
                    Return True
                Case Else
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return If(GridReturnUnformatted, ClipText, FormattedValue)
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then Me.SelectAll()
            UserEditing = True
        End Sub

        ''' <summary>
        ''' The grid ended the edit. Under Mono the control never has the focus, so it gets no Validating and
        ''' Validated of its own when the edit ends: they are raised here (the cell's value is committed by then).
        ''' </summary>
        Friend Sub EndUserEdit() Implements IEndUserEdit.EndUserEdit
            UserEditing = False
            If ContainsFocus Then Return
            OnValidating(New System.ComponentModel.CancelEventArgs)
            OnValidated(EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _Grid IsNot Nothing AndAlso UserEditing Then
                _Changed = True
                _Grid.NotifyCurrentCellDirty(True)
            End If
        End Sub
    End Class

    ''' <summary>The framework's editing controls, told by their cell when the grid ends the edit.</summary>
    Friend Interface IEndUserEdit
        Sub EndUserEdit()
    End Interface

    ''' <summary>
    ''' A text-showing cell edited with the framework's own editing control. It derives from DataGridViewCell
    ''' (not the text box cell, which on Mono replaces any editing control with its own text box) and
    ''' paints its formatted value itself.
    ''' </summary>
    Public MustInherit Class TELTANOREditingTextCell
        Inherits DataGridViewCell

        Protected Sub New()
            MyBase.New()
            ValueType = GetType(Object)
        End Sub

        Public Overrides ReadOnly Property FormattedValueType As Type
            Get
                Return GetType(String)
            End Get
        End Property

        ''' <summary>
        ''' Under Mono the base leaves the framework's editing control shown over the cell after the edit (the text
        ''' box cell's own detach takes it away): the control ends its edit and is hidden (BeginEdit shows it again).
        ''' </summary>
        Public Overrides Sub DetachEditingControl()
            Dim ctl As Control = If(DataGridView Is Nothing, Nothing, DataGridView.EditingControl)
            MyBase.DetachEditingControl()
            If ctl Is Nothing Then Return
            Dim edit As IEndUserEdit = TryCast(ctl, IEndUserEdit)
            If edit IsNot Nothing Then edit.EndUserEdit()
            ctl.Visible = False
        End Sub

        Public Overrides Function KeyEntersEditMode(ByVal e As KeyEventArgs) As Boolean
            If e.KeyCode = Keys.F2 Then Return True
            If e.Control OrElse e.Alt Then Return False
            Return (e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z) OrElse (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9) OrElse
                   (e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.Divide) OrElse (e.KeyCode >= Keys.OemSemicolon AndAlso e.KeyCode <= Keys.OemBackslash) OrElse
                   e.KeyCode = Keys.Space
        End Function

        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer,
                                      ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String,
                                      ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle,
                                      ByVal paintParts As DataGridViewPaintParts)
            If (paintParts And DataGridViewPaintParts.Border) <> 0 Then PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
            Dim borders As Rectangle = BorderWidths(advancedBorderStyle)
            Dim area As New Rectangle(cellBounds.X + borders.X, cellBounds.Y + borders.Y, cellBounds.Width - borders.X - borders.Width, cellBounds.Height - borders.Y - borders.Height)
            Dim selected As Boolean = (cellState And DataGridViewElementStates.Selected) <> 0
            If (paintParts And DataGridViewPaintParts.Background) <> 0 Then
                Dim back As Color = If(selected AndAlso (paintParts And DataGridViewPaintParts.SelectionBackground) <> 0, cellStyle.SelectionBackColor, cellStyle.BackColor)
                Using b As New SolidBrush(back)
                    graphics.FillRectangle(b, area)
                End Using
            End If
            If (paintParts And DataGridViewPaintParts.ContentForeground) <> 0 AndAlso formattedValue IsNot Nothing Then
                Dim text As String = formattedValue.ToString
                If text <> "" Then
                    Dim fore As Color = If(selected, cellStyle.SelectionForeColor, cellStyle.ForeColor)
                    Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
                    Select Case cellStyle.Alignment
                        Case DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.TopRight
                            flags = flags Or TextFormatFlags.Top
                        Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.BottomRight
                            flags = flags Or TextFormatFlags.Bottom
                        Case Else
                            flags = flags Or TextFormatFlags.VerticalCenter
                    End Select
                    Select Case cellStyle.Alignment
                        Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                            flags = flags Or TextFormatFlags.Right
                        Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                            flags = flags Or TextFormatFlags.HorizontalCenter
                        Case Else
                            flags = flags Or TextFormatFlags.Left
                    End Select
                    If cellStyle.WrapMode = DataGridViewTriState.True Then flags = flags Or TextFormatFlags.WordBreak
                    Dim textArea As New Rectangle(area.X + 2, area.Y + 1, Math.Max(0, area.Width - 4), Math.Max(0, area.Height - 2))
                    TextRenderer.DrawText(graphics, text, cellStyle.Font, textArea, fore, flags)
                End If
            End If
            If (paintParts And DataGridViewPaintParts.Focus) <> 0 AndAlso DataGridView IsNot Nothing AndAlso DataGridView.Focused AndAlso
               DataGridView.CurrentCell Is Me AndAlso Not DataGridView.IsCurrentCellInEditMode Then
                ControlPaint.DrawFocusRectangle(graphics, area)
            End If
        End Sub
    End Class

    ''' <summary>A money cell: shows its value formatted by the column's money settings.</summary>
    Public Class TELTANORMoneyTextBoxCell
        Inherits TELTANOREditingTextCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(TELTANORMoneyTextBoxEditingControl)
            End Get
        End Property

        Friend ReadOnly Property Settings As TELTANORMoneyTextBoxControl
            Get
                Dim col As TELTANORMoneyTextBoxColumn = TryCast(OwningColumn, TELTANORMoneyTextBoxColumn)
                If col IsNot Nothing Then Return col.MoneySettings
                Return Nothing
            End Get
        End Property

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle,
                                                       ByVal valueTypeConverter As ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As ComponentModel.TypeConverter,
                                                       ByVal context As DataGridViewDataErrorContexts) As Object
            Dim s As TELTANORMoneyTextBoxControl = Settings
            If s IsNot Nothing AndAlso value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then
                Dim d As Decimal? = TELTANORMoneyTextBoxControl.ParseAmount(value.ToString)
                If d.HasValue Then Return s.FormatAmount(Math.Round(d.Value, s.MoneyPrecision, MidpointRounding.AwayFromZero))
            End If
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As TELTANORMoneyTextBoxEditingControl = TryCast(DataGridView.EditingControl, TELTANORMoneyTextBoxEditingControl)
            If ctl Is Nothing Then Return
            ctl.UserEditing = False
            ctl.Visible = True
            ctl.CopySettingsFrom(Settings)
            Dim v As Object = GetValue(rowIndex)
            ctl.Text = If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString)
        End Sub
    End Class

    ''' <summary>
    ''' A grid column of amounts. It takes the money settings of the grid's GlobalMoneyTextBox at the
    ''' time it is added to a TELTANORGridNET.
    ''' </summary>
    Public Class TELTANORMoneyTextBoxColumn
        Inherits DataGridViewColumn

        Friend ReadOnly MoneySettings As New TELTANORMoneyTextBoxControl

        Public Sub New()
            MyBase.New(New TELTANORMoneyTextBoxCell)
            DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End Sub

        Public Overrides Property CellTemplate As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(value As DataGridViewCell)
                If value IsNot Nothing AndAlso Not TypeOf value Is TELTANORMoneyTextBoxCell Then
                    Throw New InvalidCastException("A money column holds money cells.")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property

        Protected Overrides Sub OnDataGridViewChanged()
            MyBase.OnDataGridViewChanged()
            Dim g As TELTANORGridNET = TryCast(DataGridView, TELTANORGridNET)
            If g IsNot Nothing Then MoneySettings.CopySettingsFrom(g.GlobalMoneyTextBox)
        End Sub

        Public Overrides Function Clone() As Object
            Dim c As TELTANORMoneyTextBoxColumn = CType(MyBase.Clone(), TELTANORMoneyTextBoxColumn)
            c.MoneySettings.CopySettingsFrom(MoneySettings)
            Return c
        End Function
    End Class

End Namespace
