' Builds fixed-width command strings for a purchase-order inspection form, sends them to a server
' through the shared socket proxy, and blocks until the request finishes. Each socket method
' follows the same order: it waits for the global _IsProcessing flag to clear, then sets it. It
' then resets the shared callback object, attaches ProcessDatabaseReturn and HandleTimeout, and
' sends through _SearchSocket. Finally it pumps Windows messages until something outside these
' methods clears the flag. The vendor-conflict check uses a synchronous web API call instead and
' only toggles a label.
Imports TELTANORSystem
Imports TELTANORSystem.CoreRoutines
Imports TELTANORSystem.TELTANORConst
Imports TELTANORSystem.Constants
Imports TELTANORSystem.Enumerations
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase.Date_Time_Functions
Imports TELTANORNetRestClients.DTO.PurchaseOrders
Imports TELTANORNetRestClients.DTO.Masterfiles.Finance
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.Common

Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

    Friend Structure AdditionalAddress
        Dim Name As String
        Dim Address1 As String
        Dim Address2 As String
        Dim Address3 As String
        Dim City As String
        Dim State As String
        Dim Zip As String
    End Structure

    ''' <summary>
    ''' Builds an 82-character command. Columns 1-3 hold the district and 4-7 a four-digit year.
    ''' Columns 8-57 hold the account, 58-73 the amount, 74 the budget-check option and 75-82 a
    ''' fixed tag. It returns Nothing when building the command throws, and Nothing after the reply
    ''' as well, so the outcome is seen only through the registered handlers.
    ''' </summary>
    Protected Friend Function FundsVerification(ByVal pAmount As String, ByVal pAccount As String) As String()
        Dim strCommand As String = ""
        Dim cmdInfo As ServerCommandInfo
        Dim moneyBox As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl

        Try
            ' A Mid assignment only replaces characters that already exist and never lengthens the
            ' string, so the buffer must be padded to full width before any field is written.
            strCommand = strCommand.PadRight(82, " "c)
            Mid(strCommand, 1, 3) = PODistrict.PadLeft(3, "0"c)
            ' Expands a two-digit year: "97" gives "1997" and "24" gives "2024". A non-numeric
            ' year makes CDbl throw, which ends the method through the Catch.
            If CDbl(POYear) > 50 Then
                Mid(strCommand, 4, 2) = "19"
            Else
                Mid(strCommand, 4, 2) = "20"
            End If
            Mid(strCommand, 6, 2) = POYear
            ' Routes the account through internalAcctControl so that ClipText, not the raw
            ' argument, supplies the account text written to the command.
            CType(internalAcctControl, ComboBox).Text = pAccount
            pAccount = internalAcctControl.ClipText
            Mid(strCommand, 8, 50) = pAccount.PadRight(50, " "c)
            ' A throwaway money textbox normalises the amount text so that UnformattedValue can be
            ' written as a plain number.
            moneyBox = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
            moneyBox.DisplayZeroWhenEmpty = False
            moneyBox.DisplayDollarSign = False
            moneyBox.DisplayCommas = True
            moneyBox.MoneyPrecision = 2
            moneyBox.AllowNegativeNumbers = True
            CType(moneyBox, TextBox).Text = pAmount
            ' The Mid statement copies at most 16 characters, so a value longer than 16 loses its
            ' rightmost characters rather than overflowing into column 74.
            Mid(strCommand, 58, 16) = moneyBox.UnformattedValue.PadLeft(16, "0"c)
            Mid(strCommand, 74, 1) = _USERSEC_APYPMT.POENCMBudgetCheckOpt
            Mid(strCommand, 75, 8) = "POENCM  "
        Catch ex As Exception
            Return Nothing
        End Try

        ' Waits for any earlier request on the shared socket to finish. DoEvents keeps the UI
        ' responsive but lets other event code run meanwhile.
        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        ' Claims the flag before touching the shared callback object, so that another caller
        ' waiting in its own loop cannot start a request at the same time.
        modGlobal._IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")
        cmdInfo = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "32", "03", "00", "Y", strCommand)
        modGlobal._IsProcessing = True
        With _SearchSocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")

        ' This loop has no exit except the flag, so the method returns only after other code
        ' clears _IsProcessing.
        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        Return Nothing
    End Function

    ''' <summary>
    ''' The command is the district and year joined without padding. For example, "07" and "24" give
    ''' "0724".
    ''' </summary>
    Protected Friend Function GetAutoNumber() As String()
        Dim strCommand As String = PODistrict & POYear

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        modGlobal._IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim cmdInfo As New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "04", "06", "00", "Y", strCommand)
        With _SearchSocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        Return Nothing
    End Function

    ''' <summary>
    ''' Sends an 84-character lookup of three type/key pairs. Columns 5-8 and 9-28 hold "PO  " with
    ''' the PO number, 29-52 hold "RQ  " with the requisition number, and 53-76 hold "PM  " with the
    ''' PO number again. It returns Nothing after the reply.
    ''' </summary>
    Private Function CheckForNotes() As String
        Dim strCommand As String = ""
        Dim cmdInfo As ServerCommandInfo
        Dim districtNum As Integer
        Dim yearNum As Integer

        Try
            strCommand = strCommand.PadRight(84, " "c)
            ' If TryParse fails, districtNum stays 0, so the field becomes zero-filled rather than
            ' the method stopping.
            Integer.TryParse(CurrentPO.District, districtNum)
            Mid(strCommand, 1, 2) = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(districtNum, 2, "0"c, False)
            Integer.TryParse(CurrentPO.Year, yearNum)
            Mid(strCommand, 3, 2) = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(yearNum, 2, "0"c, False)
            Mid(strCommand, 5, 4) = "PO  "
            ' Only the six padded characters are written. For example, "123" puts "000123" in
            ' columns 9-14, and columns 15-28 stay spaces.
            Mid(strCommand, 9, 20) = CurrentPO.PONumber.PadLeft(6, "0"c)
            Mid(strCommand, 29, 4) = "RQ  "
            Mid(strCommand, 33, 20) = CurrentPO.ReqNumber.PadLeft(6, "0"c)
            Mid(strCommand, 53, 4) = "PM  "
            Mid(strCommand, 57, 20) = CurrentPO.PONumber.PadLeft(6, "0"c)
        Catch ex As Exception
        End Try

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        modGlobal._IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        cmdInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "06", "01", "00", "N", strCommand)
        With _SearchSocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        Return Nothing
    End Function

    ''' <summary>
    ''' Skips the server call and returns "" when the PO and requisition numbers match the last
    ''' request.
    ''' </summary>
    Private Function GetPOQuickViewData() As String
        If _LastPOQuickViewPONum = CurrentPO.PONumber AndAlso _LastPOQuickViewReqNum = CurrentPO.ReqNumber Then
            Return ""
        End If

        _booPOQuickViewHasData = False
        Dim strResult As String = Nothing
        Dim strCommand As String = ""
        Dim cmdInfo As ServerCommandInfo

        Try
            strCommand = strCommand.PadRight(84, " "c)
            ' With a two-character year in columns 3-4, the requisition number takes columns 5-14
            ' and the PO number takes 15-24, each zero-padded to 10. Anything the year writes past
            ' column 4 is overwritten by the requisition number.
            Mid(strCommand, 1, 2) = PODistrict
            Mid(strCommand, 3, 4) = POYear
            Mid(strCommand, 5, 10) = CurrentPO.ReqNumber.Trim().PadLeft(10, "0"c)
            Mid(strCommand, 15, 10) = CurrentPO.PONumber.Trim().PadLeft(10, "0"c)
            ' The last-request keys are stored before sending, so a repeat call for the same PO is
            ' skipped even if this request gets no reply.
            _LastPOQuickViewPONum = CurrentPO.PONumber
            _LastPOQuickViewReqNum = CurrentPO.ReqNumber
        Catch ex As Exception
        End Try

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        modGlobal._IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        cmdInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "05", "02", "00", "N", strCommand)
        With _SearchSocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        DisplayStatus("Query sent waiting for server..")

        While modGlobal._IsProcessing
            Application.DoEvents()
        End While

        ' strResult is never assigned, so this returns Nothing after a request is sent.
        Return strResult
    End Function

    ''' <summary>
    ''' Does nothing when the vendor-conflict feature is disabled. Otherwise it queries conflicts
    ''' for the user's district and the vendor text, and shows lblconflict only when the call
    ''' succeeds with at least one record. A failed call hides the label and discards strError, and
    ''' the method returns "" in every case.
    ''' </summary>
    Private Function GetVendorconflicts() As String
        If Not UserSecurityManager.USERSEC_VENDCONF.VendConfEnabled Then
            Return ""
        End If

        Dim strError As String = ""
        Dim conflicts As List(Of VendorEmpConflictDTO) = Nothing

        If New WebApiSyncCalls(Of VendorEmpConflictDTO)().GetListOfRecords(String.Format("/VendorConflict/SearchVendorConflicts/{0}/{1}", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, CType(txtVendor, TextBox).Text), conflicts, strError) Then
            If conflicts.Count > 0 Then
                lblconflict.Visible = True
                Return ""
            Else
                lblconflict.Visible = False
                Return ""
            End If
        Else
            lblconflict.Visible = False
            Return ""
        End If
    End Function

End Class
