' Builds fixed-width, space-padded text records about the current requisition and sends each one
' to the host as a coded command through the shared socket proxy, then blocks until the request is
' finished. Every method follows the same order: wait while _IsProcessing is set, set it, prepare
' the shared callback EntryPoint._SCB and attach ProcessDatabaseReturn and HandleTimeout to it,
' send, and wait again. These methods never clear the flag, so code elsewhere must clear it, or
' the waits never end. Each result is a field such as _CanCancelReq that these methods only read.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Security.UserSecurities

Partial Public Class Requisition
    Implements ICloneable
#Region "Declarations"
#End Region

#Region "Instance Methods"
#Region "Protected Methods"
    ''' <summary>
    ''' Sends a request on task GLD/GLD/GENERAL with codes 32, 01, 00, whose data is a cache name
    ''' built from district and year. The reply is left to ProcessDatabaseReturn.
    ''' </summary>
    Protected Friend Function InitializeBudgetCheck() As String()

        Dim strMyFiles() As String = Nothing
        Dim strCacheName As String

        ' Both parts are trimmed and left-padded with zeros to two characters, then the fixed
        ' suffix is appended. For District "5" and Year "9" the name is "0509 PXENCS". Longer
        ' values are kept whole, since PadLeft never shortens a string.
        strCacheName = District.Trim().PadLeft(2, "0") & Year.Trim().PadLeft(2, "0") & " PXENCS"

        ' Yields to the message loop until an earlier command finishes. The socket proxy and
        ' callback object are shared by every call in this class, and this flag lets only one
        ' request through at a time.
        While _IsProcessing
            Application.DoEvents()
        End While

        ' Set before the send, so the second wait below blocks until the flag is cleared again.
        _IsProcessing = True
        ' Prepares the shared callback for this request: no caching, records reset and status
        ' display on.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' Attaches the reply and timeout handlers before the command goes out, so a reply that
        ' comes back quickly still reaches them.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")
        Dim dataItem As ServerCommandInfo = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "32", "01", "00", "Y", strCacheName)

        With _MySocket
            .CommandInfo = dataItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' Blocks, while still pumping window messages, until _IsProcessing is cleared outside this
        ' method.
        While _IsProcessing
            Application.DoEvents()
        End While

        Return strMyFiles

    End Function

    ''' <summary>
    ''' Sends an 82-character funds verification record for one account and amount with codes 32,
    ''' 03, 00, and returns _FundsVerificationStatus once the wait ends. The record holds the
    ''' district in 1-3, a four-digit year in 4-7, the account in 8-57, the amount in 58-73, the
    ''' budget check option in 74 and the PXENCS tag in 75-82.
    ''' </summary>
    Protected Friend Function FundsVerification(ByVal pAmount As String, ByVal pAccount As String) As String
        Dim datItem As ServerCommandInfo
        Dim strFundsVerificationData As String
        Dim ex As Exception

        ' A new account editing control is set up by SetUpAccountLookup. It serves only to turn
        ' the entered account into its ClipText form for the record.
        Dim acclookup As New TELTANORAccountClassEditingControl
        SetUpAccountLookup(acclookup, False)

        strFundsVerificationData = ""

        Try
            ' Mid assignment never changes a string's length, so the record is padded to its full
            ' 82 characters first. Each later Mid replaces at most the given count of characters,
            ' and never more than the value supplies.
            strFundsVerificationData = strFundsVerificationData.PadRight(82, CChar(" "))

            ' District is padded to three characters here and is not trimmed. The other calls use
            ' a two-character district field.
            Mid(strFundsVerificationData, 1, 3) = District.PadLeft(3, "0")


            ' The century comes from the two-digit year. Year "98" gives 98 > 50 and "19", so
            ' positions 4-7 read 1998. Year "07" gives 7 and "20", so they read 2007. A
            ' non-numeric Year makes CDbl throw, which jumps to the Catch with only the district
            ' filled.
            If CDbl(Year) > 50 Then
                Mid(strFundsVerificationData, 4, 2) = "19"
            Else
                Mid(strFundsVerificationData, 4, 2) = "20"
            End If

            ' A one-character Year fills only position 6 and leaves position 7 as a space.
            Mid(strFundsVerificationData, 6, 2) = Year
            ' The pAccount parameter is overwritten with the control's ClipText. That form, not
            ' the caller's text, goes into the record.
            acclookup.Text = pAccount
            pAccount = acclookup.ClipText

            ' An account longer than 50 characters is cut to its first 50 by the Mid length.
            Mid(strFundsVerificationData, 8, 50) = pAccount.PadRight(50, CChar(" "))

            ' _CovertMoney is an instance field that is set up again on every call: two decimal
            ' places, commas, no dollar sign, negatives allowed, and no zero shown for empty
            ' input.
            _CovertMoney.DisplayZeroWhenEmpty = False
            _CovertMoney.DisplayDollarSign = False
            _CovertMoney.DisplayCommas = True
            _CovertMoney.MoneyPrecision = 2
            _CovertMoney.AllowNegativeNumbers = True
            _CovertMoney.Text = pAmount

            ' The unformatted amount is left-padded with zeros to 16 characters. A longer value is
            ' cut to its first 16 by Mid.
            Mid(strFundsVerificationData, 58, 16) = _CovertMoney.UnformattedValue.PadLeft(16, CChar("0"))

            ' The one-character budget check option comes from the user's security settings.
            Mid(strFundsVerificationData, 74, 1) = _USERSEC_APYPMT.PXENCMBudgetCheckOpt

            ' Two trailing spaces make the tag fill its eight-character field exactly, ending at
            ' position 82.
            Mid(strFundsVerificationData, 75, 8) = "PXENCS  "

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        ' Any exception while the record is built is swallowed above. The record is still sent,
        ' filled as far as it got.
        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' ***************************************
        ' Fund requsition amount in requisition.
        ' ***************************************
        _MySocket = EntryPoint._MySocketProxy
        ' Same task as InitializeBudgetCheck; the codes 32, 03, 00 select the funds check.
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "32", "03", "00", "Y", strFundsVerificationData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        ' Read only after the wait, so it holds whatever was stored for this request while the
        ' reply was handled.
        Return _FundsVerificationStatus

    End Function

    ''' <summary>
    ''' Sends the standard 35-character requisition key on task GLD/GLPXCM/GENERAL with codes 05,
    ''' 12, 00, and returns _CanResetPrint. The key holds the district in 1-2, the year in 3-4, the
    ''' requisition number in 5-10, the user site in 11-14 and the verify flag in 15, with 16-35
    ''' blank. The later calls reuse this layout and differ mainly in the second code.
    ''' </summary>
    Protected Friend Function ResetPrintDateCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(35, CChar(" "))

            ' District "7" becomes "07". A longer district is cut to its first two characters by
            ' Mid, not rejected.
            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            ' Year and ReqNumber are written as they stand, without padding, so short values leave
            ' trailing spaces inside their fields.
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            ' In verify mode position 15 carries "Y"; otherwise it stays a space. That single
            ' character separates a verify request from the real action for this command.
            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' *******************************************
        ' Reset Requisition printed date in the host
        ' in detailed requisition request.
        ' *******************************************
        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Codes 05, 12, 00 select the print date reset.
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "12", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        ' This method never assigns _CanResetPrint; it returns whatever the field holds after the
        ' wait.
        Return _CanResetPrint

    End Function

    ''' <summary>
    ''' Same key record and flow as ResetPrintDateCall, with codes 05, 08, 00. The result is read
    ''' from _CanSignoffToPurch.
    ''' </summary>
    Protected Friend Function SignOffToPurchasingCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(35, CChar(" "))

            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "08", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _CanSignoffToPurch

    End Function

    ''' <summary>
    ''' Same key record and flow as ResetPrintDateCall, with codes 05, 09, 00. The result is read
    ''' from _CanTransferBack.
    ''' </summary>
    Protected Friend Function TransferBackToRemoteCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(35, CChar(" "))

            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        ' Waits for any earlier request on the shared socket before claiming it for this one.
        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "09", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _CanTransferBack

    End Function

    ''' <summary>
    ''' Same key record and flow as ResetPrintDateCall, with codes 05, 07, 00. The result is read
    ''' from _CanCancelReq.
    ''' </summary>
    Protected Friend Function CancelRequisitionCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(35, CChar(" "))

            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        ' TaskInfo is set again on each call because every method in this class overwrites it on
        ' the shared proxy. The funds calls use GLD/GLD instead.
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "07", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _CanCancelReq

    End Function

    ''' <summary>
    ''' Same key record and flow as ResetPrintDateCall, with codes 05, 16, 00, and the result is
    ''' read from _CanAssignPO. Outside verify mode, a false AutoNumber adds a manually entered PO
    ''' number to the record.
    ''' </summary>
    Protected Friend Function AssignPONumberCall(ByVal booVerifyMode As Boolean, Optional ByVal AutoNumber As Boolean = False, Optional ByVal PONumber As String = "000000") As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(35, CChar(" "))

            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            ' There are three cases. Verify mode writes only the flag at 15. A manual number
            ' writes "Y" at 16 and the number at 17-22. Automatic numbering leaves 15-35 blank.
            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
            Else
                ' PONumber defaults to "000000". A shorter value leaves trailing spaces in its
                ' six-character field, and a longer one is cut to six.
                If Not AutoNumber Then
                    Mid(strRequisitionData, 16, 1) = "Y"
                    ' When editing, if the PO Number has changed (unlikely since
                    ' a PO number can only be assigned once, but it does happen)
                    ' we need to inform the databae of this change
                    Mid(strRequisitionData, 17, 6) = PONumber
                End If
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "16", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _CanAssignPO

    End Function

    ''' <summary>
    ''' Sends a 37-character record with codes 05, 17, 00 and returns _CanDeleteReq. The record is
    ''' the standard key plus a two-character item number at 16-17.
    ''' </summary>
    Protected Friend Function DeleteRequisitionCall(ByVal booVerifyMode As Boolean, ByVal ItemNum As String) As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(37, CChar(" "))

            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
            End If

            ' A blank or all-space item number leaves 16-17 as spaces, and "3" becomes "03". A
            ' Nothing ItemNum throws on Trim, so the Catch leaves the key without an item number.
            If ItemNum.Trim <> "" Then
                Mid(strRequisitionData, 16, 2) = ItemNum.PadLeft(2, "0")
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "17", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _CanDeleteReq

    End Function

    ''' <summary>
    ''' Sends a 62-character record with codes 05, 13, 00 and returns _CanPerformBA. Outside verify
    ''' mode it also carries the board flag at 16, the date at 17-26, the agenda item at 27-34 and
    ''' the approving user at 35-42, with 43-62 blank.
    ''' </summary>
    Protected Friend Function BoardActionUpdateCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(62, CChar(" "))

            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
                ' _booVerifyMode records on the instance which mode this request was sent in, and
                ' it stays set after the call returns.
                _booVerifyMode = True
            Else
                _booVerifyMode = False
                Mid(strRequisitionData, 16, 1) = BoardActionFlag
                ' When BoardActionDate equals the ZERO_DATE constant, the date field stays blank
                ' instead of carrying a formatted date.
                If BoardActionDate <> TELTANORDateTimePicker2.ZERO_DATE Then
                    Mid(strRequisitionData, 17, 10) = getMMDDYYYYDateFromDate(BoardActionDate)
                End If
                ' The agenda item and the user are each cut to eight characters; shorter values
                ' leave spaces.
                Mid(strRequisitionData, 27, 8) = BoardAgendaItem
                Mid(strRequisitionData, 35, 8) = BoardApprovalUser
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' ***********************************
        ' Update purchase requisition header in the host in detailed requisition request.
        ' ***********************************
        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "13", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _CanPerformBA

    End Function

    ''' <summary>
    ''' Sends an 84-character record with codes 05, 14, 00 and returns _CanPerformBudget. Outside
    ''' verify mode it carries the budget flag at 16, the date at 17-26, a reason at 27-56 and the
    ''' approving user at 57-64, with 65-84 blank.
    ''' </summary>
    Protected Friend Function BudgetActionUpdateCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(84, CChar(" "))

            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
                _booVerifyMode = True
            Else
                _booVerifyMode = False
                Mid(strRequisitionData, 16, 1) = BudgetActionFlag
                ' As in BoardActionUpdateCall, a date equal to ZERO_DATE leaves positions 17-26 as
                ' spaces.
                If BudgetActionDate <> TELTANORDateTimePicker2.ZERO_DATE Then
                    Mid(strRequisitionData, 17, 10) = getMMDDYYYYDateFromDate(BudgetActionDate)
                End If
                ' A reason longer than 30 characters is cut to its first 30 by the Mid length.
                Mid(strRequisitionData, 27, 30) = BudgetActionReason
                Mid(strRequisitionData, 57, 8) = BudgetApprovalUser
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' ***********************************
        ' Update purchase requisition header in the host in detailed requisition request.
        ' ***********************************
        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "14", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _CanPerformBudget

    End Function

    ''' <summary>
    ''' Same key record and flow as ResetPrintDateCall, with codes 05, 21, 00. The result is read
    ''' from _CanReturnReq.
    ''' </summary>
    Protected Friend Function ReturnToOriginatorCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim datItem As ServerCommandInfo
        Dim strRequisitionData As String
        Dim ex As Exception

        strRequisitionData = ""

        Try
            strRequisitionData = strRequisitionData.PadRight(35, CChar(" "))

            Mid(strRequisitionData, 1, 2) = District.PadLeft(2, "0")
            Mid(strRequisitionData, 3, 2) = Year
            Mid(strRequisitionData, 5, 6) = ReqNumber
            Mid(strRequisitionData, 11, 4) = TELTANORClass.UserSite

            ' Outside verify mode nothing past position 14 is written, so the host receives only
            ' the key.
            If booVerifyMode Then
                Mid(strRequisitionData, 15, 1) = "Y"
            End If

        Catch ex
            ' ex properites: Message, Source, StackTrace, and TargetSite
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        datItem = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "21", "00", "Y", strRequisitionData)

        With _MySocket
            .CommandInfo = datItem
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' As in the other calls, only clearing _IsProcessing outside this method ends this wait.
        While _IsProcessing
            Application.DoEvents()
        End While

        Return _CanReturnReq

    End Function
#End Region

#End Region

End Class
