' Stands in for the framework's quick printout control (TELTANORSystem.TELTANORInstaPrint): the form
' gives it lines of text (ClearText, AddLine) or an HTML page (HTMLText) and ShowInstaPrint shows them
' in a window from which they can be printed or saved (to FileSaveLocation).

Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace TELTANORSystem

    Public Class TELTANORInstaPrint
        Inherits Control

        Private ReadOnly _Lines As New List(Of String)

        Public Sub New()
            MyBase.New()
            Size = New Size(10, 10)
        End Sub

        ''' <summary>Title of the printout window.</summary>
        Public Property Caption As String
        ''' <summary>Folder the printout is saved into.</summary>
        Public Property FileSaveLocation As String
        ''' <summary>An HTML page shown instead of the lines when set.</summary>
        Public Property HTMLText As String
        Public Property FormTop As Integer
        Public Property FormLeft As Integer
        Public Property FormWidth As Integer
        Public Property FormHeight As Integer

        ''' <summary>Width of the printout window.</summary>
        Public WriteOnly Property SetFormWidth As Integer
            Set(value As Integer)
                FormWidth = value
            End Set
        End Property

        ''' <summary>The lines given so far.</summary>
        Public ReadOnly Property Lines As List(Of String)
            Get
                Return _Lines
            End Get
        End Property

        Public Sub ClearText()
            _Lines.Clear()
        End Sub

        ''' <summary>Adds a line, indented by indent spaces.</summary>
        Public Sub AddLine(ByVal text As String, ByVal indent As Integer)
            _Lines.Add(New String(" "c, Math.Max(0, indent)) & If(text, ""))
        End Sub

        ''' <summary>The printout as one text.</summary>
        Public Function GetText() As String
            Return String.Join(Environment.NewLine, _Lines)
        End Function

        ''' <summary>Shows the printout (modal: the call returns when the window is closed).</summary>
        Public Sub ShowInstaPrint(ByVal modal As Boolean)
            Dim f As New InstaPrintForm(Me)
            If modal Then
                f.ShowDialog(FindForm())
                f.Dispose()
            Else
                f.Show(FindForm())
            End If
        End Sub

        ''' <summary>The folder to save into (FileSaveLocation, else the temp folder).</summary>
        Friend Function SaveFolder() As String
            Dim folder As String = If(FileSaveLocation, "").Trim
            If folder = "" Then folder = Path.GetTempPath
            If Path.DirectorySeparatorChar <> "\"c Then folder = folder.Replace("\"c, Path.DirectorySeparatorChar)
            Directory.CreateDirectory(folder)
            Return folder
        End Function
    End Class

    ''' <summary>The printout window.</summary>
    Friend Class InstaPrintForm
        Inherits Form

        Private ReadOnly _Owner As TELTANORInstaPrint
        Private ReadOnly _Text As New TextBox
        Private ReadOnly _Print As New Button With {.Text = "&Print", .Width = 80}
        Private ReadOnly _Save As New Button With {.Text = "&Save", .Width = 80}
        Private ReadOnly _Close As New Button With {.Text = "&Close", .Width = 80, .DialogResult = DialogResult.Cancel}
        Private _PrintLines As List(Of String)
        Private _PrintLine As Integer

        Public Sub New(ByVal owner As TELTANORInstaPrint)
            _Owner = owner
            Text = If(String.IsNullOrEmpty(owner.Caption), "Quick View", owner.Caption)
            StartPosition = If(owner.FormTop > 0 OrElse owner.FormLeft > 0, FormStartPosition.Manual, FormStartPosition.CenterParent)
            Location = New Point(owner.FormLeft, owner.FormTop)
            Size = New Size(If(owner.FormWidth > 0, owner.FormWidth, 800), If(owner.FormHeight > 0, owner.FormHeight, 600))
            CancelButton = _Close

            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.AddRange(New Control() {_Close, _Save, _Print})

            Dim html As String = If(owner.HTMLText, "")
            _Text.Multiline = True
            _Text.ReadOnly = True
            _Text.ScrollBars = ScrollBars.Both
            _Text.WordWrap = False
            _Text.Font = New Font(FontFamily.GenericMonospace, 9.0!)
            _Text.Dock = DockStyle.Fill
            ' The HTML page is shown as its text (the lines, when given too, follow it).
            Dim body As String = If(html.Trim <> "", TextOfHtml(html), "")
            If owner.Lines.Count > 0 Then body = If(body = "", "", body & Environment.NewLine & Environment.NewLine) & owner.GetText()
            _Text.Text = body
            Dim shown As Control = _Text
            Controls.Add(shown)
            Controls.Add(buttons)

            AddHandler _Close.Click, Sub() Close()
            AddHandler _Save.Click, AddressOf SaveClick
            AddHandler _Print.Click, AddressOf PrintClick
        End Sub

        Private Sub SaveClick(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Dim isHtml As Boolean = Not String.IsNullOrEmpty(_Owner.HTMLText) AndAlso _Owner.HTMLText.Trim <> ""
                Dim name As String = "InstaPrint_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & If(isHtml, ".html", ".txt")
                Dim file As String = Path.Combine(_Owner.SaveFolder(), name)
                IO.File.WriteAllText(file, If(isHtml, _Owner.HTMLText, _Owner.GetText()), Encoding.UTF8)
                MessageBox.Show(Me, "Saved to " & file, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(Me, "The printout could not be saved: " & ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        Private Sub PrintClick(ByVal sender As Object, ByVal e As EventArgs)
            Dim count As Integer = 0
            Try
                count = PrinterSettings.InstalledPrinters.Count
            Catch ex As Exception
            End Try
            If count = 0 Then
                MessageBox.Show(Me, TELTANORNetBase.TELTANORFormPrinter.NO_PRINTER_MESSAGE, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            _PrintLines = New List(Of String)(_Text.Lines)
            _PrintLine = 0
            Using doc As New PrintDocument
                doc.DocumentName = Text
                AddHandler doc.PrintPage, AddressOf PrintPage
                Try
                    doc.Print()
                Catch ex As Exception
                    MessageBox.Show(Me, "The printout could not be printed: " & ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End Using
        End Sub

        ''' <summary>The text of an HTML page: tags dropped, rows, paragraphs and breaks as new lines.</summary>
        Friend Shared Function TextOfHtml(ByVal html As String) As String
            Dim t As String = Regex.Replace(html, "<(script|style)[^>]*>.*?</\1>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            t = Regex.Replace(t, "\s*[\r\n]+\s*", " ")
            t = Regex.Replace(t, "<\s*(br|/p|/tr|/h[1-6]|/div|/li|/table)[^>]*>", Environment.NewLine, RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "<\s*/t[dh]\s*>", "  ", RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "<[^>]+>", "")
            Return System.Net.WebUtility.HtmlDecode(t).Trim
        End Function

        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Using f As New Font(FontFamily.GenericMonospace, 9.0!)
                Dim y As Single = e.MarginBounds.Top
                Dim h As Single = f.GetHeight(e.Graphics)
                While _PrintLine < _PrintLines.Count AndAlso y + h <= e.MarginBounds.Bottom
                    e.Graphics.DrawString(_PrintLines(_PrintLine), f, Brushes.Black, e.MarginBounds.Left, y)
                    y += h
                    _PrintLine += 1
                End While
            End Using
            e.HasMorePages = _PrintLine < _PrintLines.Count
        End Sub
    End Class

End Namespace
