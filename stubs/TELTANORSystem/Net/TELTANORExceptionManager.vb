' Stands in for the framework's TELTANORExceptionManager: the program-wide exception handlers, the
' exception text, the error log in the user's folder, and the report for the help desk (no mail
' server here: the report is written to the outbox folder beside the log).

Imports System.IO
Imports System.Text

Namespace TELTANORSystem.TELTANORNetBase

    Public NotInheritable Class TELTANORExceptionManager

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property LogFile As String
            Get
                Return Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "errors.log")
            End Get
        End Property

        ''' <summary>The exception, its inner exceptions and their stack traces as text.</summary>
        Public Shared Function GetExceptionDetail(ByVal ex As Exception) As String
            Dim sb As New StringBuilder
            Dim e As Exception = ex
            Dim depth As Integer = 0
            While e IsNot Nothing
                If depth > 0 Then sb.AppendLine("---- Inner exception ----")
                sb.AppendLine(e.GetType.FullName & ": " & e.Message)
                If e.StackTrace IsNot Nothing Then sb.AppendLine(e.StackTrace)
                e = e.InnerException
                depth += 1
            End While
            Return sb.ToString
        End Function

        ''' <summary>Appends the exception to the error log (and shows it when asked).</summary>
        Public Shared Sub LogException(ByVal ex As Exception, ByVal showMessage As Boolean)
            Dim text As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & TELTANORClass.UserName & " " &
                                 TELTANORGlobal.ApplicationFriendlyName & Environment.NewLine & GetExceptionDetail(ex) & Environment.NewLine
            Try
                File.AppendAllText(LogFile, text)
            Catch ioEx As Exception
                Trace.WriteLine(text)
            End Try
            If showMessage Then MessageBox.Show(ex.Message, TELTANORGlobal.ApplicationFriendlyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        ''' <summary>Writes the report for the help desk to the outbox folder and returns its file.</summary>
        Public Shared Function EmailException(ByVal ex As Exception) As String
            Dim folder As String = Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "outbox")
            Directory.CreateDirectory(folder)
            Dim file As String = Path.Combine(folder, "exception-" & Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt")
            IO.File.WriteAllText(file, "To: help desk" & Environment.NewLine &
                                       "Subject: " & TELTANORGlobal.ApplicationFriendlyName & " exception (" & TELTANORClass.UserName & ")" &
                                       Environment.NewLine & Environment.NewLine & GetExceptionDetail(ex))
            Return file
        End Function

        Private Shared Sub Report(ByVal ex As Exception)
            LogException(ex, False)
            If MessageBox.Show("An exception has occurred in the program:" & Environment.NewLine & Environment.NewLine & ex.Message &
                               Environment.NewLine & Environment.NewLine & "It was written to " & LogFile & "." & Environment.NewLine &
                               "Close the program?", TELTANORGlobal.ApplicationFriendlyName, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then
                TELTANORGlobal.TerminateApplication(ex.Message)
            End If
        End Sub

        ''' <summary>Handler for AppDomain.UnhandledException.</summary>
        Public Shared Sub TELTANORUnhandledApplicationExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            Dim ex As Exception = TryCast(e.ExceptionObject, Exception)
            If ex Is Nothing Then ex = New Exception(If(e.ExceptionObject, "").ToString)
            Report(ex)
        End Sub

        ''' <summary>Handler for Application.ThreadException.</summary>
        Public Shared Sub TELTANORThreadExceptionHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            Report(e.Exception)
        End Sub

    End Class

End Namespace
