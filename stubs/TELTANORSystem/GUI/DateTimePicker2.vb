' Stands in for the framework's date picker (TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) on
' DateTimePicker: it can show no date (ClearDate; DateOnScreen is then ZERO_DATE), be made read-only
' (Editable), carry a caption label, and take the designers' style, format and error settings.

Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORSystem.GUI.Controls

    Public Class TELTANORDateTimePicker2
        Inherits DateTimePicker

        ''' <summary>The date that stands for "no date" (the records read an empty 00000000 date as this one).</summary>
        Public Shared ReadOnly ZERO_DATE As Date = #12/31/1899#

        Private ReadOnly _Caption As CaptionLabel
        Private ReadOnly _Colours As FocusColours
        Private _Cleared As Boolean
        Private _Style As TELTANORDatePickerStyle = TELTANORDatePickerStyle.Normal
        Private _DateTimeFormat As TELTANORDateTimeFormat = TELTANORDateTimeFormat.MMDDYYYY
        Private _Setting As Boolean
        Private _Typed As String = ""

        Public Sub New()
            MyBase.New()
            _Caption = New CaptionLabel(Me)
            _Colours = New FocusColours(Me)
            ApplyFormat()
        End Sub

#Region "Date"
        ''' <summary>The date shown, or ZERO_DATE while no date is shown. Setting ZERO_DATE (or earlier) clears it.</summary>
        Public Property DateOnScreen As Date
            Get
                If _Cleared Then Return ZERO_DATE
                Return MyBase.Value
            End Get
            Set(value As Date)
                If value <= ZERO_DATE Then
                    ClearDate()
                Else
                    Me.Value = value
                End If
            End Set
        End Property

        ''' <summary>The picker's date; setting it shows the date again after ClearDate.</summary>
        Public Shadows Property Value As Date
            Get
                Return MyBase.Value
            End Get
            Set(value As Date)
                If value < MinDate Then value = MinDate
                If value > MaxDate Then value = MaxDate
                _Setting = True
                Try
                    Dim wasCleared As Boolean = _Cleared
                    _Cleared = False
                    If wasCleared Then ApplyFormat()
                    MyBase.Value = value
                    If wasCleared AndAlso MyBase.Value = value Then OnValueChanged(EventArgs.Empty)
                Finally
                    _Setting = False
                End Try
            End Set
        End Property

        ''' <summary>Shows no date until one is set or picked.</summary>
        Public Sub ClearDate()
            _Cleared = True
            _Typed = ""
            Format = DateTimePickerFormat.Custom
            CustomFormat = " "
            OnTextChanged(EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            If _Cleared AndAlso Not _Setting Then
                ' The user picked a date.
                _Cleared = False
                ApplyFormat()
            End If
            MyBase.OnValueChanged(eventargs)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If Not Editable AndAlso e.KeyCode <> Keys.Tab Then
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
                ClearDate()
                e.Handled = True
                Return
            End If
            If _Cleared AndAlso (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 OrElse e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9) Then
                _Cleared = False
                ApplyFormat()
            End If
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>
        ''' A whole date typed in (MMddyyyy, or M/d/yyyy with its slashes) is set: under Mono the picker only
        ''' edits the selected part of the date (and none while it shows no date).
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Not Editable OrElse Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "/"c) Then
                _Typed = ""
                Return
            End If
            _Typed = (_Typed & e.KeyChar)
            If _Typed.Length > 10 Then _Typed = _Typed.Substring(_Typed.Length - 10)
            Dim typed As Date
            For Each candidate As String In {_Typed, _Typed.Substring(Math.Max(0, _Typed.Length - 8))}
                If System.Text.RegularExpressions.Regex.IsMatch(candidate, "^(\d{8}|\d{1,2}/\d{1,2}/\d{4})$") AndAlso
                   Date.TryParseExact(candidate, {"MMddyyyy", "M/d/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, typed) Then
                    _Typed = ""
                    Value = typed
                    e.Handled = True
                    Return
                End If
            Next
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            _Typed = ""
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnDropDown(ByVal eventargs As EventArgs)
            MyBase.OnDropDown(eventargs)
            If Not Editable Then SendKeys.Send("{ESC}")
        End Sub

        Private Sub ApplyFormat()
            If _Cleared Then Return
            Format = DateTimePickerFormat.Custom
            CustomFormat = "MM/dd/yyyy"
        End Sub
#End Region

#Region "Settings"
        ''' <summary>False: the date can't be changed by the user.</summary>
        Public Property Editable As Boolean
            Get
                Return _Colours.Editable
            End Get
            Set(value As Boolean)
                _Colours.Editable = value
            End Set
        End Property

        ''' <summary>Classic text box with a drop-down calendar, or the newer calendar look (shown with up-down buttons).</summary>
        Public Property Style As TELTANORDatePickerStyle
            Get
                Return _Style
            End Get
            Set(value As TELTANORDatePickerStyle)
                _Style = value
                ShowUpDown = (value = TELTANORDatePickerStyle.NewControl)
            End Set
        End Property

        ''' <summary>How the date is shown (every format the program uses is MM/dd/yyyy).</summary>
        Public Property DateTimeFormat As TELTANORDateTimeFormat
            Get
                Return _DateTimeFormat
            End Get
            Set(value As TELTANORDateTimeFormat)
                _DateTimeFormat = value
                ApplyFormat()
            End Set
        End Property

        ''' <summary>What happens to a date that can't be read (the picker itself holds only valid dates).</summary>
        Public Property DateOnError As TELTANORDateOnErrorSpecs = TELTANORDateOnErrorSpecs.LeaveAsIs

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

    End Class

End Namespace
