' Fetches lookup data for the inspection form from a remote server by sending fixed-width text
' records through the shared socket proxy and callback object in EntryPoint. Each request method
' builds its record with Mid$ assignments at set columns. It waits on the form-wide _IsProcessing
' flag with Application.DoEvents until any earlier request has finished, then claims the flag,
' resets the callback object, subscribes ProcessDatabaseReturn and HandleTimeout, and sends a task
' and command code pair. A second DoEvents loop blocks until the flag goes False again;
' HandleTimeout clears it on timeout. Results are read afterwards from form state such as
' _browseMessages and _USERSEC_PXENCM.
Imports System.Data.SqlClient
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports QSSPOReqLookup.ReceivingDataHelpers
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.Core
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Detaches both server callbacks from the shared callback object and ignores any exception.
    ''' Detaching keeps a later request from running ProcessDatabaseReturn again for an earlier
    ''' subscription.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the callback object reports a server timeout. Each RemoveHandler sits in its own
    ''' Try so that a failure on the first still lets the second run, and a failure closing the
    ''' progress display cannot stop the status update.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try
        ' Clearing the flag releases the second DoEvents loop in whichever request method is
        ' waiting; without it that method would spin forever after a timeout.
        _IsProcessing = False
        DisplayStatus("Server timed out")
        Try
            TELTANORGlobal.CloseProgress()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Gets the vendor record for the requisition/po.
    ''' </summary>
    Protected Friend Function VendorRecord() As String()
        Dim ar() As String = Nothing
        Dim sSendString As String = ""
        Try
            ' Builds an 8-character record: columns 1-2 hold the district and 3-8 hold the vendor
            ' box text. Mid$ replaces in place without changing the length and cuts longer input
            ' to the field width, so district "07" with vendor "123456789" gives "07123456".
            sSendString = sSendString.PadRight(8)
            If Me.Mode = DATA_FORM_MODE.READ_ONLY_FORM Then
                Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo
            Else
                Mid$(sSendString, 1, 2) = CurrentReq.District
            End If
            Mid$(sSendString, 3, 6) = Me.txtVendor.Text
        Catch ex As Exception

        End Try

        With Me
            ' If the district columns are not numeric, for example still "  " because an exception
            ' skipped the assignments, the function returns Nothing before it touches the flag or
            ' subscribes any handler.
            If Not IsNumeric(Mid$(sSendString, 1, 2)) Then
                Exit Function
            End If

            ' Waits for any request still in progress. DoEvents keeps pumping window messages, so
            ' the UI stays live and other event handlers can run during the wait.
            Do While _IsProcessing
                Application.DoEvents()
            Loop

            ' Claims the shared flag before wiring the callbacks, so a second request started from
            ' a DoEvents-driven event waits in its own first loop.
            _IsProcessing = True

            ' Disables caching and clears records left by the previous reply before the new query,
            ' so the handler sees only this reply's data.
            EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            EntryPoint._SCB.ResetRecords()
            EntryPoint._SCB.SuppressStatus = False

            ' Replaces _Vendor with a freshly initialised record before the query, so a vendor
            ' from an earlier lookup does not survive a failed or empty reply.
            _Vendor = New VENDOR("Initialize")

            DisplayStatus("Registering Callback Delegate..")
            ' Each call adds one subscription. It must be removed, by HandleTimeout or
            ' remDatabaseEventHandles, before the next request, or the handler runs once per extra
            ' subscription.
            AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
            DisplayStatus("Sending query to server..")

            _SearchSocket = EntryPoint._MySocketProxy
            _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")
            ' This request uses task "GLD"/"GLD" with command codes "50","21","00" and flag "N".
            ' The other requests in this partial class use task "GLPXCM".
            Dim sci As New ServerCommandInfo(_SearchSocket.TaskInfo, "50", "21", "00", "N", sSendString)
            With _SearchSocket
                .CommandInfo = sci
                .SendCommand(.TaskInfo, .CommandInfo)
            End With

            DisplayStatus("Query sent waiting for server..")

            ' Blocks until _IsProcessing turns False, which ends this request; the function then
            ' returns Nothing.
            Do While _IsProcessing
                Application.DoEvents()
            Loop

            Return ar
        End With
    End Function

    Private Function CheckForNotes() As String
        Dim ar As String = Nothing
        Dim sSendString As String = ""
        Try
            ' Builds an 84-character record. Columns 1-2 hold the district and 3-4 the year,
            ' followed by three 24-column key groups at 5, 29 and 53, each a 4-character tag and a
            ' 20-character number slot. Columns 77-84 stay blank.
            sSendString = sSendString.PadRight(84, " ")
            If Me.Mode = DATA_FORM_MODE.READ_ONLY_FORM Then
                Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo
                Mid$(sSendString, 3, 2) = TELTANORClass.UserYear
            Else
                ' Outside read-only mode the district and year are parsed to integers and
                ' formatted to width 2 with "0". A failed TryParse leaves temp at 0. Unlike
                ' VendorRecord, this method has no numeric check and always sends.
                Dim temp As Integer
                Integer.TryParse(CurrentReq.District, temp)
                Mid$(sSendString, 1, 2) = CoreRoutines.GetFixedLengthString(temp, 2, "0", False)
                Integer.TryParse(CurrentReq.Year, temp)
                Mid$(sSendString, 3, 2) = CoreRoutines.GetFixedLengthString(temp, 2, "0", False)
            End If
            Mid$(sSendString, 5, 4) = "PO  "
            ' PadLeft only widens to at least 6 characters, so PO "1234" becomes "001234". That
            ' fills the first 6 of the 20 slot columns and leaves the rest as spaces.
            Mid$(sSendString, 9, 20) = CurrentReq.PONumber.PadLeft(6, "0")
            Mid$(sSendString, 29, 4) = "RQ  "
            Mid$(sSendString, 33, 20) = CurrentReq.ReqNumber.PadLeft(6, "0")
            Mid$(sSendString, 53, 4) = "PM  "
            ' The "PM" slot carries the PO number again rather than a separate value.
            Mid$(sSendString, 57, 20) = CurrentReq.PONumber.PadLeft(6, "0")
        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim sci As New ServerCommandInfo(_SearchSocket.TaskInfo, "06", "01", "00", "N", sSendString)
        With _SearchSocket
            .CommandInfo = sci
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return ar
    End Function

    Private Function GetPOQuickViewData() As String
        ' Skips the server trip when the same PO and requisition were requested last time. It
        ' returns "" and leaves _booPOQuickViewHasData and the earlier quick-view data unchanged.
        If _LastPOQuickViewPONum = CurrentReq.PONumber AndAlso _LastPOQuickViewReqNum = CurrentReq.ReqNumber Then
            Return ""
        End If
        ' Resets the has-data flag before a new query, so a reply with no rows leaves it False.
        _booPOQuickViewHasData = False
        Dim ar As String = Nothing

        Dim sSendString As String = ""
        Try
            sSendString = sSendString.PadRight(84, " ")
            Mid$(sSendString, 1, 2) = CurrentReq.District
            Mid$(sSendString, 3, 4) = CurrentReq.Year
            ' The requisition and PO numbers are trimmed and left-padded to exactly 10 digits, so
            ' "42" becomes "0000000042".
            Mid$(sSendString, 5, 10) = CurrentReq.ReqNumber.Trim().PadLeft(10, "0")
            Mid$(sSendString, 15, 10) = CurrentReq.PONumber.Trim().PadLeft(10, "0")
            ' The last-requested keys are stored only after all Mid$ assignments succeed. If one
            ' throws, the keys stay old and the next call retries the query.
            _LastPOQuickViewPONum = CurrentReq.PONumber
            _LastPOQuickViewReqNum = CurrentReq.ReqNumber
        Catch ex As Exception

        End Try

        With Me
            Do While _IsProcessing
                Application.DoEvents()
            Loop

            EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            EntryPoint._SCB.ResetRecords()
            EntryPoint._SCB.SuppressStatus = False

            _IsProcessing = True

            DisplayStatus("Registering Callback Delegate..")
            AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
            DisplayStatus("Sending query to server..")

            _SearchSocket = EntryPoint._MySocketProxy
            _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            Dim sci As New ServerCommandInfo(_SearchSocket.TaskInfo, "05", "02", "00", "N", sSendString)
            With _SearchSocket
                .CommandInfo = sci
                .SendCommand(.TaskInfo, .CommandInfo)
            End With

            DisplayStatus("Query sent waiting for server..")

            Do While _IsProcessing
                Application.DoEvents()
            Loop

            Return ar
        End With
    End Function

    Private Function GetMessages() As String
        Dim ar As String = Nothing
        Dim sSendString As String = ""

        Try
            ' Builds a 24-character record with the district in columns 1-2 and "PO" in columns
            ' 3-4. Read-only mode uses the user's district. Otherwise the owner's layout mode
            ' picks either the district selected on the main form or the user's district. This
            ' requires Owner to be a frmMain.
            sSendString = sSendString.PadRight(24, " ")
            If Me.Mode = DATA_FORM_MODE.READ_ONLY_FORM Then
                Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo.Trim().PadLeft(2, "0")
            Else
                If DirectCast(Me.Owner, frmMain).MainMode = frmMain.LayoutMode.Requisition Then
                    Try
                        ' A selected district that is not numeric, such as a blank one, or any
                        ' exception while reading it, returns Nothing before the flag is claimed
                        ' or a request is sent.
                        If Not IsNumeric(DirectCast(Me.Owner, frmMain).ReqSelectedDist.Trim()) Then
                            Return ar
                        End If
                    Catch ex As Exception
                        Return ar
                    End Try
                    ' A single-digit district is zero-padded, so "7" becomes "07".
                    Mid$(sSendString, 1, 2) = DirectCast(Me.Owner, frmMain).ReqSelectedDist.Trim().PadLeft(2, "0")
                Else
                    Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo.Trim().PadLeft(2, "0")
                End If
            End If
            Mid$(sSendString, 3, 2) = "PO"
        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim sci As New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "03", "00", "N", sSendString)
        With _SearchSocket
            .CommandInfo = sci
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        Do While _IsProcessing
            Application.DoEvents()
        Loop
        Try
            ' Sorts the message list filled during the reply. Exceptions from the sort are
            ' ignored, so the list keeps its unsorted order or stays Nothing.
            Array.Sort(_browseMessages)
        Catch ex As Exception

        End Try

        Return ar
    End Function

    Private Function GetRoutingGroups() As String
        Dim ar As String = Nothing

        Dim sSendString As String = ""
        Try
            ' Builds a 38-character record with only the district in columns 1-2, chosen the same
            ' way as in GetMessages. There is no numeric check, so a blank district is still sent.
            sSendString = sSendString.PadRight(38, " ")
            If Me.Mode = DATA_FORM_MODE.READ_ONLY_FORM Then
                Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo.Trim().PadLeft(2, "0")
            Else
                If DirectCast(Me.Owner, frmMain).MainMode = frmMain.LayoutMode.Requisition Then
                    Mid$(sSendString, 1, 2) = DirectCast(Me.Owner, frmMain).ReqSelectedDist.Trim().PadLeft(2, "0")
                Else
                    Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo.Trim().PadLeft(2, "0")
                End If
            End If
        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Uses command codes "13","04". GetMessages, GetWarehouses, GetCommodityCodes and
        ' GetShippingLocations share command "13" and differ only in the second code.
        Dim sci As New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "04", "00", "N", sSendString)
        With _SearchSocket
            .CommandInfo = sci
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return ar
    End Function

    Private Function GetWarehouses() As String
        Dim ar As String = Nothing

        Dim sSendString As String = ""
        Try
            ' Builds a 27-character record with a three-digit district in columns 1-3, so "7"
            ' becomes "007". Columns 4-7 hold the year as returned by modGlobal.getFullYear, taken
            ' from the main form's selected fiscal year or the user's year depending on mode.
            sSendString = sSendString.PadRight(27, " ")
            If Me.Mode = DATA_FORM_MODE.READ_ONLY_FORM Then
                Mid$(sSendString, 1, 3) = TELTANORClass.UserDiNo.Trim().PadLeft(3, "0")
                Mid$(sSendString, 4, 4) = modGlobal.getFullYear(TELTANORClass.UserYear)
            Else
                If DirectCast(Me.Owner, frmMain).MainMode = frmMain.LayoutMode.Requisition Then
                    Mid$(sSendString, 1, 3) = DirectCast(Me.Owner, frmMain).ReqSelectedDist.Trim().PadLeft(3, "0")
                    Mid$(sSendString, 4, 4) = modGlobal.getFullYear(DirectCast(Me.Owner, frmMain).ReqSelectedFY)
                Else
                    Mid$(sSendString, 1, 3) = TELTANORClass.UserDiNo.Trim().PadLeft(3, "0")
                    Mid$(sSendString, 4, 4) = modGlobal.getFullYear(TELTANORClass.UserYear)
                End If
            End If
        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim sci As New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "07", "00", "N", sSendString)
        With _SearchSocket
            .CommandInfo = sci
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return ar
    End Function

    Private Function GetCommodityCodes() As String
        Dim ar As String = Nothing

        Dim sSendString As String = ""
        Try
            ' Builds a 22-character record with only the zero-padded two-digit district in columns
            ' 1-2, using the same district choice as GetMessages but without its numeric check.
            sSendString = sSendString.PadRight(22, " ")
            If Me.Mode = DATA_FORM_MODE.READ_ONLY_FORM Then
                Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo.Trim().PadLeft(2, "0")
            Else
                If DirectCast(Me.Owner, frmMain).MainMode = frmMain.LayoutMode.Requisition Then
                    Mid$(sSendString, 1, 2) = DirectCast(Me.Owner, frmMain).ReqSelectedDist.Trim().PadLeft(2, "0")
                Else
                    Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo.Trim().PadLeft(2, "0")
                End If
            End If
        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim sci As New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "02", "00", "N", sSendString)
        With _SearchSocket
            .CommandInfo = sci
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return ar
    End Function

    Private Function GetShippingLocations() As String
        Dim ar As String = Nothing

        Dim sSendString As String = ""
        Try
            ' Uses the same 22-character district-only layout as GetCommodityCodes; only the
            ' command codes "13","01" differ.
            sSendString = sSendString.PadRight(22, " ")
            If Me.Mode = DATA_FORM_MODE.READ_ONLY_FORM Then
                Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo.Trim().PadLeft(2, "0")
            Else
                If DirectCast(Me.Owner, frmMain).MainMode = frmMain.LayoutMode.Requisition Then
                    Mid$(sSendString, 1, 2) = DirectCast(Me.Owner, frmMain).ReqSelectedDist.Trim().PadLeft(2, "0")
                Else
                    Mid$(sSendString, 1, 2) = TELTANORClass.UserDiNo.Trim().PadLeft(2, "0")
                End If
            End If
        Catch ex As Exception

        End Try

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim sci As New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "01", "00", "N", sSendString)
        With _SearchSocket
            .CommandInfo = sci
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        Return ar
    End Function

    Protected Friend Function GetEditPOType() As String()
        Dim ar() As String = Nothing

        Dim sSendString As String
        ' This record is not fixed-width. The district is concatenated directly with "PXENCM", so
        ' "07" gives "07PXENCM" and "7" gives "7PXENCM". A DirectCast failure here is not caught.
        If Me.Mode = DATA_FORM_MODE.READ_ONLY_FORM Then
            sSendString = TELTANORClass.UserDiNo & "PXENCM"
        Else
            If DirectCast(Me.Owner, frmMain).MainMode = frmMain.LayoutMode.Requisition Then
                sSendString = DirectCast(Me.Owner, frmMain).ReqSelectedDist & "PXENCM"
            Else
                sSendString = TELTANORClass.UserDiNo & "PXENCM"
            End If
        End If

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' The command info reads TaskInfo from EntryPoint._MySocketProxy, which is the object just
        ' assigned to _SearchSocket, so it carries the "GLPXCM" task set above. This request sends
        ' flag "Y" where the others send "N".
        Dim sci As New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "12", "02", "00", "Y", sSendString)
        With _SearchSocket
            .CommandInfo = sci
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        Do While _IsProcessing
            Application.DoEvents()
        Loop

        ' After the reply, _EditPOType is set to "Y" only when POTypeRequired is true. Otherwise
        ' its previous value stays, and the function itself returns Nothing.
        If _USERSEC_PXENCM.POTypeRequired Then
            _EditPOType = "Y"
        End If

        Return ar
    End Function


End Class
