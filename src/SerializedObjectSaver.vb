Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines

''' <summary>
''' The socket proxy and the search flag are Shared, so every instance uses the proxy from the most
''' recent constructor, and only one wait can be in progress at a time.
''' </summary>
Public Class SerializedObjectSaver
    Private Shared _socketProxy As TELTANORSocketProxy
    Private Shared _IsSearching As Boolean
    Private _returnString As String = Nothing
    Private _returnStringLength As Integer = 0


    Public Sub New(ByRef pSearchSocket As TELTANORSocketProxy)
        _socketProxy = pSearchSocket

        '-- set up _SCB variables to call a new stored method
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
    End Sub

    Public Function RetrieveSerializedObject(theKey As String, noOfBytes As Integer) As String
        Dim settings As New Databases.SYSCTL.D_SETTINGS()
        ' Cleared so a previous call's result is not carried over. VB string concatenation treats
        ' Nothing as empty, so the first "02" record starts the value.
        _returnString = Nothing
        _returnStringLength = noOfBytes

        Dim strevt As String = ""

        '-- set up _SCB variables to call a new stored method
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True

        settings.UserId = TELTANORClass.UserName
        settings.KeyUserId = TELTANORClass.UserName
        settings.KeyAppId = "QHRE"
        settings.KeyModId = "EPMAINT"
        settings.KeySection = theKey
        settings.KeyKey = theKey
        settings.SeAppId = "QHRE"
        settings.SeModId = "EPMAINT"
        settings.SeSection = theKey
        settings.SeUserId = TELTANORClass.UserName
        settings.Value = strevt

        ' The request carries the key fields with an empty Value, because strevt is still "" when
        ' it is assigned to settings.Value.
        strevt = settings.AsString(EntryPoint._MySocketProxy.ServerDataType)

        '-- specify the task info, specially the link
        '   that specifies the program and subtask to run
        _socketProxy.TaskInfo = New ServerTaskInfo("QHRE", "PROSET", "GENERAL")

        '-- construct this searching command
        Dim pCmd As New ServerCommandInfo(_socketProxy.TaskInfo, "08", "01", "01", "Y", strevt)
        ' The record size goes as a four-character field padded with "0". For example, a length of
        ' 37 is sent as "0037".
        pCmd.RecordSize = GetFixedLengthString(strevt.Length.ToString, 4, "0")

        ' Set before the handlers are attached and the command is sent, so a fast reply that
        ' clears it is not overwritten afterwards.
        _IsSearching = True
        '-- initiate the server process by connecting the notify handler with the special module level routine
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessRetrieve
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        '-- now begin the search here
        _socketProxy.SendCommand(pCmd)

        ' Keeps the UI message loop running until ProcessRetrieve or HandleTimeout clears the
        ' flag. No other exit exists.
        While _IsSearching
            '-- wait for the search to finish
            Application.DoEvents()
        End While
        '-- ok, we're done processing - reset the control variable
        RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessRetrieve
        ' Detached after the wait so later notifications no longer append to this instance's
        ' result.
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Return _returnString

    End Function

    Protected Friend Sub ProcessRetrieve(sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim numBytes As Integer

        Select Case MH.strStatus
            Case "01"
                _IsSearching = False

            Case "02"  ' another record sent
                ' The piece length is the record count times the record size. For example, 2
                ' records of 4000 take 8000 characters of strInfo.
                numBytes = CInt(MH.strNum_Recs) * CInt(MH.strRec_Size)

                Try
                    _returnString += strInfo.Substring(0, numBytes)
                Catch ex As Exception
                End Try

            Case "03"
                Try
                    ' Trims the joined records to the requested length. For example, 16000 joined
                    ' characters with noOfBytes 12000 give 12000. If the value is Nothing or
                    ' shorter, the exception is swallowed and the value stays as it is.
                    _returnString = _returnString.Substring(0, _returnStringLength)
                Catch ex As Exception
                End Try

                '-- turn it back off
                _IsSearching = False
            Case "04" 'EOF
                _IsSearching = False


        End Select
    End Sub
    Public Sub SaveSerializedObject(theKey As String, theString As String)
        ' Opens the save with an "01" command and attaches ProcessCommand before any pieces are
        ' sent.
        InitSocketConnection(theKey)

        Dim settings As New Databases.SYSCTL.D_SETTINGS()
        ' Pieces of 8000 characters keep each length inside the four-character RecordSize field.
        Dim theStringAry = SplitStringIntoFixedSizeStringArray(theString, 8000)

        If theStringAry Is Nothing Then Return
        If theStringAry.Length < 0 Then
            Return
        End If

        Dim strevt As String
        Dim pcmd As ServerCommandInfo

        '-- set up _SCB variables to call a new stored method
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True

        settings.UserId = TELTANORClass.UserName
        settings.KeyUserId = TELTANORClass.UserName
        settings.KeyAppId = "QHRE"
        settings.KeyModId = "EPMAINT"
        settings.KeySection = theKey
        settings.KeyKey = theKey
        settings.SeAppId = "QHRE"
        settings.SeModId = "EPMAINT"
        settings.SeSection = theKey
        settings.SeUserId = TELTANORClass.UserName
        settings.Value = theString

        '-- specify the task info, specially the link
        '   that specifies the program and subtask to run
        _socketProxy.TaskInfo = New ServerTaskInfo("QHRE", "PROSET", "GENERAL")
        strevt = Nothing

        '-- construct this searching command
        pcmd = New ServerCommandInfo(_socketProxy.TaskInfo, "08", "02", "02", "Y", strevt)

        For Each str As String In theStringAry
            strevt = str
            pcmd = New ServerCommandInfo(_socketProxy.TaskInfo, "08", "02", "02", "Y", strevt)
            pcmd.RecordSize = GetFixedLengthString(str.Length.ToString, 4, "0")
            _socketProxy.SendCommand(pcmd)
        Next

        ' The wait flag is raised only after all "02" pieces have been sent. The "03" command then
        ' closes the save.
        _IsSearching = True
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessCommand
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        strevt = ""
        '-- now begin the search here
        _socketProxy.SendCommand(New ServerCommandInfo(_socketProxy.TaskInfo, "08", "02", "03", "Y", strevt) With {.RecordSize = GetFixedLengthString(strevt.Length.ToString, 4, "0")})

        While _IsSearching
            '-- wait for the search to finish
            Application.DoEvents()
        End While
        RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCommand
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
    End Sub

    Private Sub InitSocketConnection(theKey As String)
        Dim settings As New Databases.SYSCTL.D_SETTINGS()
        Dim strevt As String
        Dim pcmd As ServerCommandInfo

        settings.UserId = TELTANORClass.UserName
        settings.KeyUserId = TELTANORClass.UserName
        settings.KeyAppId = "QHRE"
        settings.KeyModId = "EPMAINT"
        settings.KeySection = theKey
        settings.KeyKey = theKey
        settings.SeAppId = "QHRE"
        settings.SeModId = "EPMAINT"
        settings.SeSection = theKey
        settings.SeUserId = TELTANORClass.UserName
        settings.Value = ""

        '-- specify the task info, specially the link
        '   that specifies the program and subtask to run
        _socketProxy.TaskInfo = New ServerTaskInfo("QHRE", "PROSET", "GENERAL")

        _IsSearching = True
        '-- initiate the server process by connecting the notify handler with the special module level routine
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessCommand
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        strevt = settings.AsString(EntryPoint._MySocketProxy.ServerDataType)

        '-- construct this searching command
        pcmd = New ServerCommandInfo(_socketProxy.TaskInfo, "08", "02", "01", "Y", strevt)
        pcmd.RecordSize = GetFixedLengthString(strevt.Length.ToString, 4, "0")

        '-- now begin the search here
        _socketProxy.SendCommand(pcmd)

        While _IsSearching
            '-- wait for the opening reply
            Application.DoEvents()
        End While
        RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCommand
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
    End Sub

    ''' <summary>
    ''' Detaches itself on the first notification, so the next InitSocketConnection can attach it
    ''' again without a duplicate handler.
    ''' </summary>
    Protected Friend Shared Sub ProcessCommand(sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        '-- ok, we're done processing - reset the control variable
        RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCommand
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        '-- turn searching off
        _IsSearching = False
        '-- if we abort the search then we need to reset this variable
        _IsProcessing = False
    End Sub

    ''' <summary>
    ''' Shared by both the save and the retrieve, and it ends either wait.
    ''' </summary>
    Private Shared Sub HandleTimeout(sender As Object)
        '-- turn searching off
        _IsSearching = False
        '-- if we abort the search then we need to reset this variable
        _IsProcessing = False
        '-- update the status bar on Mainform
        SetFormDisplayStatus(_mainForm, "Server timed out")
    End Sub
End Class
