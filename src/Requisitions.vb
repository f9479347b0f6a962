' Sends requisition records to a server through the shared socket proxy and blocks until the
' exchange finishes. Each send method waits for the global modGlobal._IsProcessing flag to clear
' and then claims it. It sets the shared callback object to return fresh, uncached records,
' attaches ProcessDatabaseReturn and HandleTimeout, and sets _intRecordCall. It then sends one
' command and pumps the message loop until a callback clears the flag again. HandleTimeout clears
' the flag on a server timeout, and remDatabaseEventHandles detaches the two handlers the send
' methods attach.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class Requisition
	Implements ICloneable

    Private Function SendRecordToUpdate(ByVal holdRec As String) As String
        Dim strResult As String = Nothing
        Dim strRecord As String = ""
        Dim cmdInfo As TELTANORDataStructures.ServerCommandInfo

        Try
            ' The caller's record goes out with 23 trailing spaces appended.
            strRecord = holdRec & "                       "
        Catch ex As Exception
        End Try

        ' This waits for any earlier server call to finish. DoEvents keeps UI and socket events
        ' running, so a callback can clear the flag.
        While modGlobal._IsProcessing
            Application.DoEvents()
        End While
        modGlobal._IsProcessing = True

        _MySocket = EntryPoint._MySocketProxy
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' AddHandler runs on every send, so these handlers must be removed after each exchange.
        ' Otherwise a later send adds a second subscription and each callback fires more than
        ' once.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' This send sets _intRecordCall to 2, while both commit methods set it to 3.
        _intRecordCall = 2
        cmdInfo = New TELTANORDataStructures.ServerCommandInfo(_MySocket.TaskInfo, "05", "04", "02", "Y", strRecord)
        With _MySocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' The method returns only after a callback, such as HandleTimeout, sets the flag back to
        ' False.
        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        Return strResult
    End Function

    Private Function CommitRecordToAdd() As String
        Dim strResult As String = Nothing
        Dim strRecord As String = ""
        Dim cmdInfo As TELTANORDataStructures.ServerCommandInfo

        Try
            ' The key is 10 characters: District in positions 1-2, Year in 3-4 and ReqNumber in
            ' 5-10. A Mid statement writes no more characters than its replacement holds, so
            ' District "07", Year "01" and ReqNumber "123" give "0701123   ".
            strRecord = strRecord.PadRight(10, " "c)
            Mid(strRecord, 1, 2) = District
            Mid(strRecord, 3, 2) = Year
            Mid(strRecord, 5, 6) = ReqNumber
        Catch ex As Exception
        End Try

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While
        modGlobal._IsProcessing = True

        _MySocket = EntryPoint._MySocketProxy
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        _intRecordCall = 3
        ' The add commit differs from the update commit only in its second command code, "06"
        ' instead of "04".
        cmdInfo = New TELTANORDataStructures.ServerCommandInfo(_MySocket.TaskInfo, "05", "06", "03", "Y", strRecord)
        With _MySocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        Return strResult
    End Function

    Private Function CommitRecordToUpdate() As String
        Dim strResult As String = Nothing
        Dim strRecord As String = ""
        Dim cmdInfo As TELTANORDataStructures.ServerCommandInfo

        Try
            strRecord = strRecord.PadRight(10, " "c)
            Mid(strRecord, 1, 2) = District
            Mid(strRecord, 3, 2) = Year
            Mid(strRecord, 5, 6) = ReqNumber
        Catch ex As Exception
        End Try

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While
        modGlobal._IsProcessing = True

        _MySocket = EntryPoint._MySocketProxy
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        _intRecordCall = 3
        cmdInfo = New TELTANORDataStructures.ServerCommandInfo(_MySocket.TaskInfo, "05", "04", "03", "Y", strRecord)
        With _MySocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        Return strResult
    End Function

    ''' <summary>
    ''' Each handler this class may have on _SCB is removed in its own Try, so a failure on one
    ''' removal does not skip the others.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetStoresInfo
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessLinkToStores
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        ' Clearing the flag ends the wait loop of whichever send method is blocked.
        modGlobal._IsProcessing = False

        Try
            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
    End Sub

End Class
