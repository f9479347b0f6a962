Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

Partial Public Class frmChangeHeader
    Inherits System.Windows.Forms.Form

#Region "Structures"

    Friend Structure AdditionalAddress
        Public Name As String
        Public Address1 As String
        Public Address2 As String
        Public Address3 As String
        Public City As String
        Public State As String
        Public Zip As String
    End Structure

#End Region

#Region "Delegates"

    ' ReSharper disable InconsistentNaming
    Private Delegate Sub UpdateVendorTextDelegate(VendorNumber As String, VendorAddressNumber As String)
    Private Delegate Sub UpdateAcctClassClipText(clipText As String)
    ' ReSharper restore InconsistentNaming

#End Region

#Region "Objects"

#End Region

    ''' <summary>
    ''' Builds an eight-character district and vendor key, sends it to the GLD task and blocks,
    ''' pumping messages, until _IsProcessing is cleared.
    ''' </summary>
    Protected Friend Function VendorRecord() As String()
        Dim array As String() = Nothing
        Dim strSqlWhere As String = ""
        ' If CurrentCO is Nothing, the exception is swallowed and the key stays eight spaces, so
        ' the district check below rejects it.
        Try
            strSqlWhere = strSqlWhere.PadRight(8, Convert.ToChar(" "))
            Mid(strSqlWhere, 1, 2) = CurrentCO.District
            ' Mid assignment never changes the string's length. It overwrites at most six
            ' characters and leaves the rest as spaces. District "07" with vendor "12345" gives
            ' "0712345 ", while a seven-character vendor loses its last character.
            Mid(strSqlWhere, 3, 6) = txtVendor.Text

        Catch ex As Exception
        End Try
        ' Only the two district characters are tested. A blank or non-numeric district returns
        ' Nothing before any wait, flag change or request, so _IsProcessing is left untouched.
        If Not IsNumeric(Mid(strSqlWhere, 1, 2)) Then
            Return array
        End If
        ' Waits for an earlier request on this form to finish before claiming the flag. DoEvents
        ' keeps messages pumping, so a second call can start meanwhile and will wait here too.
        Do While _IsProcessing
            Application.DoEvents()
        Loop
        ' Set before sending so the loop after SendCommand blocks. This method never clears the
        ' flag, so that loop ends only when code outside it does.
        _IsProcessing = True


        '*
        '* Set the Socket.Caching property to false and turn off play for now..
        '*
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' _Vendor is replaced before the request, so the record from an earlier vendor is not
        ' carried into this one.
        _Vendor = New GLDSYS.VENDOR("Initialize")

        '*
        '* Add the Callback Delegate for the Socket's ProcessCommand 
        '*
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        '*
        '* Create a ServerCommandInfo structure and send the query to the server using the FilesVND Socket proxy..
        '*
        DisplayStatus("Sending query to server..")
        ' _SearchSocket is Shared, so every instance of this form sees the proxy last assigned
        ' here.
        _SearchSocket = _MySocketProxy
        ' TaskInfo must be set before pCmdInfo is built, because the command is constructed from
        ' _SearchSocket.TaskInfo.
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLD", "GENERAL")

        Dim pCmdInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "50", "21", "00", "N", strSqlWhere)
        With _SearchSocket
            .CommandInfo = pCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        '*
        '* Wait for the response from the PxgVndsListBox socket - .. meanwhile do event..
        '*
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return array
    End Function

    ''' <summary>
    ''' Sends a district and "PO" key to the GLPXCM task and blocks until _IsProcessing is cleared.
    ''' </summary>
    Private Function GetMessages() As String
        Dim xResults As String = Nothing
        Dim strSQLSelect As String = ""

        Try
            ' Fixed 24-character key with the district in 1-2, "PO" in 3-4 and spaces after, e.g.
            ' "07PO" followed by 20 spaces.
            strSQLSelect = strSQLSelect.PadRight(24, Convert.ToChar(" "))
            ' Zero-padded to two digits, so "7" becomes "07". A longer value keeps only its first
            ' two characters. A Nothing UserDiNo throws in Trim, is swallowed, and the all-space
            ' key is still sent, since no district check follows.
            Mid(strSQLSelect, 1, 2) = UserDiNo.Trim.PadLeft(2, "0"c)
            Mid(strSQLSelect, 3, 2) = "PO"

        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop
        _IsProcessing = True

        '*
        '* Set the Socket.Caching property to false and turn off play for now..
        '*
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False

        '*
        '* Add the Callback Delegate for the Socket's ProcessCommand 
        '*
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        '*
        '* Create a ServerCommandInfo structure and send the query to the server using the FilesVND Socket proxy..
        '*
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim pCmdInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "13", "03", "00", "N", strSQLSelect)
        With _SearchSocket
            .CommandInfo = pCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        '*
        '* Wait for the response from the PxgVndsListBox socket - .. meanwhile do event..
        '*
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return xResults
    End Function

    Private Function GetRoutingGroups() As String
        Dim xResults As String = Nothing
        Dim strSQLSelect As String = ""

        Try
            ' 38-character key with only the district filled in, e.g. "07" followed by 36 spaces.
            strSQLSelect = strSQLSelect.PadRight(38, Convert.ToChar(" "))
            Mid(strSQLSelect, 1, 2) = UserDiNo.Trim.PadLeft(2, "0"c)

        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop
        _IsProcessing = True

        '*
        '* Set the Socket.Caching property to false and turn off play for now..
        '*
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False

        '*
        '* Add the Callback Delegate for the Socket's ProcessCommand 
        '*
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        '*
        '* Create a ServerCommandInfo structure and send the query to the server using the FilesVND Socket proxy..
        '*
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim pCmdInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "13", "04", "00", "N", strSQLSelect)
        With _SearchSocket
            .CommandInfo = pCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        '*
        '* Wait for the response from the PxgVndsListBox socket - .. meanwhile do event..
        '*
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return xResults
    End Function

    Private Function GetCommodityCodes() As String
        Dim xResults As String = Nothing
        Dim strSQLSelect As String = ""

        Try
            ' 22-character key with the district in 1-2 and spaces after. GetShippingLocations
            ' builds the same key and differs only in the command code.
            strSQLSelect = strSQLSelect.PadRight(22, Convert.ToChar(" "))
            Mid(strSQLSelect, 1, 2) = UserDiNo.Trim.PadLeft(2, "0"c)

        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop
        _IsProcessing = True

        '*
        '* Set the Socket.Caching property to false and turn off play for now..
        '*
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False

        '*
        '* Add the Callback Delegate for the Socket's ProcessCommand 
        '*
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        '*
        '* Create a ServerCommandInfo structure and send the query to the server using the FilesVND Socket proxy..
        '*
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim pCmdInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "13", "02", "00", "N", strSQLSelect)
        With _SearchSocket
            .CommandInfo = pCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        '*
        '* Wait for the response from the PxgVndsListBox socket - .. meanwhile do event..
        '*
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return xResults
    End Function

    Private Function GetShippingLocations() As String
        Dim xResults As String = Nothing
        Dim strSQLSelect As String = ""

        Try
            strSQLSelect = strSQLSelect.PadRight(22, Convert.ToChar(" "))
            Mid(strSQLSelect, 1, 2) = UserDiNo.Trim.PadLeft(2, "0"c)

        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop
        _IsProcessing = True

        '*
        '* Set the Socket.Caching property to false and turn off play for now..
        '*
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False

        '*
        '* Add the Callback Delegate for the Socket's ProcessCommand 
        '*
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        '*
        '* Create a ServerCommandInfo structure and send the query to the server using the FilesVND Socket proxy..
        '*
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim pCmdInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "13", "01", "00", "N", strSQLSelect)
        With _SearchSocket
            .CommandInfo = pCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        '*
        '* Wait for the response from the PxgVndsListBox socket - .. meanwhile do event..
        '*
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return xResults
    End Function

    ''' <summary>
    ''' Requests the district's PXENCM record by exact key and then updates _EditPOType from
    ''' _USERSEC_PXENCM.
    ''' </summary>
    Protected Friend Function GetEditPOType() As String()
        Dim xResults As String() = Nothing

        '* get the PO reason code file..
        Dim pStrKey As String = UserDiNo & "PXENCM"
        Do While _IsProcessing
            Application.DoEvents()
        Loop
        _IsProcessing = True

        '*
        '* Set the Socket.Caching property to false and turn off play for now..
        '*
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False

        '*
        '* Add the Callback Delegate for the Socket's ProcessCommand 
        '*
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        '*
        '* Create a ServerCommandInfo structure and send the query to the server using the FilesVND Socket proxy..
        '*
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim pCmdInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_MySocketProxy.TaskInfo, "12", "02", "00", "Y", pStrKey)
        With _SearchSocket
            .CommandInfo = pCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        '*
        '* Wait for the response from the PxgVndsListBox socket - .. meanwhile do event..
        '*
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        ' Only ever sets "Y". Nothing here resets _EditPOType, so a "Y" from an earlier call
        ' remains even when the flag is now false.
        If _USERSEC_PXENCM.POTypeRequired Then
            _EditPOType = "Y"
        End If

        Return xResults
    End Function

End Class
