' Stands in for the framework's screen printer (TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter):
' PrintForm takes a picture of the form and prints it on the default printer through
' System.Drawing.Printing; where no printer is installed it says so.

Imports System.Drawing.Printing

Namespace TELTANORSystem.TELTANORNetBase

    Public NotInheritable Class TELTANORFormPrinter

        Private Sub New()
        End Sub

        ''' <summary>The message shown when there is nothing to print on.</summary>
        Public Const NO_PRINTER_MESSAGE As String = "No printer is installed, so the screen can't be printed."

        ''' <summary>
        ''' Prints a picture of form on the default printer. scaleToFit shrinks the picture to the page;
        ''' autoLandscape turns the page when the form is wider than high. Returns whether it was sent.
        ''' </summary>
        Public Shared Function PrintForm(ByVal form As Form, ByVal scaleToFit As Boolean, ByVal autoLandscape As Boolean) As Boolean
            If form Is Nothing Then Return False
            Dim printerCount As Integer = 0
            Try
                printerCount = PrinterSettings.InstalledPrinters.Count
            Catch ex As Exception
                printerCount = 0
            End Try
            If printerCount = 0 Then
                MessageBox.Show(form, NO_PRINTER_MESSAGE, "Print Screen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            Dim picture As Bitmap = CaptureForm(form)
            If picture Is Nothing Then Return False
            Try
                Using doc As New PrintDocument
                    doc.DocumentName = If(String.IsNullOrEmpty(form.Text), form.Name, form.Text)
                    If autoLandscape Then doc.DefaultPageSettings.Landscape = picture.Width > picture.Height
                    AddHandler doc.PrintPage,
                        Sub(sender As Object, e As PrintPageEventArgs)
                            Dim area As Rectangle = e.MarginBounds
                            Dim w As Integer = picture.Width
                            Dim h As Integer = picture.Height
                            If scaleToFit AndAlso (w > area.Width OrElse h > area.Height) Then
                                Dim f As Double = Math.Min(area.Width / w, area.Height / h)
                                w = CInt(w * f)
                                h = CInt(h * f)
                            End If
                            e.Graphics.DrawImage(picture, area.Left, area.Top, w, h)
                            e.HasMorePages = False
                        End Sub
                    doc.Print()
                End Using
                Return True
            Catch ex As Exception
                MessageBox.Show(form, "The screen could not be printed: " & ex.Message, "Print Screen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Finally
                picture.Dispose()
            End Try
        End Function

        ''' <summary>A picture of the form as it is shown.</summary>
        Friend Shared Function CaptureForm(ByVal form As Form) As Bitmap
            Try
                Dim bmp As New Bitmap(Math.Max(1, form.Width), Math.Max(1, form.Height))
                form.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                Return bmp
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

End Namespace
