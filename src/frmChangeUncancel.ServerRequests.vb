' These form methods each send one fixed-format query to a server through the shared socket proxy,
' then block the UI thread while pumping messages until a reply comes back through callbacks.
' Every request follows the same order. It waits for any earlier request to finish by spinning on
' _IsProcessing, then claims the flag. It resets the socket callback's records with caching off
' and attaches ProcessDatabaseReturn and HandleTimeout. It then builds the task and command info,
' sends, and spins again until _IsProcessing drops. Reply data is handled by those callbacks
' through form fields rather than by the returned value, and GetEditPOType reads such a field
' after its wait.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports System.Data.SqlClient
Imports TELTANORSystem.GUI.Controls
Imports QSSNETPOReqLookup

Partial Public Class frmChangeUncancel
    Inherits System.Windows.Forms.Form

#Region "DELEGATES"
    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)

#End Region

#Region "Structures"
    ''' <summary>
    ''' Plain holder for a name, three address lines, city, state and zip, all stored as strings
    ''' with no checks applied.
    ''' </summary>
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

    ' finds vendor record for current district 
    Protected Friend Function VendorRecord() As String()
        ' ReturnVal is never assigned here, so the caller always receives Nothing; the lookup's
        ' effect comes through the callback handlers.
        Dim ReturnVal() As String = Nothing, crit As String = ""
        Try
            ' Eight spaces give the Mid statements room, since Mid replaces in place without
            ' changing length. District "05" and vendor "1234" yield "051234" followed by two
            ' spaces, and only the first six vendor characters are copied.
            crit = crit.PadRight(8)
            Mid(crit, 1, 2) = CurrentCO.District
            Mid(crit, 3, 6) = Me.txtVendor.Text
        Catch ex As Exception

        End Try
        ' stop process if not valid
        If Not IsNumeric(Mid(crit, 1, 2)) Then Return ReturnVal

        ' Waits for a prior request to finish. DoEvents keeps the window responsive and lets that
        ' request's callback run, so the flag can clear.
        While _IsProcessing
            Application.DoEvents()
        End While
        ' The closing wait loop ends only when other code sets _IsProcessing back to False, so a
        ' reply or timeout path must clear it or this call never returns.
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' A fresh VENDOR is put in place before sending, so data from an earlier lookup does not
        ' remain while this one runs.
        _Vendor = New VENDOR("Initialize")
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout

        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        ' send it
        With _SearchSocket
            .TaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")
            ' The 8-character key built above travels as the command's data, with the "N" flag
            ' that the code-list queries also use.
            .CommandInfo = New ServerCommandInfo(.TaskInfo, "50", "21", "00", "N", crit)

            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' set status
        DisplayStatus("Query sent waiting for server..")

        ' Blocks until the callback or timeout handler releases the flag.
        While _IsProcessing
            Application.DoEvents()
        End While
        Return ReturnVal
    End Function
    Private Function GetMessages() As String
        Dim ReturnVal As String = Nothing, crit As String = ""
        Dim GetCodesCommandInfo As ServerCommandInfo

        Try
            ' 24-character criteria. UserDiNo "7" becomes "07" in positions 1-2 and "PO" goes in
            ' 3-4, leaving 20 trailing spaces.
            crit = crit.PadRight(24)
            Mid(crit, 1, 2) = UserDiNo.Trim.PadLeft(2, "0"c)
            Mid(crit, 3, 2) = "PO"

        Catch ex As Exception

        End Try

        ' Same wait-then-claim sequence as the vendor lookup, so two queries never share _SCB at
        ' once.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' register the delegate to receive the callback from socket
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout

        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        ' send it
        With _SearchSocket
            .TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            ' This lookup and the next three differ only in criteria width and the second command
            ' code: "03" here, then "04", "02" and "01".
            GetCodesCommandInfo = New ServerCommandInfo(.TaskInfo, "13", "03", "00", "N", crit)

            .CommandInfo = GetCodesCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' set status
        DisplayStatus("Query sent waiting for server..")
        ' sit here and let the callback do it's stuff
        While _IsProcessing
            ' Whatever the server returns is consumed by ProcessDatabaseReturn while this loop
            ' spins.
            Application.DoEvents()
        End While
        Return ReturnVal
    End Function
    Private Function GetRoutingGroups() As String
        Dim ReturnVal As String = Nothing, crit As String = ""
        Dim GetCodesCommandInfo As ServerCommandInfo

        Try
            ' 38-character criteria with only the zero-padded district in positions 1-2; the rest
            ' stays blank.
            crit = crit.PadRight(38)
            Mid(crit, 1, 2) = UserDiNo.Trim.PadLeft(2, "0"c)

        Catch ex As Exception

        End Try

        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' register the delegate to receive the callback from socket
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout

        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        ' send it
        With _SearchSocket
            .TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            ' Same task as the message query, but command code "04".
            GetCodesCommandInfo = New ServerCommandInfo(.TaskInfo, "13", "04", "00", "N", crit)

            .CommandInfo = GetCodesCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' set status
        DisplayStatus("Query sent waiting for server..")
        ' sit here and let the callback do it's stuff
        While _IsProcessing
            Application.DoEvents()
        End While
        Return ReturnVal
    End Function

    Private Function GetCommodityCodes() As String
        Dim ReturnVal As String = Nothing, crit As String = ""
        Dim GetCodesCommandInfo As ServerCommandInfo

        Try
            ' 22-character criteria, district in positions 1-2 only.
            crit = crit.PadRight(22)
            Mid(crit, 1, 2) = UserDiNo.Trim.PadLeft(2, "0"c)

        Catch ex As Exception

        End Try

        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' register the delegate to receive the callback from socket
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout

        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        ' send it
        With _SearchSocket
            .TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            ' Command code "02" with the 22-character criteria.
            GetCodesCommandInfo = New ServerCommandInfo(.TaskInfo, "13", "02", "00", "N", crit)

            .CommandInfo = GetCodesCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' set status
        DisplayStatus("Query sent waiting for server..")
        ' sit here and let the callback do it's stuff
        While _IsProcessing
            Application.DoEvents()
        End While
        Return ReturnVal
    End Function

    Private Function GetShippingLocations() As String
        Dim ReturnVal As String = Nothing, crit As String = ""
        Dim GetCodesCommandInfo As ServerCommandInfo

        Try
            ' Same width and layout as the commodity query; only the command code below differs.
            crit = crit.PadRight(22)
            Mid(crit, 1, 2) = UserDiNo.Trim.PadLeft(2, "0"c)

        Catch ex As Exception

        End Try

        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' register the delegate to receive the callback from socket
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout

        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        ' send it
        With _SearchSocket
            .TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            ' Command code "01".
            GetCodesCommandInfo = New ServerCommandInfo(.TaskInfo, "13", "01", "00", "N", crit)

            .CommandInfo = GetCodesCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' set status
        DisplayStatus("Query sent waiting for server..")
        ' sit here and let the callback do it's stuff
        While _IsProcessing
            Application.DoEvents()
        End While
        Return ReturnVal
    End Function


    ''' <summary>
    ''' Unlike the other queries, the data sent is UserDiNo joined directly to "PXENCM" with no
    ''' padding, so its length follows UserDiNo.
    ''' </summary>
    Protected Friend Function GetEditPOType() As String()
        Dim ReturnVal() As String = Nothing
        ' Make call to server
        Dim SendData As String = UserDiNo & "PXENCM"

        ' sit here and see if a function call already is running
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' register the delegate to receive the callback from socket
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        ' send it
        With _SearchSocket
            .TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            ' Uses command "12"/"02" and passes "Y" in the flag position where the other queries
            ' pass "N".
            .CommandInfo = New ServerCommandInfo(.TaskInfo, "12", "02", "00", "Y", SendData)
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' set status
        DisplayStatus("Query sent waiting for server..")

        ' sit here and let the callback do it's stuff
        While _IsProcessing
            ' _USERSEC_PXENCM is expected to be filled by the callback before this loop exits,
            ' since the next line reads it.
            Application.DoEvents()
        End While

        ' Only sets _EditPOType to "Y". When POTypeRequired is False, any earlier value is left as
        ' it was rather than reset.
        If _USERSEC_PXENCM.POTypeRequired = True Then _EditPOType = "Y"

        ' ReturnVal is still Nothing here. Callers should read _EditPOType instead of the returned
        ' array.
        Return ReturnVal
    End Function

End Class
