' Stands in for the framework's callback interfaces that the program registers with TELTANORGlobal
' (socket, XDS settings, server timer, client-server status), the terminator the framework calls to end
' the program, and the marker interface of master-file records.

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>Receives the messages of the application server (see TELTANORSocketProxy).</summary>
    Public Interface ISocketCallBack
        ''' <summary>One reply message: header plus its data (records, or the error text for status 04).</summary>
        Sub SCB_ProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ''' <summary>The server did not answer a command.</summary>
        Sub SCB_ServerTimeout(ByVal sender As Object)
    End Interface

    ''' <summary>Receives the answers of the settings and master-file service (XDS).</summary>
    Public Interface IXDSCallBack
        Sub XDS_CB_DoneGettingMF(ByVal sender As Object)
        Sub XDS_CB_DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET)
        Sub XDS_CB_DoneUpdatingSettings(ByVal sender As Object)
        Sub XDS_CB_MFStatus(ByVal sender As Object, ByVal currFileName As String)
        Sub XDS_CB_RequestSettingsStatus(ByVal sender As Object)
        Sub XDS_CB_BadSessionID(ByVal sender As Object)
    End Interface

    ''' <summary>Ticks of the server timer while a command is outstanding.</summary>
    Public Interface IServerTimerCallBack
        Sub STCB_TimerTick(ByVal sender As Object, ByVal secondsWaiting As Integer)
    End Interface

    ''' <summary>Changes of the client-server connection state.</summary>
    Public Interface IClientServerStatusCallBack
        Sub SSCB_StatusChanged(ByVal sender As Object, ByVal connected As Boolean, ByVal statusText As String)
    End Interface

    ''' <summary>The framework calls this to end the program.</summary>
    Public Interface ITerminator
        Sub TerminateApplication(ByVal sender As Object, ByVal reason As String)
    End Interface

    ''' <summary>Marker of a master-file record kept in the program's dictionaries.</summary>
    Public Interface IMasterfileRetriever
    End Interface

End Namespace
