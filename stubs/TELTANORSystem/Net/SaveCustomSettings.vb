' Stands in for the framework's SaveCustomSettings: a form's size, place and state, and a grid's
' column widths, order and visibility, saved with the user's settings (QSSXDSProxy, sections
' FORMSETTINGS and GRIDSETTINGS) and loaded back the next time.

Imports System.Globalization

Namespace TELTANORSystem.TELTANORNetBase

    Public Module SaveCustomSettings

        Private Const FORM_SECTION As String = "FORMSETTINGS"
        Private Const GRID_SECTION As String = "GRIDSETTINGS"

        Private Function FormKey(ByVal form As Form, ByVal key As String) As String
            Return form.Name & If(key, "").Trim
        End Function

        ''' <summary>Saves the form's place, size and window state.</summary>
        Public Sub SaveFormSettings(ByVal form As Form, Optional ByVal key As String = "")
            If form Is Nothing Then Return
            Dim bounds As Rectangle = If(form.WindowState = FormWindowState.Normal, form.Bounds, form.RestoreBounds)
            Dim state As FormWindowState = If(form.WindowState = FormWindowState.Minimized, FormWindowState.Normal, form.WindowState)
            Dim value As String = String.Join(",", bounds.Left, bounds.Top, bounds.Width, bounds.Height, CInt(state))
            QSSXDSProxy.AddSettingsUpdate(FORM_SECTION, FormKey(form, key), value, form.Text)
            QSSXDSProxy.UpdateSettings()
        End Sub

        ''' <summary>
        ''' Restores the saved place, size and state of the form (kept on a screen); without saved
        ''' settings the form gets the default size (when given, but no smaller than designed) and is centred on the screen.
        ''' </summary>
        Public Sub LoadFormSettings(ByVal form As Form, Optional ByVal defaultWidth As Integer = 0, Optional ByVal defaultHeight As Integer = 0, Optional ByVal key As String = "")
            If form Is Nothing Then Return
            Dim parts() As String = QSSXDSProxy.SettingValue(FORM_SECTION, FormKey(form, key), "").Split(","c)
            Dim v(4) As Integer
            Dim ok As Boolean = parts.Length = 5
            For i As Integer = 0 To 4
                If ok AndAlso Not Integer.TryParse(parts(i), NumberStyles.Integer, CultureInfo.InvariantCulture, v(i)) Then ok = False
            Next
            form.StartPosition = FormStartPosition.Manual
            If ok Then
                Dim bounds As New Rectangle(v(0), v(1), Math.Max(v(2), 50), Math.Max(v(3), 30))
                Dim screen As Rectangle = System.Windows.Forms.Screen.FromRectangle(bounds).WorkingArea
                If Not screen.IntersectsWith(bounds) Then bounds.Location = screen.Location
                form.Bounds = bounds
                If v(4) = CInt(FormWindowState.Maximized) Then form.WindowState = FormWindowState.Maximized
            Else
                ' The default size never shrinks the form below its designed size (some callers pass a smaller one).
                If defaultWidth > 0 AndAlso defaultHeight > 0 Then form.Size = New Size(Math.Max(defaultWidth, form.Width), Math.Max(defaultHeight, form.Height))
                Dim screen As Rectangle = System.Windows.Forms.Screen.FromControl(form).WorkingArea
                form.Location = New Point(screen.Left + Math.Max(0, (screen.Width - form.Width) \ 2),
                                          screen.Top + Math.Max(0, (screen.Height - form.Height) \ 2))
            End If
        End Sub

        ''' <summary>Saves the grid's column widths, display order and visibility under the key.</summary>
        Public Sub SaveGridSettings(ByVal grid As DataGridView, ByVal saveWidths As Boolean, ByVal saveOrder As Boolean, ByVal saveVisibility As Boolean, ByVal key As String)
            If grid Is Nothing Then Return
            Dim cols As New List(Of String)
            For Each c As DataGridViewColumn In grid.Columns
                cols.Add(String.Join(":", c.Name.Replace(":", "").Replace(";", ""),
                                     If(saveWidths, c.Width.ToString(CultureInfo.InvariantCulture), ""),
                                     If(saveOrder, c.DisplayIndex.ToString(CultureInfo.InvariantCulture), ""),
                                     If(saveVisibility, If(c.Visible, "1", "0"), "")))
            Next
            QSSXDSProxy.AddSettingsUpdate(GRID_SECTION, key, String.Join(";", cols), grid.Name)
            QSSXDSProxy.UpdateSettings()
        End Sub

        ''' <summary>Applies the saved column widths, display order and (if asked) visibility to the grid.</summary>
        Public Sub LoadGridSettings(ByVal grid As DataGridView, ByVal loadWidths As Boolean, ByVal loadOrder As Boolean, ByVal loadVisibility As Boolean, ByVal key As String)
            If grid Is Nothing Then Return
            Dim saved As String = QSSXDSProxy.SettingValue(GRID_SECTION, key, "")
            If saved = "" Then Return
            Dim order As New List(Of KeyValuePair(Of DataGridViewColumn, Integer))
            For Each entry As String In saved.Split(";"c)
                Dim f() As String = entry.Split(":"c)
                If f.Length < 4 OrElse Not grid.Columns.Contains(f(0)) Then Continue For
                Dim col As DataGridViewColumn = grid.Columns(f(0))
                Dim n As Integer
                If loadWidths AndAlso Integer.TryParse(f(1), n) AndAlso n > 0 Then col.Width = n
                If loadOrder AndAlso Integer.TryParse(f(2), n) Then order.Add(New KeyValuePair(Of DataGridViewColumn, Integer)(col, n))
                If loadVisibility AndAlso f(3) <> "" Then col.Visible = (f(3) = "1")
            Next
            For Each kv As KeyValuePair(Of DataGridViewColumn, Integer) In order.OrderBy(Function(p) p.Value)
                If kv.Value >= 0 AndAlso kv.Value < grid.Columns.Count Then kv.Key.DisplayIndex = kv.Value
            Next
        End Sub

    End Module

End Namespace
