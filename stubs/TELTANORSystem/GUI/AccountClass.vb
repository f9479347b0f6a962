' Stands in for the framework's account class controls (TELTANORSystem.GUI.Controls): the account
' entry box laid out by the district's account fields (FldCount, FldLen, FldDelimiter,
' FldDefaultFillChar, FldNumeric, presets), which turns the typed account into its plain ClipText and
' its FormattedText, can switch to pseudo-code entry, and keeps the recently used accounts in its
' list; and the grid column and editing control that edit accounts in a TELTANORGridNET.

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>An account entry box (a combo box whose list holds recent accounts or pseudo codes).</summary>
    Public Class TELTANORAccountClass
        Inherits TELTANORComboBox

        ''' <summary>The ways GetAccountText can lay out the account.</summary>
        Public Enum AcctLayout
            ''' <summary>The fields run together without delimiters, each at its full length (the ClipText).</summary>
            FoxPro = 0
            ''' <summary>The fields with their delimiters between them (the FormattedText).</summary>
            Formatted = 1
        End Enum

        Private ReadOnly _FldLen As New List(Of Integer)
        Private ReadOnly _FldDelimiter As New List(Of Char)
        Private ReadOnly _FldFill As New List(Of Char)
        Private ReadOnly _FldNumeric As New List(Of Boolean)
        Private ReadOnly _FldPreset As New List(Of String)
        Private _FldCount As Integer
        Private _PseudoMode As Boolean
        Private _Accounts As String() = New String() {}
        Private _PseudoCodes As String() = New String() {}

        ''' <summary>Longest pseudo code the server resolves.</summary>
        Public Const PSEUDO_CODE_LENGTH As Integer = 12

        Public Sub New()
            MyBase.New()
            DropDownStyle = ComboBoxStyle.DropDown
        End Sub

#Region "Field layout"
        ''' <summary>Number of fields of the account.</summary>
        Public Property FldCount As Integer
            Get
                Return _FldCount
            End Get
            Set(value As Integer)
                _FldCount = Math.Max(0, value)
                Grow(_FldCount - 1)
            End Set
        End Property

        Private Sub Grow(ByVal index As Integer)
            While _FldLen.Count <= index
                _FldLen.Add(0)
                _FldDelimiter.Add("-"c)
                _FldFill.Add(" "c)
                _FldNumeric.Add(False)
                _FldPreset.Add("")
            End While
        End Sub

        Public Property FldLen(ByVal index As Integer) As Integer
            Get
                Grow(index)
                Return _FldLen(index)
            End Get
            Set(value As Integer)
                Grow(index)
                _FldLen(index) = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>The character shown after field index (before the next field).</summary>
        Public Property FldDelimiter(ByVal index As Integer) As Char
            Get
                Grow(index)
                Return _FldDelimiter(index)
            End Get
            Set(value As Char)
                Grow(index)
                _FldDelimiter(index) = value
            End Set
        End Property

        ''' <summary>The character that fills the positions of field index that were not typed.</summary>
        Public Property FldDefaultFillChar(ByVal index As Integer) As Char
            Get
                Grow(index)
                Return _FldFill(index)
            End Get
            Set(value As Char)
                Grow(index)
                _FldFill(index) = If(value = ChrW(0), " "c, value)
            End Set
        End Property

        ''' <summary>Whether field index takes digits only.</summary>
        Public Property FldNumeric(ByVal index As Integer) As Boolean
            Get
                Grow(index)
                Return _FldNumeric(index)
            End Get
            Set(value As Boolean)
                Grow(index)
                _FldNumeric(index) = value
            End Set
        End Property

        ''' <summary>The character (or text) field index starts with when the account is set up.</summary>
        Public Property FldPreset(ByVal index As Integer) As String
            Get
                Grow(index)
                Return _FldPreset(index)
            End Get
            Set(value As String)
                Grow(index)
                _FldPreset(index) = If(value, "")
            End Set
        End Property

        ''' <summary>The plain account shown after Setup (one character per account position).</summary>
        Public Property FldPresetAllFields As String = ""

        ''' <summary>Total length of the plain account.</summary>
        Public ReadOnly Property AccountLength As Integer
            Get
                Dim n As Integer = 0
                For i As Integer = 0 To _FldCount - 1
                    n += FldLen(i)
                Next
                Return n
            End Get
        End Property

        ''' <summary>
        ''' The district (and fiscal year) whose accounts the box takes. Setting a district that has a
        ''' field layout while the box has none lays the box out by the district's fields.
        ''' </summary>
        Public Property CurrGLDSYSDistrict As Databases.GLDSYS.DISTRICT
            Get
                Return _District
            End Get
            Set(value As Databases.GLDSYS.DISTRICT)
                _District = value
                If _FldCount = 0 AndAlso value.AcNoFields > 0 AndAlso value.AcFieldLen IsNot Nothing Then
                    Dim keep As String = MyBase.Text
                    FldCount = value.AcNoFields
                    For i As Integer = 0 To Math.Min(value.AcNoFields, value.AcFieldLen.Length) - 1
                        FldLen(i) = value.AcFieldLen(i)
                        If value.AcFieldDelim IsNot Nothing AndAlso i < value.AcFieldDelim.Length AndAlso Not String.IsNullOrEmpty(value.AcFieldDelim(i)) Then FldDelimiter(i) = value.AcFieldDelim(i)(0) Else FldDelimiter(i) = ChrW(0)
                        FldNumeric(i) = value.AcFieldType IsNot Nothing AndAlso i < value.AcFieldType.Length AndAlso If(value.AcFieldType(i), "").Trim.ToUpper <> "A"
                    Next
                    If String.IsNullOrEmpty(AcctTitle) Then AcctTitle = value.AcctTitle
                    MyBase.Text = keep
                End If
            End Set
        End Property
        Private _District As Databases.GLDSYS.DISTRICT

        ''' <summary>Forgets the field layout.</summary>
        Public Sub ClearAcctInfo()
            _FldCount = 0
            _FldLen.Clear()
            _FldDelimiter.Clear()
            _FldFill.Clear()
            _FldNumeric.Clear()
            _FldPreset.Clear()
            FldPresetAllFields = ""
            MyBase.Text = ""
        End Sub

        ''' <summary>Applies the field layout: the box takes the formatted length and shows the preset.</summary>
        Public Sub Setup()
            Dim preset As String = If(FldPresetAllFields, "")
            If preset.Trim = "" Then
                ' The per-field presets fill a field entirely, e.g. "0" gives "0000".
                Dim sb As New System.Text.StringBuilder
                Dim any As Boolean = False
                For i As Integer = 0 To _FldCount - 1
                    Dim p As String = FldPreset(i)
                    If p <> "" Then any = True
                    sb.Append(If(p = "", New String(FldDefaultFillChar(i), FldLen(i)), New String(p(0), FldLen(i))))
                Next
                preset = If(any, sb.ToString, "")
            End If
            _PseudoMode = False
            ShowList()
            If preset.Trim = "" Then
                MyBase.Text = ""
            Else
                MyBase.Text = Format(ToClip(preset))
            End If
        End Sub
#End Region

#Region "Conversions"
        ''' <summary>The account laid out in its fields with delimiters (clip is the plain account).</summary>
        Private Function Format(ByVal clip As String) As String
            If _FldCount = 0 Then Return clip
            Dim sb As New System.Text.StringBuilder
            Dim pos As Integer = 0
            For i As Integer = 0 To _FldCount - 1
                Dim n As Integer = FldLen(i)
                Dim part As String = If(pos < clip.Length, clip.Substring(pos, Math.Min(n, clip.Length - pos)), "")
                sb.Append(part.PadRight(n, FldDefaultFillChar(i)))
                pos += n
                If i < _FldCount - 1 AndAlso FldDelimiter(i) <> ChrW(0) AndAlso FldDelimiter(i) <> " "c Then sb.Append(FldDelimiter(i))
            Next
            Return sb.ToString
        End Function

        ''' <summary>
        ''' The plain account in text that is either formatted (fields and delimiters; a short field is
        ''' filled) or already plain. Blank text gives "".
        ''' </summary>
        Private Function ToClip(ByVal text As String) As String
            If text Is Nothing OrElse text.Trim = "" Then Return ""
            If _FldCount = 0 Then Return text.Trim
            Dim total As Integer = AccountLength
            Dim hasDelimiter As Boolean = False
            For i As Integer = 0 To _FldCount - 2
                Dim d As Char = FldDelimiter(i)
                If d <> " "c AndAlso d <> ChrW(0) AndAlso text.IndexOf(d) >= 0 Then hasDelimiter = True
            Next
            If Not hasDelimiter Then
                Dim plain As String = text
                If plain.Length > total Then plain = plain.Substring(0, total)
                Dim sb0 As New System.Text.StringBuilder(plain)
                Dim pos0 As Integer = 0
                For i As Integer = 0 To _FldCount - 1
                    pos0 += FldLen(i)
                    While sb0.Length < pos0
                        sb0.Append(FldDefaultFillChar(i))
                    End While
                Next
                Return sb0.ToString
            End If
            Dim sb As New System.Text.StringBuilder
            Dim p As Integer = 0
            For i As Integer = 0 To _FldCount - 1
                Dim n As Integer = FldLen(i)
                Dim d As Char = If(i < _FldCount - 1, FldDelimiter(i), ChrW(0))
                Dim part As New System.Text.StringBuilder
                While p < text.Length AndAlso part.Length < n AndAlso Not (d <> ChrW(0) AndAlso d <> " "c AndAlso text(p) = d)
                    part.Append(text(p))
                    p += 1
                End While
                If p < text.Length AndAlso d <> ChrW(0) AndAlso d <> " "c AndAlso text(p) = d Then p += 1
                sb.Append(part.ToString.PadRight(n, FldDefaultFillChar(i)))
            Next
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Lays an account (plain or formatted) out in this box's fields; "" when it does not fit the
        ''' layout (longer than the account, or a letter in a numeric field).
        ''' </summary>
        Public Function FormatAcct(ByVal acct As String) As String
            If acct Is Nothing OrElse acct.Trim = "" Then Return ""
            Dim t As String = acct.TrimEnd
            If _FldCount = 0 Then Return t
            Dim formattedLength As Integer = Format(New String(" "c, AccountLength)).Length
            If t.Length > formattedLength Then Return ""
            Dim clip As String = ToClip(t)
            If clip.Length <> AccountLength Then Return ""
            Dim pos As Integer = 0
            For i As Integer = 0 To _FldCount - 1
                If FldNumeric(i) Then
                    For Each c As Char In clip.Substring(pos, FldLen(i))
                        If Not (Char.IsDigit(c) OrElse c = " "c OrElse c = "?"c OrElse c = FldDefaultFillChar(i)) Then Return ""
                    Next
                End If
                pos += FldLen(i)
            Next
            Return Format(clip)
        End Function
#End Region

#Region "Account values"
        ''' <summary>The text; an account the program puts in is shown in its fields.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                If _PseudoMode OrElse _FldCount = 0 OrElse value Is Nothing OrElse value.Trim = "" Then
                    MyBase.Text = If(value, "")
                Else
                    Dim f As String = FormatAcct(value)
                    MyBase.Text = If(f = "", value, f)
                End If
            End Set
        End Property

        ''' <summary>The plain account (no delimiters); in pseudo mode the pseudo code. "" when blank.</summary>
        Public Property ClipText As String
            Get
                If _PseudoMode Then Return MyBase.Text.Trim.ToUpper
                Return ToClip(MyBase.Text)
            End Get
            Set(value As String)
                If _PseudoMode Then
                    MyBase.Text = If(value, "")
                ElseIf value Is Nothing OrElse value.Trim = "" Then
                    MyBase.Text = ""
                Else
                    MyBase.Text = Format(ToClip(value))
                End If
            End Set
        End Property

        ''' <summary>The account with its delimiters; in pseudo mode the pseudo code.</summary>
        Public Property FormattedText As String
            Get
                If _PseudoMode Then Return MyBase.Text.Trim.ToUpper
                Dim clip As String = ToClip(MyBase.Text)
                If clip = "" Then Return ""
                Return Format(clip)
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        ''' <summary>Puts an account in (plain or formatted).</summary>
        Public WriteOnly Property SetAccountText As String
            Set(value As String)
                ClipText = value
            End Set
        End Property

        ''' <summary>The account in the given layout (by default the plain FoxPro layout).</summary>
        Public Function GetAccountText(Optional ByVal layout As AcctLayout = AcctLayout.FoxPro) As String
            If layout = AcctLayout.Formatted Then Return FormattedText
            Return ClipText
        End Function

        ''' <summary>Empties the account after a failed entry, keeping the layout and the mode.</summary>
        Public Sub ClearInternalAcctForError()
            MyBase.Text = ""
        End Sub
#End Region

#Region "Pseudo codes"
        ''' <summary>True while the box takes a pseudo code instead of an account.</summary>
        Public Property PseudoMode As Boolean
            Get
                Return _PseudoMode
            End Get
            Set(value As Boolean)
                If value AndAlso Not AllowPseudo Then value = False
                If value = _PseudoMode Then Return
                _PseudoMode = value
                MyBase.Text = ""
                ShowList()
            End Set
        End Property

        ''' <summary>Switches between account and pseudo-code entry; the text is emptied.</summary>
        Public Sub ToggleAccountMode()
            PseudoMode = Not _PseudoMode
        End Sub

        Public Property AllowPseudo As Boolean = True

        ''' <summary>The recently used and favourite accounts the list offers.</summary>
        Public Property ArrayForAccounts As String()
            Get
                Return _Accounts
            End Get
            Set(value As String())
                _Accounts = If(value, New String() {})
                If Not _PseudoMode Then ShowList()
            End Set
        End Property

        ''' <summary>The recently used and favourite pseudo codes the list offers.</summary>
        Public Property ArrayForPsuedoCodes As String()
            Get
                Return _PseudoCodes
            End Get
            Set(value As String())
                _PseudoCodes = If(value, New String() {})
                If _PseudoMode Then ShowList()
            End Set
        End Property

        Private Sub ShowList()
            Dim keep As String = MyBase.Text
            Items.Clear()
            For Each s As String In If(_PseudoMode, _PseudoCodes, _Accounts)
                If Not String.IsNullOrEmpty(s) Then
                    If _PseudoMode Then
                        AddItem(s, s)
                    Else
                        Dim f As String = FormatAcct(s)
                        AddItem(If(f = "", s, f), s)
                    End If
                End If
            Next
            MyBase.Text = keep
        End Sub
#End Region

#Region "Other settings"
        ''' <summary>The district's name for an account (also the caption when none is given).</summary>
        Public Property AcctTitle As String
            Get
                Return _AcctTitle
            End Get
            Set(value As String)
                _AcctTitle = value
                If String.IsNullOrEmpty(AssociateLabelText) Then AssociateLabelText = value
            End Set
        End Property
        Private _AcctTitle As String = ""

        ''' <summary>"?" may be typed as a wildcard position.</summary>
        Public Property AllowQuestionMark As Boolean = True
        ''' <summary>Remembered lists keep accounts with wildcards too.</summary>
        Public Property AllowQuestionMarksHistory As Boolean
        ''' <summary>F4 / double click may open the account lookup (the forms open it themselves).</summary>
        Public Property AllowLookUp As Boolean
        ''' <summary>The list of recent accounts may be dropped down.</summary>
        Public Property AllowDropList As Boolean = True
        ''' <summary>The name under which the account list is kept.</summary>
        Public Property DataName As String = ""
        ''' <summary>The character shown for a position not typed yet.</summary>
        Public Property PromptChar As Char = "_"c

        Public Property SelStart As Integer
            Get
                Return SelectionStart
            End Get
            Set(value As Integer)
                SelectionStart = value
            End Set
        End Property

        Public Property SelLength As Integer
            Get
                Return SelectionLength
            End Get
            Set(value As Integer)
                SelectionLength = value
            End Set
        End Property
#End Region

#Region "Typing"
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Editable Then
                Dim c As Char = Char.ToUpper(e.KeyChar)
                Dim ok As Boolean
                If _PseudoMode Then
                    ok = Char.IsLetterOrDigit(c) OrElse c = "-"c OrElse c = "_"c
                Else
                    ok = Char.IsLetterOrDigit(c) OrElse (c = "?"c AndAlso AllowQuestionMark) OrElse c = " "c
                    For i As Integer = 0 To _FldCount - 1
                        If c = FldDelimiter(i) Then ok = True
                    Next
                End If
                If Not ok Then
                    e.Handled = True
                    Return
                End If
                e.KeyChar = c
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' The account typed is shown in its fields before the form validates it.
            If Not _PseudoMode AndAlso _FldCount > 0 AndAlso MyBase.Text.Trim <> "" Then
                Dim f As String = FormatAcct(MyBase.Text)
                If f <> "" Then MyBase.Text = f
            End If
            MyBase.OnLeave(e)
        End Sub
#End Region

        ''' <summary>Takes the field layout and the lists of another account box.</summary>
        Friend Sub CopyLayoutFrom(ByVal other As TELTANORAccountClass)
            If other Is Nothing Then Return
            ClearAcctInfo()
            FldCount = other.FldCount
            For i As Integer = 0 To other.FldCount - 1
                FldLen(i) = other.FldLen(i)
                FldDelimiter(i) = other.FldDelimiter(i)
                FldDefaultFillChar(i) = other.FldDefaultFillChar(i)
                FldNumeric(i) = other.FldNumeric(i)
                FldPreset(i) = other.FldPreset(i)
            Next
            FldPresetAllFields = other.FldPresetAllFields
            AllowQuestionMark = other.AllowQuestionMark
            AllowLookUp = other.AllowLookUp
            AllowDropList = other.AllowDropList
            AllowPseudo = other.AllowPseudo
            AcctTitle = other.AcctTitle
            DataName = other.DataName
            _District = other.CurrGLDSYSDistrict
            _Accounts = other.ArrayForAccounts
            _PseudoCodes = other.ArrayForPsuedoCodes
            _PseudoMode = False
            ShowList()
        End Sub
    End Class

    ''' <summary>The editing control of an account column: an account box inside a grid cell.</summary>
    Public Class TELTANORAccountClassEditingControl
        Inherits TELTANORAccountClass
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
                Case Keys.Up, Keys.Down
                    Return DroppedDown
                Case Else
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        ''' <summary>The cell gets the account with its delimiters (or the pseudo code while in pseudo mode).</summary>
        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            If PseudoMode Then Return Text
            Dim f As String = FormattedText
            Return If(f = "", Text, f)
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

    ''' <summary>An account cell; it is edited with the grid's account layout (GlobalAccountClass).</summary>
    Public Class TELTANORAccountClassCell
        Inherits TELTANOREditingTextCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(TELTANORAccountClassEditingControl)
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As TELTANORAccountClassEditingControl = TryCast(DataGridView.EditingControl, TELTANORAccountClassEditingControl)
            If ctl Is Nothing Then Return
            ctl.UserEditing = False
            ctl.Visible = True
            Dim g As TELTANORGridNET = TryCast(DataGridView, TELTANORGridNET)
            If g IsNot Nothing Then
                Dim keepMode As Boolean = ctl.PseudoMode
                ctl.CopyLayoutFrom(g.GlobalAccountClass)
                If keepMode Then ctl.PseudoMode = True
            End If
            Dim v As Object = GetValue(rowIndex)
            ctl.Text = If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString)
        End Sub
    End Class

    ''' <summary>A grid column of accounts.</summary>
    Public Class TELTANORAccountClassColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New TELTANORAccountClassCell)
        End Sub

        Public Overrides Property CellTemplate As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(value As DataGridViewCell)
                If value IsNot Nothing AndAlso Not TypeOf value Is TELTANORAccountClassCell Then
                    Throw New InvalidCastException("An account column holds account cells.")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property
    End Class

End Namespace
