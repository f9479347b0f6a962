' Stands in for the framework's About dialog (TELTANORAbout.LaunchAbout): the program, its version,
' and the session (user, district, year, server port).

Imports System.Reflection
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.GUI.GlobalDialogs

    Public NotInheritable Class TELTANORAbout

        Private Sub New()
        End Sub

        ''' <summary>The text the dialog shows.</summary>
        Public Shared Function AboutText() As String
            Dim asm As Assembly = If(Assembly.GetEntryAssembly(), GetType(TELTANORAbout).Assembly)
            Return TELTANORGlobal.ApplicationFriendlyName & Environment.NewLine &
                   asm.GetName.Name & " version " & asm.GetName.Version.ToString & Environment.NewLine & Environment.NewLine &
                   "User: " & TELTANORClass.UserName & Environment.NewLine &
                   "District: " & TELTANORClass.UserDiNo & "   Year: " & TELTANORClass.UserYear & "   Site: " & TELTANORClass.UserSite & Environment.NewLine &
                   "Session: " & TELTANORClass.SessionID & "   Port: " & TELTANORClass.Port
        End Function

        ''' <summary>Shows the About dialog.</summary>
        Public Shared Sub LaunchAbout()
            MessageBox.Show(AboutText(), "About " & TELTANORGlobal.ApplicationFriendlyName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

    End Class

End Namespace
