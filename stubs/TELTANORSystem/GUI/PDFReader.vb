' Stands in for the framework's PDF viewer (TELTANORSystem.QSSPDFReader): a plain viewer. ShowPDFFile
' takes the downloaded file and shows that it opened it (its name, folder, size, PDF version and page
' count) in a window placed by FormTop/Left/Width/Height or maximized; asked not to use the own viewer
' it hands the file to the system's program for it, and falls back to the own window when there is none.

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace TELTANORSystem

    Public Class QSSPDFReader

        Public Property FormTop As Integer
        Public Property FormLeft As Integer
        Public Property FormWidth As Integer = 500
        Public Property FormHeight As Integer = 600
        Public Property MaximizeWindow As Boolean

        ''' <summary>The viewer window last shown (Nothing before).</summary>
        Public ReadOnly Property Viewer As Form
            Get
                Return _Viewer
            End Get
        End Property
        Private _Viewer As Form

        ''' <summary>
        ''' Opens fileName in folder: in the own viewer when useOwnReader, else with the system's program
        ''' for the file (the own viewer when that fails). Returns whether the file was found.
        ''' </summary>
        Public Function ShowPDFFile(ByVal fileName As String, ByVal folder As String, Optional ByVal useOwnReader As Boolean = True) As Boolean
            Dim full As String = FullPath(fileName, folder)
            If Not File.Exists(full) Then
                MessageBox.Show("The file " & full & " could not be found.", "PDF Viewer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If Not useOwnReader Then
                Try
                    Dim p As Process = Process.Start(New ProcessStartInfo(full) With {.UseShellExecute = True})
                    If p IsNot Nothing Then Return True
                Catch ex As Exception
                    ' No program for the file here: the own viewer shows it.
                End Try
            End If
            _Viewer = New PDFViewerForm(full, Describe(full))
            If MaximizeWindow Then
                _Viewer.WindowState = FormWindowState.Maximized
            Else
                _Viewer.StartPosition = FormStartPosition.Manual
                _Viewer.Location = New Point(FormLeft, FormTop)
                _Viewer.Size = New Size(If(FormWidth > 0, FormWidth, 500), If(FormHeight > 0, FormHeight, 600))
            End If
            _Viewer.Show()
            Return True
        End Function

        Friend Shared Function FullPath(ByVal fileName As String, ByVal folder As String) As String
            Dim f As String = If(folder, "")
            Dim n As String = If(fileName, "")
            If Path.DirectorySeparatorChar <> "\"c Then
                f = f.Replace("\"c, Path.DirectorySeparatorChar)
                n = n.Replace("\"c, Path.DirectorySeparatorChar)
            End If
            If Path.IsPathRooted(n) OrElse f = "" Then Return n
            Return Path.Combine(f, n)
        End Function

        ''' <summary>What the viewer shows of the file: size, PDF version and number of pages.</summary>
        Friend Shared Function Describe(ByVal full As String) As String
            Dim info As New FileInfo(full)
            Dim sb As New StringBuilder
            sb.AppendLine("File:    " & info.Name)
            sb.AppendLine("Folder:  " & info.DirectoryName)
            sb.AppendLine("Size:    " & info.Length.ToString("#,##0") & " bytes")
            sb.AppendLine("Saved:   " & info.LastWriteTime.ToString("MM/dd/yyyy hh:mm tt"))
            Try
                Dim bytes As Byte() = File.ReadAllBytes(full)
                Dim text As String = Encoding.GetEncoding(28591).GetString(bytes)
                ' As PDF readers do, the header may follow leading junk (a byte-order mark...) within the first 1024 bytes.
                Dim start As Integer = text.IndexOf("%PDF-", 0, Math.Min(text.Length, 1024 + 4), StringComparison.Ordinal)
                If start >= 0 AndAlso start < 1024 Then
                    Dim eol As Integer = text.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf}, start)
                    sb.AppendLine("Format:  PDF " & text.Substring(start + 5, If(eol > start + 5, eol - start - 5, Math.Min(3, text.Length - start - 5))).Trim)
                    Dim pages As Integer = Regex.Matches(text, "/Type\s*/Page(?![s\w])").Count
                    sb.AppendLine("Pages:   " & pages)
                Else
                    sb.AppendLine("Format:  not a PDF document")
                End If
            Catch ex As Exception
                sb.AppendLine("The file could not be read: " & ex.Message)
            End Try
            Return sb.ToString
        End Function
    End Class

    ''' <summary>The stand-in viewer's window.</summary>
    Friend Class PDFViewerForm
        Inherits Form

        Public ReadOnly FileName As String

        Public Sub New(ByVal file As String, ByVal description As String)
            FileName = file
            Text = "PDF Viewer - " & Path.GetFileName(file)
            Dim info As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical,
                                          .Font = New Font(FontFamily.GenericMonospace, 9.0!), .Text = "Opened " & file & Environment.NewLine & Environment.NewLine & description}
            Dim close As New Button With {.Text = "&Close", .Dock = DockStyle.Bottom}
            AddHandler close.Click, Sub() Me.Close()
            Controls.Add(info)
            Controls.Add(close)
            CancelButton = close
        End Sub
    End Class

End Namespace
