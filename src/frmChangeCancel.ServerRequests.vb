' Sends lookup queries to a server through a shared socket proxy and blocks until each one
' finishes. Every request method follows the same steps: build a fixed-width key, spin with
' Application.DoEvents until the shared _IsProcessing flag is False, set it True, and prepare
' EntryPoint._SCB. It then attaches ProcessDatabaseReturn and HandleTimeout to the notifications
' of _SCB, sends a ServerCommandInfo through EntryPoint._MySocketProxy, and spins again until the
' flag is cleared. None of these methods clears _IsProcessing itself, so each one returns only
' after another routine does. Every method returns Nothing, and GetEditPOType reads its answer
' from _USERSEC_PXENCM once the wait ends.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports ZalvaLio.MySocketCallBack
Imports TELTANORSystem.TELTANORNetBase.TELTANORControls
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORTypes
Partial Public Class frmChangeCancel
    Inherits System.Windows.Forms.Form

    'Form Scoped Variables

    'Socket Proxy

    'Local Scope

    Friend Structure AdditionalAddress
        ''' <summary>
        ''' Seven string fields that hold one name-and-address block.
        ''' </summary>
        Public Name As String
        Public Address1 As String
        Public Address2 As String
        Public Address3 As String
        Public City As String
        Public State As String
        Public Zip As String
    End Structure

    ''' <summary>
    ''' A delegate type for a method that takes one string; passed to Control.Invoke, it lets
    ''' another thread hand text to the form's thread.
    ''' </summary>
    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)

    ''' <summary>
    ''' A delegate type carrying a vendor number and a vendor address number as two separate
    ''' strings.
    ''' </summary>
    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)

    '
    '**************************************************************
    'Notes: read vendor database vendor record
    '***************************************************************
    Protected Friend Function VendorRecord() As String()

        Dim word2() As String = Nothing
        Dim VendorString As String = ""

        Try
            ' Builds an 8-character key: the district in characters 1-2 and txtVendor.Text in
            ' characters 3-8. The Mid statement never lengthens the string, so district "07" and
            ' vendor "1234" give "071234  ", and a longer vendor entry is cut to 6 characters.
            VendorString = VendorString.PadRight(8, " ")
            Mid$(VendorString, 1, 2) = CurrentCO.District
            Mid$(VendorString, 3, 6) = txtVendor.Text
        Catch e As Exception
        End Try

        ' An exception in the Try block is swallowed and can leave the key unfinished. This check
        ' on the first two characters is therefore what stops a query from going out with a bad
        ' district.
        If IsNumeric(Mid(VendorString, 1, 2)) = False Then
            Return word2
        End If

        ' Waits for any earlier request to finish, so only one query at a time uses the shared
        ' socket proxy and _SCB. DoEvents keeps the UI responsive and lets other events run during
        ' the wait.
        While _IsProcessing
            Application.DoEvents()
        End While
        ' Claims the shared flag before touching _SCB or the socket; the second wait loop below
        ' depends on it being True.
        _IsProcessing = True

        'create vendor object
        EntryPoint._SCB.Caching = CACHING_MODE.NO_CACHING
        ' Each request turns caching off and resets the records on _SCB before sending, so results
        ' left from an earlier query are not reused.
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' Creates a new _Vendor object before the query is sent.
        _Vendor = New GLDSYS.VENDOR("Initialize")

        'register the delegate
        DisplayStatus("Registering Callback Delegate..")
        ' The handlers are attached again on every call to this method.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")
        ' _SearchSocket is the same shared proxy object, so TaskInfo and CommandInfo set here
        ' replace the values left by any earlier request.
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")
        ' VendorString, the 8-character key built above, is the last argument of the command.
        _SearchSocket.CommandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "50", "21", "00", "N", VendorString)
        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)
        DisplayStatus("Query sent waiting for server..")

        ' Blocks until _IsProcessing goes False; nothing in this method clears it.
        While _IsProcessing
            Application.DoEvents()
        End While

        ' word2 is never assigned after its declaration, so callers get Nothing on both the early
        ' return and this one.
        Return word2
    End Function


    Private Function GetMessages() As String

        'context variables
        Dim Keystring As String = ""

        Try
            ' 24-character key: characters 1-2 hold UserDiNo zero-padded to two digits (for
            ' example " 7" becomes "07"), characters 3-4 hold "PO", and the rest stay blank.
            Keystring = Keystring.PadRight(24, " ")
            Mid(Keystring, 1, 2) = UserDiNo.Trim.PadLeft(2, "0")
            Mid(Keystring, 3, 2) = "PO"
        Catch ex As Exception
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        ' The same claim, send and wait sequence as VendorRecord; only the task name, command
        ' codes and key differ.
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False


        'register the delegate
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        _SearchSocket.CommandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "03", "00", "N", Keystring)


        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)


        DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            Application.DoEvents()
        End While

        ' Returns Nothing; the return value carries no data from the query.
        Return Nothing
    End Function

    Private Function GetRoutingGroups() As String
        'context variables
        Dim Keystring As String = ""

        Try
            ' 38-character key with only the zero-padded district in characters 1-2; the other 36
            ' characters stay blank.
            Keystring = Keystring.PadRight(38, " ")
            Mid(Keystring, 1, 2) = UserDiNo.Trim.PadLeft(2, "0")
        Catch ex As Exception
        End Try


        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False


        'register the delegate
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        ' Uses the GLPXCM task like GetMessages, with the second command code set to "04".
        _SearchSocket.CommandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "04", "00", "N", Keystring)


        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)


        DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            Application.DoEvents()
        End While

        Return Nothing
    End Function

    Private Function GetCommodityCodes() As String
        'context variables
        Dim Keystring As String = ""

        Try
            ' 22-character key holding only the zero-padded district, the same layout as
            ' GetShippingLocations; the two methods differ only in the second command code.
            Keystring = Keystring.PadRight(22, " ")
            Mid(Keystring, 1, 2) = UserDiNo.Trim.PadLeft(2, "0")
        Catch ex As Exception
        End Try


        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False


        'register the delegate
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        _SearchSocket.CommandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "02", "00", "N", Keystring)


        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)


        DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            Application.DoEvents()
        End While

        Return Nothing
    End Function

    Private Function GetShippingLocations() As String

        'context variables
        Dim Keystring As String = ""

        Try
            ' 22-character key with the zero-padded district in characters 1-2.
            Keystring = Keystring.PadRight(22, " ")
            Mid(Keystring, 1, 2) = UserDiNo.Trim.PadLeft(2, "0")
        Catch ex As Exception
        End Try


        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False


        'register the delegate
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        _SearchSocket.CommandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "01", "00", "N", Keystring)


        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)


        DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            Application.DoEvents()
        End While

        Return Nothing
    End Function

    Protected Friend Function GetEditPOType() As String()

        ' Unlike the other keys, this one is neither padded nor trimmed. UserDiNo is used exactly
        ' as stored, so " 7" gives " 7PXENCM" rather than "07PXENCM".
        Dim Keystring As String = UserDiNo & "PXENCM"

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False


        'register the delegate
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        ' EntryPoint._MySocketProxy.TaskInfo is the same object assigned through _SearchSocket
        ' just above. This is the only request in this code that passes "Y" instead of "N" in that
        ' argument.
        _SearchSocket.CommandInfo = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "12", "02", "00", "Y", Keystring)
        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)

        DisplayStatus("Query sent waiting for server..")

        While _IsProcessing
            Application.DoEvents()
        End While

        ' Read only after the wait loop ends, so it depends on _USERSEC_PXENCM having been updated
        ' by then. When POTypeRequired is False, _EditPOType keeps whatever value it already had.
        If _USERSEC_PXENCM.POTypeRequired = True Then
            _EditPOType = "Y"

        End If

        ' Returns Nothing; the result is passed back through _EditPOType.
        Return Nothing
    End Function
End Class
