' Stands in for the framework's status strip manager (TELTANORSystem.TELTANORNetBase): it lays out the
' panels of a form's status strip (message, user, district and year, progress bar, data access mode,
' user security, date, time, version), shows the messages the forms set, and lets a form that has no
' manager of its own set its message through the Shared calls.

Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORSystem.TELTANORNetBase

    Public Class TELTANORStatusStripManager

        Private Shared ReadOnly _Managers As New Dictionary(Of Form, TELTANORStatusStripManager)

        Private ReadOnly _Form As Form
        Private _Strip As StatusStrip
        Private ReadOnly _MessagePanel As New ToolStripStatusLabel With {.Name = "tslMessage", .Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _UserPanel As New ToolStripStatusLabel With {.Name = "tslUser", .BorderSides = ToolStripStatusLabelBorderSides.Left}
        Private ReadOnly _DistrictYearPanel As New ToolStripStatusLabel With {.Name = "tslDistrictYear", .BorderSides = ToolStripStatusLabelBorderSides.Left}
        Private ReadOnly _ProgressbarPanel As New ToolStripProgressBar With {.Name = "tspProgress", .Minimum = 0, .Maximum = 100}
        Private ReadOnly _DataAccessModePanel As New ToolStripStatusLabel With {.Name = "tslDataAccessMode", .BorderSides = ToolStripStatusLabelBorderSides.Left}
        Private ReadOnly _UsersecPanel As New ToolStripStatusLabel With {.Name = "tslUsersec", .BorderSides = ToolStripStatusLabelBorderSides.Left}
        Private ReadOnly _DatePanel As New ToolStripStatusLabel With {.Name = "tslDate", .BorderSides = ToolStripStatusLabelBorderSides.Left}
        Private ReadOnly _TimePanel As New ToolStripStatusLabel With {.Name = "tslTime", .BorderSides = ToolStripStatusLabelBorderSides.Left}
        Private ReadOnly _VersionPanel As New ToolStripStatusLabel With {.Name = "tslVersion", .BorderSides = ToolStripStatusLabelBorderSides.Left}
        Private _Clock As Timer
        ''' <summary>The width the message panel keeps beside the other panels.</summary>
        Private Const MessageRoom As Integer = 200
        Private _StripMode As TELTANORStatusStripMode
        Private _FormMode As DATA_FORM_MODE

        ''' <summary>A manager for the status strip of form (its own StatusStrip, or a new one docked at the bottom).</summary>
        Public Sub New(ByVal form As Form)
            _Form = form
            If form IsNot Nothing Then
                Dim earlier As TELTANORStatusStripManager = Nothing
                SyncLock _Managers
                    If _Managers.TryGetValue(form, earlier) AndAlso earlier Is Me Then earlier = Nothing
                    _Managers(form) = Me
                End SyncLock
                ' A new manager for the form takes over from the one it had (whose panels would stand twice).
                If earlier IsNot Nothing Then earlier.Retire()
                AddHandler form.FormClosed, AddressOf FormClosed
            End If
        End Sub

        ''' <summary>Takes this manager's panels off the strip and stops its clock.</summary>
        Private Sub Retire()
            If _Clock IsNot Nothing Then _Clock.Stop()
            If _Form IsNot Nothing Then RemoveHandler _Form.FormClosed, AddressOf FormClosed
            If _Strip Is Nothing OrElse _Strip.IsDisposed Then Return
            RemoveHandler _Strip.Layout, AddressOf StripLayout
            For Each item As ToolStripItem In New ToolStripItem() {_MessagePanel, _UserPanel, _DistrictYearPanel, _ProgressbarPanel,
                                                                   _DataAccessModePanel, _UsersecPanel, _DatePanel, _TimePanel, _VersionPanel}
                If _Strip.Items.Contains(item) Then _Strip.Items.Remove(item)
            Next
        End Sub

        Private Sub FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
            If _Clock IsNot Nothing Then _Clock.Stop()
            SyncLock _Managers
                Dim m As TELTANORStatusStripManager = Nothing
                If _Managers.TryGetValue(_Form, m) AndAlso m Is Me Then _Managers.Remove(_Form)
            End SyncLock
        End Sub

#Region "Panels"
        ''' <summary>The strip the panels are on.</summary>
        Public ReadOnly Property StatusStrip As StatusStrip
            Get
                Return _Strip
            End Get
        End Property

        ''' <summary>The message panel (the forms may paint it themselves).</summary>
        Public ReadOnly Property MessagePanel As ToolStripStatusLabel
            Get
                Return _MessagePanel
            End Get
        End Property

        ''' <summary>The panel that shows the form's data access mode.</summary>
        Public ReadOnly Property DataAccessModePanel As ToolStripStatusLabel
            Get
                Return _DataAccessModePanel
            End Get
        End Property

        Public ReadOnly Property ProgressbarPanel As ToolStripProgressBar
            Get
                Return _ProgressbarPanel
            End Get
        End Property

        Public ReadOnly Property UserPanel As ToolStripStatusLabel
            Get
                Return _UserPanel
            End Get
        End Property

        Public ReadOnly Property UsersecPanel As ToolStripStatusLabel
            Get
                Return _UsersecPanel
            End Get
        End Property

        Public ReadOnly Property StripMode As TELTANORStatusStripMode
            Get
                Return _StripMode
            End Get
        End Property

        Public ReadOnly Property FormMode As DATA_FORM_MODE
            Get
                Return _FormMode
            End Get
        End Property
#End Region

#Region "Set up"
        ''' <summary>
        ''' Puts the chosen panels on the form's status strip: message, user, district and year,
        ''' progress bar, data access mode, user security, date, time, version. The strip mode Progress
        ''' shows the progress bar at once; the form mode is shown in the data access mode panel.
        ''' </summary>
        Public Sub SetUpStatusStrips(ByVal showMessage As Boolean, ByVal showUser As Boolean, ByVal showDistrictYear As Boolean,
                                     ByVal showProgressBar As Boolean, ByVal showDataAccessMode As Boolean, ByVal showUserSecurity As Boolean,
                                     ByVal showDate As Boolean, ByVal showTime As Boolean, ByVal showVersion As Boolean,
                                     ByVal stripMode As TELTANORStatusStripMode, ByVal formMode As DATA_FORM_MODE)
            _StripMode = stripMode
            _FormMode = formMode
            If _Form Is Nothing Then Return
            If _Strip Is Nothing OrElse _Strip.IsDisposed Then
                _Strip = FindOrMakeStrip(_Form)
                _Strip.ShowItemToolTips = True
                ' Mono lays a strip docked at the top out as a stack, where spring panels get no width.
                _Strip.LayoutStyle = ToolStripLayoutStyle.Table
                AddHandler _Strip.Layout, AddressOf StripLayout
            End If

            _Strip.SuspendLayout()
            Try
                For Each item As ToolStripItem In New ToolStripItem() {_MessagePanel, _UserPanel, _DistrictYearPanel, _ProgressbarPanel,
                                                                       _DataAccessModePanel, _UsersecPanel, _DatePanel, _TimePanel, _VersionPanel}
                    If _Strip.Items.Contains(item) Then _Strip.Items.Remove(item)
                Next
                If showMessage Then _Strip.Items.Add(_MessagePanel)
                If showProgressBar Then
                    _Strip.Items.Add(_ProgressbarPanel)
                    _ProgressbarPanel.Visible = (stripMode = TELTANORStatusStripMode.Progress)
                End If
                If showDataAccessMode Then
                    _DataAccessModePanel.Text = ModeText(formMode)
                    _Strip.Items.Add(_DataAccessModePanel)
                End If
                If showUserSecurity Then _Strip.Items.Add(_UsersecPanel)
                If showUser Then
                    _UserPanel.Text = SafeText(Function() TELTANORClass.UserName)
                    _Strip.Items.Add(_UserPanel)
                End If
                If showDistrictYear Then
                    _DistrictYearPanel.Text = "DI: " & SafeText(Function() TELTANORClass.UserDiNo) & "  YR: " & SafeText(Function() TELTANORClass.UserYear)
                    _Strip.Items.Add(_DistrictYearPanel)
                End If
                If showDate Then
                    _DatePanel.Text = Date.Today.ToString("MM/dd/yyyy")
                    _Strip.Items.Add(_DatePanel)
                End If
                If showTime Then
                    _TimePanel.Text = Date.Now.ToString("hh:mm tt")
                    _Strip.Items.Add(_TimePanel)
                End If
                If showVersion Then
                    _VersionPanel.Text = "v" & SafeText(Function() Application.ProductVersion)
                    _Strip.Items.Add(_VersionPanel)
                End If
            Finally
                _Strip.ResumeLayout()
            End Try
            FitLongPanels()

            If (showDate OrElse showTime) AndAlso _Clock Is Nothing Then
                _Clock = New Timer With {.Interval = 30000}
                AddHandler _Clock.Tick, Sub()
                                            _DatePanel.Text = Date.Today.ToString("MM/dd/yyyy")
                                            _TimePanel.Text = Date.Now.ToString("hh:mm tt")
                                        End Sub
                _Clock.Start()
            End If
        End Sub

        ''' <summary>Sets up the status strip of form with a manager of its own.</summary>
        Public Shared Sub SetUpStatusStrips(ByVal form As Form, ByVal showMessage As Boolean, ByVal showUser As Boolean, ByVal showDistrictYear As Boolean,
                                            ByVal showProgressBar As Boolean, ByVal showDataAccessMode As Boolean, ByVal showUserSecurity As Boolean,
                                            ByVal showDate As Boolean, ByVal showTime As Boolean, ByVal showVersion As Boolean,
                                            ByVal stripMode As TELTANORStatusStripMode, ByVal formMode As DATA_FORM_MODE)
            Dim m As TELTANORStatusStripManager = ManagerOf(form)
            If m Is Nothing Then m = New TELTANORStatusStripManager(form)
            m.SetUpStatusStrips(showMessage, showUser, showDistrictYear, showProgressBar, showDataAccessMode, showUserSecurity,
                                showDate, showTime, showVersion, stripMode, formMode)
        End Sub

        Private Shared Function ManagerOf(ByVal form As Form) As TELTANORStatusStripManager
            If form Is Nothing Then Return Nothing
            SyncLock _Managers
                Dim m As TELTANORStatusStripManager = Nothing
                If _Managers.TryGetValue(form, m) Then Return m
            End SyncLock
            Return Nothing
        End Function

        Private Shared Function FindOrMakeStrip(ByVal form As Form) As StatusStrip
            For Each c As Control In form.Controls
                Dim s As StatusStrip = TryCast(c, StatusStrip)
                If s IsNot Nothing Then Return s
            Next
            Dim strip As New StatusStrip With {.Name = "ssStatus", .Dock = DockStyle.Bottom}
            form.Controls.Add(strip)
            Return strip
        End Function

        Private Shared Function SafeText(ByVal f As Func(Of String)) As String
            Try
                Return If(f(), "")
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function ModeText(ByVal mode As DATA_FORM_MODE) As String
            Select Case CInt(mode)
                Case 0 : Return "Inspect"
                Case 1 : Return "Change"
                Case 2 : Return "Add"
                Case 4 : Return "Extend"
                Case 5 : Return "Search"
                Case Else : Return ""
            End Select
        End Function
#End Region

#Region "Messages"
        ''' <summary>Shows msg in the message panel.</summary>
        Public Sub setStatusMessage(ByVal msg As String)
            _MessagePanel.Text = If(msg, "")
            If _Strip IsNot Nothing AndAlso Not _Strip.IsDisposed Then _Strip.Refresh()
        End Sub

        Public Sub clearStatusMessage()
            setStatusMessage("")
        End Sub

        ''' <summary>Shows the user's security line in its panel.</summary>
        Public Sub setUsersecString(ByVal usersec As String)
            _UsersecPanel.Text = If(usersec, "")
            FitLongPanels()
        End Sub

        Private Sub StripLayout(ByVal sender As Object, ByVal e As LayoutEventArgs)
            ' Panels of the form's own may be shown or hidden after the set-up.
            FitLongPanels()
        End Sub

        ''' <summary>
        ''' Keeps MessageRoom pixels for each spring (message) panel: where the strip is too narrow, the long user security
        ''' and version panels share what is left (their full text in the tool tip).
        ''' </summary>
        Private Sub FitLongPanels()
            If _Strip Is Nothing OrElse _Strip.IsDisposed Then Return
            Dim longPanels As ToolStripItem() = {_UsersecPanel, _VersionPanel}.Where(Function(x) _Strip.Items.Contains(x)).ToArray
            If longPanels.Length = 0 Then Return
            ' Each spring panel (the message panel, and any of the form's own) keeps MessageRoom.
            Dim room As Integer = _Strip.DisplayRectangle.Width
            If _Strip.SizingGrip Then room -= _Strip.GripRectangle.Width
            Dim wanted As Integer = 0
            For Each item As ToolStripItem In _Strip.Items
                If Not item.Available Then Continue For
                Dim spring As ToolStripStatusLabel = TryCast(item, ToolStripStatusLabel)
                Dim w As Integer = item.GetPreferredSize(Size.Empty).Width
                If spring IsNot Nothing AndAlso spring.Spring Then
                    room -= MessageRoom
                ElseIf longPanels.Contains(item) Then
                    wanted += TextWidth(item)
                Else
                    room -= w + item.Margin.Horizontal
                End If
            Next
            For Each item As ToolStripItem In longPanels
                room -= item.Margin.Horizontal
                If item.ToolTipText <> item.Text Then item.ToolTipText = item.Text
            Next
            ' Only changes are set: each one lays the strip out again.
            For Each item As ToolStripItem In longPanels
                Dim fits As Boolean = (wanted <= room)
                If item.AutoSize <> fits Then item.AutoSize = fits
                If fits Then Continue For
                Dim w As Integer = Math.Max(24, CInt(CLng(TextWidth(item)) * Math.Max(room, 0) \ Math.Max(wanted, 1)))
                If item.Width <> w Then item.Width = w
            Next
        End Sub

        ''' <summary>The width the panel's whole text needs (a panel of fixed width gives that width as its preferred one).</summary>
        Private Shared Function TextWidth(ByVal item As ToolStripItem) As Integer
            Return TextRenderer.MeasureText(item.Text, item.Font).Width + item.Padding.Horizontal
        End Function

        ''' <summary>Shows msg on form's status strip (its manager's message panel, or the strip's first label).</summary>
        Public Shared Sub setStatusMessage(ByVal form As Form, ByVal msg As String)
            If form Is Nothing Then Return
            Dim m As TELTANORStatusStripManager = ManagerOf(form)
            If m IsNot Nothing Then
                m.setStatusMessage(msg)
                Return
            End If
            Dim strip As StatusStrip = FindOrMakeStrip(form)
            Dim label As ToolStripStatusLabel = Nothing
            For Each item As ToolStripItem In strip.Items
                label = TryCast(item, ToolStripStatusLabel)
                If label IsNot Nothing Then Exit For
            Next
            If label Is Nothing Then
                label = New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
                strip.Items.Insert(0, label)
            End If
            label.Text = If(msg, "")
            strip.Refresh()
        End Sub
#End Region

    End Class

End Namespace
