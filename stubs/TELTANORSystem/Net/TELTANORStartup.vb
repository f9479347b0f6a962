' Stands in for the framework's TELTANORStartup: start-up of the framework, the connection to the
' control center (QCC), the communication setup that gives the client socket to the application
' server, and the request for the user's saved settings, which the settings service answers later
' (on the message loop) through IXDSCallBack.XDS_CB_DoneGettingSettings.

Imports TELTANORSystem.AppServer
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Namespace TELTANORSystem.TELTANORNetBase

    Public Class TELTANORStartup

        Private Shared _ClientSocket As TELTANORSocketProxy
        Private Shared _Started As Boolean
        Private _App As String = ""
        Private _Module As String = ""

        ''' <summary>The socket to the application server, made by SetupComms.</summary>
        Public Shared ReadOnly Property ClientSocket As TELTANORSocketProxy
            Get
                If _ClientSocket Is Nothing Then _ClientSocket = New TELTANORSocketProxy()
                Return _ClientSocket
            End Get
        End Property

        ''' <summary>
        ''' Starts the framework: the user's folders, and the progress window unless hidden.
        ''' </summary>
        Public Shared Sub TELTANORStartUp(ByVal hideProgress As Boolean, ByVal progressSteps As Integer, ByVal iconIndex As Integer)
            Dim folder As String = TELTANORGlobal.TELTANORPathDataQCCUser
            Dim docs As String = TELTANORGlobal.TELTANORPathDataIXSARIXUser
            _Started = True
            TELTANORGlobal.AddStatus(1, "Starting " & TELTANORGlobal.ApplicationFriendlyName & " for " & TELTANORClass.UserName)
            If Not hideProgress Then
                TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Starting...", 0, True, False, iconIndex)
            End If
        End Sub

        ''' <summary>
        ''' Connects to the control center: the logon user must be known to the server (table
        ''' "users"); an unknown user is told so and the program ends through the terminator.
        ''' </summary>
        Public Shared Sub SetupQCC()
            If DataStore.Find("users", "UserName", TELTANORClass.UserName) Is Nothing Then
                TELTANORGlobal.CloseProgress()
                MessageBox.Show("User " & TELTANORClass.UserName & " is not known to the server.", TELTANORGlobal.ApplicationFriendlyName,
                                MessageBoxButtons.OK, MessageBoxIcon.Stop)
                TELTANORGlobal.TerminateApplication("Unknown user " & TELTANORClass.UserName)
                Return
            End If
            TELTANORClass.Connected = True
            TELTANORGlobal.AddStatus(1, "Connected to the control center as " & TELTANORClass.UserName)
        End Sub

        ''' <summary>Opens the client socket to the application server for the task, application and module.</summary>
        Public Sub SetupComms(ByVal taskInfo As ServerTaskInfo, ByVal appId As String, ByVal moduleId As String)
            _App = appId
            _Module = moduleId
            ClientSocket.TaskInfo = taskInfo
            TELTANORGlobal.AddStatus(1, "Connected to the application server (" & appId & "/" & moduleId & ", port " & TELTANORClass.Port & ")")
        End Sub

        ''' <summary>
        ''' Requests the user's saved settings of the application and module. The answer comes later
        ''' on the message loop: XDS_CB_DoneGettingSettings on the registered XDS callback.
        ''' </summary>
        Public Shared Sub GetSettings(ByVal userId As String, ByVal appId As String, ByVal moduleId As String, ByVal taskId As String,
                                      ByVal entries() As QSSXDSProxy.SettingsEntryNET, ByVal includeGlobal As Boolean, ByVal background As Boolean)
            Dim settings() As QSSXDSProxy.SettingsEntryNET = QSSXDSProxy.LoadSettings(userId, appId, moduleId)
            MessageLoop.Post(
                Sub()
                    Dim xds As IXDSCallBack = TELTANORGlobal.XDSCallBack
                    If xds IsNot Nothing Then xds.XDS_CB_DoneGettingSettings(Nothing, settings)
                End Sub)
        End Sub

    End Class

    ''' <summary>Reads KEY=value (or /KEY:value) pairs from the command line.</summary>
    Public NotInheritable Class TELTANORCommandLineParser
        Private Shared _Pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

        ''' <summary>Parses the command line; True when it held at least one pair.</summary>
        Public Shared Function ParseCmdLineString(ByVal commandLine As String) As Boolean
            Dim pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each token As String In If(commandLine, "").Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                Dim t As String = token.TrimStart("/"c, "-"c)
                Dim sep As Integer = t.IndexOfAny({"="c, ":"c})
                If sep <= 0 Then Continue For
                pairs(t.Substring(0, sep).Trim) = t.Substring(sep + 1).Trim(""""c)
            Next
            If pairs.Count = 0 Then Return False
            _Pairs = pairs
            Return True
        End Function

        ''' <summary>The pairs of the last successful parse.</summary>
        Public Shared Function GetCmdLineKeyPairs() As Dictionary(Of String, String)
            Return New Dictionary(Of String, String)(_Pairs, StringComparer.OrdinalIgnoreCase)
        End Function
    End Class

End Namespace
