' Stands in for the framework's TELTANORSocketProxy: the client end of the socket to the application
' server. Here the server is in process (TELTANORSystem.AppServer.AppServer): SendCommand hands it the
' command, and the reply messages are delivered later on the sending thread's message loop, one posted
' message each, through the socket callback registered with TELTANORGlobal.RegisterSocketCallBack, as
' a socket would deliver them. A command that the server has no handler for gets no reply; the proxy
' then reports a server timeout after a short delay, as with a silent server.

Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Namespace TELTANORSystem.TELTANORNetBase

    Public Class TELTANORSocketProxy

        ''' <summary>
        ''' Header of a reply message. All fields are numeric strings: strCmd and strOption echo the
        ''' command, strStatus is 01 start, 02 data, 03 end, 04 error text; strRec_Size and
        ''' strNum_Recs give the size and number of the records carried by a data message.
        ''' </summary>
        Public Structure MessageHeaderNET
            Public strCmd As String
            Public strOption As String
            Public strStatus As String
            Public strRec_Size As String
            Public strNum_Recs As String
        End Structure

        ''' <summary>What a reply message reports (the same as its strStatus).</summary>
        Public Enum ServerRequestStatus
            NotSet = 0
            RequestAccepted = 1
            DataReturned = 2
            RequestComplete = 3
            RequestError = 4
            Timeout = 5
        End Enum

        ''' <summary>Milliseconds after which a command with no reply reports a timeout (ZALVALIO_SERVER_TIMEOUT_MS).</summary>
        Public Shared ReadOnly Property TimeoutMilliseconds As Integer
            Get
                Dim value As Integer
                If Integer.TryParse(Environment.GetEnvironmentVariable("ZALVALIO_SERVER_TIMEOUT_MS"), value) AndAlso value > 0 Then Return value
                Return 1500
            End Get
        End Property

        Private _TaskInfo As ServerTaskInfo
        Private _CommandInfo As ServerCommandInfo
        Private ReadOnly _ServerDataType As String

        Public Sub New()
            _ServerDataType = AppServer.AppServer.ServerDataType
        End Sub

        Public Property TaskInfo As ServerTaskInfo
            Get
                Return _TaskInfo
            End Get
            Set(value As ServerTaskInfo)
                _TaskInfo = value
            End Set
        End Property

        Public Property CommandInfo As ServerCommandInfo
            Get
                Return _CommandInfo
            End Get
            Set(value As ServerCommandInfo)
                _CommandInfo = value
            End Set
        End Property

        ''' <summary>Record layout family of the server ("QDBI").</summary>
        Public ReadOnly Property ServerDataType As String
            Get
                Return _ServerDataType
            End Get
        End Property

        ''' <summary>Sends a command for the given task.</summary>
        Public Sub SendCommand(ByVal taskInfo As ServerTaskInfo, ByVal commandInfo As ServerCommandInfo)
            _TaskInfo = taskInfo
            _CommandInfo = commandInfo
            Send(taskInfo, commandInfo)
        End Sub

        ''' <summary>Sends a command for the task that the command carries.</summary>
        Public Sub SendCommand(ByVal commandInfo As ServerCommandInfo)
            _CommandInfo = commandInfo
            Send(commandInfo.TaskInfo, commandInfo)
        End Sub

        Private Sub Send(ByVal taskInfo As ServerTaskInfo, ByVal commandInfo As ServerCommandInfo)
            Dim request As New AppServer.ServerRequest(taskInfo, commandInfo, _ServerDataType)
            Dim reply As AppServer.ServerReply = AppServer.AppServer.Execute(request)

            If reply Is Nothing Then
                ' No handler: the server stays silent and the wait ends in a timeout.
                MessageLoop.PostDelayed(TimeoutMilliseconds,
                    Sub()
                        Dim stcb As IServerTimerCallBack = TELTANORGlobal.ServerTimerCallBack
                        If stcb IsNot Nothing Then stcb.STCB_TimerTick(Me, TimeoutMilliseconds \ 1000)
                        Dim scb As ISocketCallBack = TELTANORGlobal.SocketCallBack
                        If scb IsNot Nothing Then scb.SCB_ServerTimeout(Me)
                    End Sub)
                Return
            End If

            For Each message As AppServer.ServerMessage In reply.Messages
                Dim m As AppServer.ServerMessage = message
                MessageLoop.Post(Sub() Deliver(m))
            Next
        End Sub

        Private Sub Deliver(ByVal message As AppServer.ServerMessage)
            Dim scb As ISocketCallBack = TELTANORGlobal.SocketCallBack
            If scb Is Nothing Then Return
            Dim MH As New MessageHeaderNET With {
                .strCmd = message.Cmd,
                .strOption = message.CmdOption,
                .strStatus = message.Status,
                .strRec_Size = message.RecordSize.ToString("0000"),
                .strNum_Recs = message.NumRecords.ToString("0000")}
            Dim status As ServerRequestStatus = ServerRequestStatus.NotSet
            Dim n As Integer
            If Integer.TryParse(message.Status, n) AndAlso [Enum].IsDefined(GetType(ServerRequestStatus), n) Then status = CType(n, ServerRequestStatus)
            scb.SCB_ProcessCommand(Me, MH, message.Info, status)
        End Sub

    End Class

End Namespace
