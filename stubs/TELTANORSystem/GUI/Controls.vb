' Stands in for the framework's plain controls (TELTANORSystem.GUI.Controls): the label, text box,
' combo box, check box, panel and command button that the forms' designers lay out, each on the
' Windows Forms control it extends, with the properties the designers set and the members the code
' calls (Editable, upper-case entry, caption labels, combo items with tags, focus colours, borders).

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>
    ''' The caption label that a data control can carry beside it (HasAssociateLabel and the
    ''' AssociateLabel* properties). The label is put into the control's parent and follows the
    ''' control when it moves, resizes or hides.
    ''' </summary>
    Friend Class CaptionLabel
        Private ReadOnly _Owner As Control
        Private _Label As Label
        Private _OwnLabel As Boolean
        Friend HasLabel As Boolean
        Friend Text As String
        Friend Position As TELTANORCaptionlabelPosition = TELTANORCaptionlabelPosition.Left
        Friend Padding As Integer
        Friend AutoSize As Boolean
        Friend HighlightOnFocus As Boolean
        Private _NormalColor As Color

        Friend Sub New(ByVal owner As Control)
            _Owner = owner
            AddHandler owner.ParentChanged, AddressOf OwnerChanged
            AddHandler owner.LocationChanged, AddressOf OwnerChanged
            AddHandler owner.SizeChanged, AddressOf OwnerChanged
            AddHandler owner.VisibleChanged, AddressOf OwnerChanged
            AddHandler owner.GotFocus, AddressOf OwnerGotFocus
            AddHandler owner.LostFocus, AddressOf OwnerLostFocus
        End Sub

        ''' <summary>A label given by the form; Nothing lets the control make its own.</summary>
        Friend Property Label As Label
            Get
                Return _Label
            End Get
            Set(value As Label)
                If _OwnLabel AndAlso _Label IsNot Nothing AndAlso _Label IsNot value Then
                    If _Label.Parent IsNot Nothing Then _Label.Parent.Controls.Remove(_Label)
                    _Label.Dispose()
                End If
                _Label = value
                _OwnLabel = False
                Refresh()
            End Set
        End Property

        Private Sub OwnerChanged(ByVal sender As Object, ByVal e As EventArgs)
            Refresh()
        End Sub

        Private Sub OwnerGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            If HighlightOnFocus AndAlso _Label IsNot Nothing Then
                _NormalColor = _Label.ForeColor
                Dim own As TELTANORLabel = TryCast(_Label, TELTANORLabel)
                _Label.ForeColor = If(own IsNot Nothing, own.OnFocusForeColor, Color.Blue)
            End If
        End Sub

        Private Sub OwnerLostFocus(ByVal sender As Object, ByVal e As EventArgs)
            If HighlightOnFocus AndAlso _Label IsNot Nothing AndAlso Not _NormalColor.IsEmpty Then
                _Label.ForeColor = _NormalColor
            End If
        End Sub

        ''' <summary>Creates, moves or hides the label to match the owner and the settings.</summary>
        Friend Sub Refresh()
            Dim wanted As Boolean = HasLabel AndAlso Position <> TELTANORCaptionlabelPosition.None AndAlso
                                    (Not String.IsNullOrEmpty(Text) OrElse (_Label IsNot Nothing AndAlso Not _OwnLabel))
            If Not wanted Then
                If _Label IsNot Nothing AndAlso _OwnLabel Then _Label.Visible = False
                Return
            End If
            If _Owner.Parent Is Nothing Then Return
            If _Label Is Nothing Then
                _Label = New Label
                _OwnLabel = True
            End If
            If _OwnLabel Then
                _Label.Text = Text
                _Label.AutoSize = True
                If _Label.Parent IsNot _Owner.Parent Then _Owner.Parent.Controls.Add(_Label)
            ElseIf Not String.IsNullOrEmpty(Text) Then
                _Label.Text = Text
            End If
            If Not AutoSize AndAlso _OwnLabel Then
                _Label.AutoSize = False
                _Label.Size = New Size(TextRenderer.MeasureText(If(_Label.Text, ""), _Label.Font).Width + 2, _Owner.Height)
                _Label.TextAlign = ContentAlignment.MiddleLeft
            End If
            Dim pad As Integer = Math.Max(Padding, 2)
            Select Case Position
                Case TELTANORCaptionlabelPosition.Above
                    _Label.Location = New Point(_Owner.Left, _Owner.Top - _Label.Height - Padding)
                Case TELTANORCaptionlabelPosition.Right
                    _Label.Location = New Point(_Owner.Right + pad, _Owner.Top + (_Owner.Height - _Label.Height) \ 2)
                Case Else
                    _Label.Location = New Point(_Owner.Left - _Label.Width - pad, _Owner.Top + (_Owner.Height - _Label.Height) \ 2)
            End Select
            _Label.Visible = _Owner.Visible
        End Sub
    End Class

    ''' <summary>
    ''' Focus and read-only colours shared by the data controls: BackColorOnFocus while focused (when
    ''' ChangeBackColorOnFocus), BackColorOnUnEditable while not editable.
    ''' </summary>
    Friend Class FocusColours
        Private ReadOnly _Owner As Control
        Friend ChangeOnFocus As Boolean
        Friend OnFocus As Color = Color.FromArgb(240, 248, 255)
        Friend OnUnEditable As Color = Color.FromArgb(255, 250, 205)
        Private _Normal As Color = Color.Empty
        Private _Editable As Boolean = True
        Private _Applying As Boolean

        Friend Sub New(ByVal owner As Control)
            _Owner = owner
            AddHandler owner.GotFocus, AddressOf OwnerGotFocus
            AddHandler owner.LostFocus, AddressOf OwnerLostFocus
            AddHandler owner.BackColorChanged, AddressOf OwnerBackColorChanged
        End Sub

        Friend Property Editable As Boolean
            Get
                Return _Editable
            End Get
            Set(value As Boolean)
                If _Normal.IsEmpty Then _Normal = _Owner.BackColor
                _Editable = value
                Apply()
            End Set
        End Property

        Friend Sub Apply()
            If _Normal.IsEmpty Then _Normal = _Owner.BackColor
            Dim c As Color = _Normal
            If Not _Editable Then
                c = OnUnEditable
            ElseIf ChangeOnFocus AndAlso _Owner.Focused Then
                c = OnFocus
            End If
            _Applying = True
            Try
                _Owner.BackColor = c
            Finally
                _Applying = False
            End Try
        End Sub

        Private Sub OwnerBackColorChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' A colour the form sets itself becomes the normal colour.
            If Not _Applying Then _Normal = _Owner.BackColor
        End Sub

        Private Sub OwnerGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            If ChangeOnFocus AndAlso _Editable Then Apply()
        End Sub

        Private Sub OwnerLostFocus(ByVal sender As Object, ByVal e As EventArgs)
            If ChangeOnFocus AndAlso _Editable Then Apply()
        End Sub
    End Class

    ''' <summary>A label that can draw a border around itself.</summary>
    Public Class TELTANORLabel
        Inherits Label

        Private _BorderColor As Color = Color.Blue
        Private _BorderDashStyle As DashStyle = DashStyle.Solid
        Private _BorderWidth As Single = 1.0!
        Private _WillDrawBorder As Boolean

        Public Property BorderColor As Color
            Get
                Return _BorderColor
            End Get
            Set(value As Color)
                _BorderColor = value
                Invalidate()
            End Set
        End Property

        Public Property BorderDashStyle As DashStyle
            Get
                Return _BorderDashStyle
            End Get
            Set(value As DashStyle)
                _BorderDashStyle = value
                Invalidate()
            End Set
        End Property

        Public Property BorderWidth As Single
            Get
                Return _BorderWidth
            End Get
            Set(value As Single)
                _BorderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Whether the border is drawn.</summary>
        Public Property WillDrawBorder As Boolean
            Get
                Return _WillDrawBorder
            End Get
            Set(value As Boolean)
                _WillDrawBorder = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The text colour while the control it is the caption of has the focus (AssociateLabelHighlightOnFocus).</summary>
        Public Property OnFocusForeColor As Color = Color.Blue

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _WillDrawBorder AndAlso _BorderWidth > 0 Then
                Using p As New Pen(_BorderColor, _BorderWidth)
                    p.DashStyle = _BorderDashStyle
                    Dim w As Integer = CInt(Math.Ceiling(_BorderWidth))
                    e.Graphics.DrawRectangle(p, 0, 0, Width - w, Height - w)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A text box that can be made read-only (Editable), force upper, lower or normal case, accept
    ''' only the characters of its ContentSpec, strip tabs from pasted text and carry a caption label.
    ''' </summary>
    Public Class TELTANORTextBox
        Inherits TextBox

        Private ReadOnly _Caption As CaptionLabel
        Private ReadOnly _Colours As FocusColours
        Private _EnforceUpperCase As Boolean
        Private _EnforceLowerCase As Boolean
        Private _EnforceNormalCase As Boolean

        Public Sub New()
            MyBase.New()
            _Caption = New CaptionLabel(Me)
            _Colours = New FocusColours(Me)
        End Sub

#Region "Caption label"
        Public Property AssociateLabel As Label
            Get
                Return _Caption.Label
            End Get
            Set(value As Label)
                _Caption.Label = value
            End Set
        End Property

        Public Property HasAssociateLabel As Boolean
            Get
                Return _Caption.HasLabel
            End Get
            Set(value As Boolean)
                _Caption.HasLabel = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelText As String
            Get
                Return _Caption.Text
            End Get
            Set(value As String)
                _Caption.Text = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
            Get
                Return _Caption.Position
            End Get
            Set(value As TELTANORCaptionlabelPosition)
                _Caption.Position = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelPadding As Integer
            Get
                Return _Caption.Padding
            End Get
            Set(value As Integer)
                _Caption.Padding = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelAutoSize As Boolean
            Get
                Return _Caption.AutoSize
            End Get
            Set(value As Boolean)
                _Caption.AutoSize = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelHighlightOnFocus As Boolean
            Get
                Return _Caption.HighlightOnFocus
            End Get
            Set(value As Boolean)
                _Caption.HighlightOnFocus = value
            End Set
        End Property
#End Region

#Region "Colours and editing"
        Public Property BackColorOnFocus As Color
            Get
                Return _Colours.OnFocus
            End Get
            Set(value As Color)
                _Colours.OnFocus = value
            End Set
        End Property

        Public Property BackColorOnUnEditable As Color
            Get
                Return _Colours.OnUnEditable
            End Get
            Set(value As Color)
                _Colours.OnUnEditable = value
                _Colours.Apply()
            End Set
        End Property

        Public Property ChangeBackColorOnFocus As Boolean
            Get
                Return _Colours.ChangeOnFocus
            End Get
            Set(value As Boolean)
                _Colours.ChangeOnFocus = value
            End Set
        End Property

        ''' <summary>False makes the box read-only and shows it in BackColorOnUnEditable.</summary>
        Public Property Editable As Boolean
            Get
                Return _Colours.Editable
            End Get
            Set(value As Boolean)
                MyBase.ReadOnly = Not value
                _Colours.Editable = value
            End Set
        End Property
#End Region

#Region "Content"
        ''' <summary>What may be typed: any text, digits, letters with digits and punctuation, letters, money, a date.</summary>
        Public Property ContentSpec As TELTANORTextSpec = TELTANORTextSpec.All

        ''' <summary>Whether a minus sign may be typed (numeric and money content).</summary>
        Public Property AllowNegativeNumbers As Boolean

        ''' <summary>Decimal places accepted for money content.</summary>
        Public Property MoneyPrecision As Integer = 2

        Public Property EnforceUpperCase As Boolean
            Get
                Return _EnforceUpperCase
            End Get
            Set(value As Boolean)
                _EnforceUpperCase = value
                ApplyCasing()
            End Set
        End Property

        Public Property EnforceLowerCase As Boolean
            Get
                Return _EnforceLowerCase
            End Get
            Set(value As Boolean)
                _EnforceLowerCase = value
                ApplyCasing()
            End Set
        End Property

        ''' <summary>Leaves the case as typed (when neither upper nor lower case is enforced).</summary>
        Public Property EnforceNormalCase As Boolean
            Get
                Return _EnforceNormalCase
            End Get
            Set(value As Boolean)
                _EnforceNormalCase = value
                ApplyCasing()
            End Set
        End Property

        ''' <summary>
        ''' The text, with CR LF line ends in a multi-line box as on Windows (Mono's box ends a line typed
        ''' with Enter in a bare LF); text set with CR LF reads back the same.
        ''' </summary>
        Public Overrides Property Text As String
            Get
                If Not Multiline Then Return MyBase.Text
                Return MyBase.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        ''' <summary>Pasted text loses its tab characters.</summary>
        Public Property StripTabsFromClipboardText As Boolean

        ''' <summary>Pasted text loses its tabs and line breaks.</summary>
        Public Property StripTabsAndNewlinesFromClipboardText As Boolean

        Private Sub ApplyCasing()
            If _EnforceUpperCase Then
                CharacterCasing = Windows.Forms.CharacterCasing.Upper
            ElseIf _EnforceLowerCase Then
                CharacterCasing = Windows.Forms.CharacterCasing.Lower
            Else
                CharacterCasing = Windows.Forms.CharacterCasing.Normal
            End If
        End Sub

        ''' <summary>Whether a typed character fits the ContentSpec.</summary>
        Protected Overridable Function AcceptsCharacter(ByVal c As Char) As Boolean
            Select Case ContentSpec
                Case TELTANORTextSpec.Numeric
                    Return Char.IsDigit(c) OrElse (c = "-"c AndAlso AllowNegativeNumbers AndAlso SelectionStart = 0)
                Case TELTANORTextSpec.AlphaNumeric
                    Return Char.IsLetterOrDigit(c) OrElse c = " "c OrElse Char.IsPunctuation(c)
                Case TELTANORTextSpec.Alphabetic
                    Return Char.IsLetter(c) OrElse c = " "c
                Case TELTANORTextSpec.Uppercase_Phrase
                    Return Char.IsLetterOrDigit(c) OrElse c = " "c
                Case TELTANORTextSpec.Money
                    Return Char.IsDigit(c) OrElse c = "."c OrElse c = ","c OrElse c = "$"c OrElse (c = "-"c AndAlso AllowNegativeNumbers)
                Case TELTANORTextSpec.DateSpec
                    Return Char.IsDigit(c) OrElse c = "/"c OrElse c = "-"c
                Case Else
                    Return True
            End Select
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not AcceptsCharacter(e.KeyChar) Then
                e.Handled = True
                Return
            End If
            If ContentSpec = TELTANORTextSpec.Uppercase_Phrase Then e.KeyChar = Char.ToUpper(e.KeyChar)
            MyBase.OnKeyPress(e)
        End Sub

        Private Const WM_PASTE As Integer = &H302

        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = WM_PASTE AndAlso (StripTabsFromClipboardText OrElse StripTabsAndNewlinesFromClipboardText) Then
                Dim pasted As String = ""
                Try
                    If Clipboard.ContainsText Then pasted = Clipboard.GetText
                Catch ex As Exception
                End Try
                pasted = pasted.Replace(vbTab, "")
                If StripTabsAndNewlinesFromClipboardText Then pasted = pasted.Replace(vbCr, "").Replace(vbLf, "")
                If Not MyBase.ReadOnly Then SelectedText = pasted
                Return
            End If
            MyBase.WndProc(m)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' A combo box whose items carry a tag (AddItem(text, tag), List, ListItemTag, ListCount, Clear),
    ''' that can be made read-only (Editable) and carry a caption label.
    ''' </summary>
    Public Class TELTANORComboBox
        Inherits ComboBox

        Private ReadOnly _Caption As CaptionLabel
        Private ReadOnly _Colours As FocusColours
        Private _GrowToFit As TELTANORControlGrowToFitSpecs = TELTANORControlGrowToFitSpecs.None
        Private _NormalWidth As Integer

        Public Sub New()
            MyBase.New()
            _Caption = New CaptionLabel(Me)
            _Colours = New FocusColours(Me)
        End Sub

#Region "Items"
        ''' <summary>Adds an item showing text and carrying tag; returns its index.</summary>
        Public Function AddItem(ByVal text As String, Optional ByVal tag As Object = Nothing) As Integer
            Dim i As Integer = Items.Add(New SharedClasses.TELTANORListItem(text, tag))
            If _GrowToFit = TELTANORControlGrowToFitSpecs.All Then FitDropDown()
            Return i
        End Function

        ''' <summary>Empties the list and the text.</summary>
        Public Sub Clear()
            If DataSource IsNot Nothing Then DataSource = Nothing
            Items.Clear()
            MyBase.Text = ""
        End Sub

        ''' <summary>The text of item i.</summary>
        Public ReadOnly Property List(ByVal index As Integer) As String
            Get
                Return GetItemText(Items(index))
            End Get
        End Property

        ''' <summary>The tag of item i (for a bound list, the item's ValueMember value).</summary>
        Public ReadOnly Property ListItemTag(ByVal index As Integer) As Object
            Get
                Dim item As Object = Items(index)
                Dim li As SharedClasses.TELTANORListItem = TryCast(item, SharedClasses.TELTANORListItem)
                If li IsNot Nothing Then Return li.ListItemTag
                If Not String.IsNullOrEmpty(ValueMember) Then Return FilterItemOnProperty(item, ValueMember)
                Return item
            End Get
        End Property

        Public ReadOnly Property ListCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' The ValueMember value of the selected row; "" while the bound list has no rows. Codes come padded
        ''' or trimmed: a value selects the row whose value is the same, or else the same once both are
        ''' trimmed ("" selects a blank row " "); a value that no row has selects nothing.
        ''' </summary>
        Public Shadows Property SelectedValue As Object
            Get
                If DataManager IsNot Nothing AndAlso Items.Count = 0 Then Return ""
                Return MyBase.SelectedValue
            End Get
            Set(ByVal value As Object)
                If DataManager Is Nothing OrElse String.IsNullOrEmpty(ValueMember) Then
                    MyBase.SelectedValue = value
                    Return
                End If
                Dim wanted As String = If(value, "").ToString
                Dim found As Integer = -1
                For i As Integer = 0 To Items.Count - 1
                    Dim v As String = If(FilterItemOnProperty(Items(i), ValueMember), "").ToString
                    If v = wanted Then
                        found = i
                        Exit For
                    End If
                    If found < 0 AndAlso v.Trim = wanted.Trim Then found = i
                Next
                SelectedIndex = found
            End Set
        End Property

        Private Sub FitDropDown()
            Dim w As Integer = Width
            For Each item As Object In Items
                w = Math.Max(w, TextRenderer.MeasureText(GetItemText(item), Font).Width + SystemInformation.VerticalScrollBarWidth + 4)
            Next
            DropDownWidth = w
        End Sub
#End Region

#Region "Caption label"
        Public Property AssociateLabel As Label
            Get
                Return _Caption.Label
            End Get
            Set(value As Label)
                _Caption.Label = value
            End Set
        End Property

        Public Property HasAssociateLabel As Boolean
            Get
                Return _Caption.HasLabel
            End Get
            Set(value As Boolean)
                _Caption.HasLabel = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelText As String
            Get
                Return _Caption.Text
            End Get
            Set(value As String)
                _Caption.Text = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
            Get
                Return _Caption.Position
            End Get
            Set(value As TELTANORCaptionlabelPosition)
                _Caption.Position = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelPadding As Integer
            Get
                Return _Caption.Padding
            End Get
            Set(value As Integer)
                _Caption.Padding = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelAutoSize As Boolean
            Get
                Return _Caption.AutoSize
            End Get
            Set(value As Boolean)
                _Caption.AutoSize = value
                _Caption.Refresh()
            End Set
        End Property

        Public Property AssociateLabelHighlightOnFocus As Boolean
            Get
                Return _Caption.HighlightOnFocus
            End Get
            Set(value As Boolean)
                _Caption.HighlightOnFocus = value
            End Set
        End Property
#End Region

#Region "Colours, editing, growing"
        Public Property BackColorOnFocus As Color
            Get
                Return _Colours.OnFocus
            End Get
            Set(value As Color)
                _Colours.OnFocus = value
            End Set
        End Property

        Public Property BackColorOnUnEditable As Color
            Get
                Return _Colours.OnUnEditable
            End Get
            Set(value As Color)
                _Colours.OnUnEditable = value
                _Colours.Apply()
            End Set
        End Property

        Public Property ChangeBackColorOnFocus As Boolean
            Get
                Return _Colours.ChangeOnFocus
            End Get
            Set(value As Boolean)
                _Colours.ChangeOnFocus = value
            End Set
        End Property

        ''' <summary>False keeps the selection and text as they are: keys, wheel and clicks are ignored.</summary>
        Public Property Editable As Boolean
            Get
                Return _Colours.Editable
            End Get
            Set(value As Boolean)
                _Colours.Editable = value
                If Not value AndAlso DroppedDown Then DroppedDown = False
            End Set
        End Property

        ''' <summary>Whether the list comes from a master file (kept for the forms; the list is filled by them).</summary>
        Public Property IsMasterFile As Boolean

        ''' <summary>The box widens to fit its longest item while it has the focus.</summary>
        Public Property GrowOnGotFocus As Boolean

        ''' <summary>All: the drop-down list widens to fit its longest item.</summary>
        Public Property GrowToFit As TELTANORControlGrowToFitSpecs
            Get
                Return _GrowToFit
            End Get
            Set(value As TELTANORControlGrowToFitSpecs)
                _GrowToFit = value
                If value = TELTANORControlGrowToFitSpecs.All Then FitDropDown()
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If GrowOnGotFocus Then
                _NormalWidth = Width
                Dim w As Integer = Width
                For Each item As Object In Items
                    w = Math.Max(w, TextRenderer.MeasureText(GetItemText(item), Font).Width + SystemInformation.VerticalScrollBarWidth + 4)
                Next
                Width = w
            End If
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            If GrowOnGotFocus AndAlso _NormalWidth > 0 Then Width = _NormalWidth
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If Not Editable AndAlso e.KeyCode <> Keys.Tab Then
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Editable Then
                e.Handled = True
                Return
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If Not Editable Then
                Dim h As HandledMouseEventArgs = TryCast(e, HandledMouseEventArgs)
                If h IsNot Nothing Then h.Handled = True
                Return
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            MyBase.OnDropDown(e)
            If Not Editable Then BeginInvoke(New MethodInvoker(Sub() DroppedDown = False))
        End Sub

        Private Const WM_LBUTTONDOWN As Integer = &H201
        Private Const WM_LBUTTONDBLCLK As Integer = &H203

        Protected Overrides Sub WndProc(ByRef m As Message)
            If Not Editable AndAlso (m.Msg = WM_LBUTTONDOWN OrElse m.Msg = WM_LBUTTONDBLCLK) Then
                Focus()
                Return
            End If
            MyBase.WndProc(m)
        End Sub
#End Region

    End Class

    ''' <summary>A check box that can be made read-only (Editable).</summary>
    Public Class TELTANORCheckBox
        Inherits CheckBox

        ''' <summary>False: clicks no longer change the check.</summary>
        Public Property Editable As Boolean
            Get
                Return AutoCheck
            End Get
            Set(value As Boolean)
                AutoCheck = value
            End Set
        End Property
    End Class

    ''' <summary>A panel with a (rounded) border.</summary>
    Public Class TELTANORPanel
        Inherits Panel

        Private _BorderColor As Color = Color.Black
        Private _Curvature As Integer

        Public Sub New()
            MyBase.New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property BorderColor As Color
            Get
                Return _BorderColor
            End Get
            Set(value As Color)
                _BorderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Radius of the border's corners in pixels (0 = square).</summary>
        Public Property Curvature As Integer
            Get
                Return _Curvature
            End Get
            Set(value As Integer)
                _Curvature = Math.Max(0, value)
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(0, 0, Width - 1, Height - 1)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Using p As New Pen(_BorderColor)
                If _Curvature <= 0 Then
                    e.Graphics.DrawRectangle(p, r)
                Else
                    Dim d As Integer = Math.Min(_Curvature * 2, Math.Min(r.Width, r.Height))
                    Using path As New GraphicsPath
                        path.AddArc(r.X, r.Y, d, d, 180, 90)
                        path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
                        path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
                        path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
                        path.CloseFigure()
                        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                        e.Graphics.DrawPath(p, path)
                    End Using
                End If
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' A button that shows EnabledImage or DisabledImage (or the images in the named files) by its
    ''' state and draws a highlight rectangle while the mouse is over it.
    ''' </summary>
    Public Class TELTANORCommandButton
        Inherits Button

        Private _EnabledImage As Image
        Private _DisabledImage As Image
        Private _EnabledImageFileName As String
        Private _DisabledImageFileName As String
        Private _MouseOver As Boolean

        Public Property EnabledImage As Image
            Get
                Return _EnabledImage
            End Get
            Set(value As Image)
                _EnabledImage = value
                ShowStateImage()
            End Set
        End Property

        Public Property DisabledImage As Image
            Get
                Return _DisabledImage
            End Get
            Set(value As Image)
                _DisabledImage = value
                ShowStateImage()
            End Set
        End Property

        Public Property EnabledImageFileName As String
            Get
                Return _EnabledImageFileName
            End Get
            Set(value As String)
                _EnabledImageFileName = value
                Dim img As Image = LoadImage(value)
                If img IsNot Nothing Then EnabledImage = img
            End Set
        End Property

        Public Property DisabledImageFileName As String
            Get
                Return _DisabledImageFileName
            End Get
            Set(value As String)
                _DisabledImageFileName = value
                Dim img As Image = LoadImage(value)
                If img IsNot Nothing Then DisabledImage = img
            End Set
        End Property

        Public Property HighlightOnMouseHover As Boolean
        Public Property HighlightColor As Color = Color.Blue
        Public Property HighlightPattern As DashStyle = DashStyle.Solid
        Public Property HighlightRectOffset As Integer = 3
        Public Property HighlightWidth As Single = 1.0!

        Private Shared Function LoadImage(ByVal fileName As String) As Image
            If String.IsNullOrEmpty(fileName) Then Return Nothing
            Try
                If IO.File.Exists(fileName) Then
                    Using fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
                        Return New Bitmap(Image.FromStream(fs))
                    End Using
                End If
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        Private Sub ShowStateImage()
            Dim img As Image = If(Enabled, _EnabledImage, If(_DisabledImage, _EnabledImage))
            If img IsNot Nothing Then Image = img
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            ShowStateImage()
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            _MouseOver = True
            If HighlightOnMouseHover Then Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            _MouseOver = False
            If HighlightOnMouseHover Then Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If HighlightOnMouseHover AndAlso _MouseOver AndAlso Enabled Then
                Using p As New Pen(HighlightColor, HighlightWidth)
                    p.DashStyle = HighlightPattern
                    Dim o As Integer = HighlightRectOffset
                    Dim r As New Rectangle(o, o, Width - 2 * o - 1, Height - 2 * o - 1)
                    If r.Width > 0 AndAlso r.Height > 0 Then pevent.Graphics.DrawRectangle(p, r)
                End Using
            End If
        End Sub
    End Class

End Namespace

Namespace TELTANORSystem.GUI.Controls.SharedClasses

    ''' <summary>One item of a TELTANORComboBox list: the text shown and the tag the form gave with it.</summary>
    Public Class TELTANORListItem
        Public Property ListItemText As String
        Public Property ListItemTag As Object

        Public Sub New(ByVal text As String, ByVal tag As Object)
            ListItemText = If(text, "")
            ListItemTag = tag
        End Sub

        Public Overrides Function ToString() As String
            Return ListItemText
        End Function
    End Class

End Namespace
