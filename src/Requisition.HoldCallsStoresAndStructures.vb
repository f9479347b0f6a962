Option Strict Off
Option Explicit On
Imports ZalvaLio.POReqLibrary
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.Controls

Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.POREQ
Imports TELTANORSystem.Databases.DBHelper
Imports TELTANORSystem.Databases.Queries
Imports TELTANORSystem.Databases.LINQExtensions

Partial Public Class Requisition
    Implements System.ICloneable

#Region "-Purchasing-"

    ''' <summary>
    '''   Holds the requisition by creating pending links for all requisition lines.
    '''   CanHoldReq is set to true if operation was successful.
    ''' </summary>
    ''' <param name="booVerifyMode">Request to specifically check for the ability
    '''   to hold the requisition.</param>
    ''' <returns>A boolean indicating whether or not the hold was successful.</returns>
    Protected Friend Function HoldForReviewCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim strTempData As String = ""
        Dim SCI As ServerCommandInfo

        ' If a property read throws here, for example PadLeft on a District that is Nothing, the
        ' fields after it stay blank and the command is still sent.
        Try
            ' Mid$ assignment never changes the string's length and writes at most the given
            ' width. Padding to 35 first fixes the record size: a longer value is cut to its
            ' field, and a shorter one leaves the rest of the field as spaces.
            strTempData = strTempData.PadRight(35, " "c)
            ' Layout: 1-2 district, 3-4 year, 5-10 requisition, 11-14 site, 15 "Y" only in verify
            ' mode; 16-35 stay blank. PadLeft only pads and never trims, so "5" becomes "05",
            ' while a three-character district is cut to its first two by Mid$.
            Mid$(strTempData, 1, 2) = District.PadLeft(2, "0"c)
            Mid$(strTempData, 3, 2) = Year
            Mid$(strTempData, 5, 6) = ReqNumber
            Mid$(strTempData, 11, 4) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite
            If booVerifyMode = True Then
                Mid$(strTempData, 15, 1) = "Y"
            End If
        Catch ex As Exception

        End Try

        ' Every server call shares EntryPoint._SCB and one socket proxy, so this waits for any
        ' earlier call to finish. DoEvents keeps the form and the socket callbacks running
        ' meanwhile.
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        SCI = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "10", "00", "Y", strTempData)
        With _MySocket
            .CommandInfo = SCI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' Stays here until a reply handler clears _IsProcessing; the return value is read only
        ' after that.
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        Return _CanHoldReq

    End Function

    ''' <summary>Removes pending links for the specified requisition.</summary>
    ''' <param name="booVerifyMode">Request to see if there are pending links that
    ''' can/should be removed.</param>
    ''' <returns>A boolean indicating whether or not the operation was successful.</returns>
    Protected Friend Function HoldUnapproveCall(ByVal booVerifyMode As Boolean) As Boolean
        Dim strTempData As String = ""
        Dim SCI As ServerCommandInfo

        Try
            ' Layout: 1-2 district, 3-4 year, 5-10 requisition, 11-14 site, 15 verify flag, 16
            ' action flag, 17-26 date, 27-56 reason, 57-64 user; 65-84 are always blank. In verify
            ' mode 16-64 stay blank too.
            strTempData = strTempData.PadRight(84, " "c)
            Mid$(strTempData, 1, 2) = District.PadLeft(2, "0"c)
            Mid$(strTempData, 3, 2) = Year
            Mid$(strTempData, 5, 6) = ReqNumber
            Mid$(strTempData, 11, 4) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite
            If booVerifyMode = True Then
                Mid$(strTempData, 15, 1) = "Y"
                _booVerifyMode = True
            Else
                _booVerifyMode = False
                Mid$(strTempData, 16, 1) = PurchasingActionFlag
                ' With no purchasing date set, positions 17-26 stay as spaces.
                If PurchasingDate <> TELTANORDateTimePicker2.ZERO_DATE Then
                    Mid$(strTempData, 17, 10) = getMMDDYYYYDateFromDate(PurchasingDate)
                End If
                Mid$(strTempData, 27, 30) = PurchasingReason
                Mid$(strTempData, 57, 8) = PurchasingUser
            End If
        Catch ex As Exception

        End Try

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Processing START-------------------------------------------------------------
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        SCI = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "15", "00", "Y", strTempData)
        With _MySocket
            .CommandInfo = SCI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        Return (_CanHoldUnapprove)

    End Function

    ''' <summary>
    ''' Asks the server to check the board budget for this requisition. The return value is always
    ''' an empty string, whatever the reply.
    ''' </summary>
    Protected Friend Function InspectBoardBudgetPurchasing() As String
        Dim strTempData As String = ""
        Dim SCI As ServerCommandInfo = Nothing

        'District, Year, ReqNumber
        Try
            ' Only 1-10 are filled (district, year, requisition); 11-30 go out as spaces.
            strTempData = strTempData.PadRight(30, " "c)
            Mid$(strTempData, 1, 2) = District.PadLeft(2, "0"c)
            Mid$(strTempData, 3, 2) = Year
            Mid$(strTempData, 5, 6) = ReqNumber
        Catch ex As Exception

        End Try

        'Send the command with data to the server...
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Processing START-------------------------------------------------------------
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        SCI = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "11", "00", "Y", strTempData)
        With _MySocket
            .CommandInfo = SCI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        Return ""

    End Function

#End Region

#Region "-Processor-"

    ''' <summary>
    ''' Gets a StoresInfo objects from information sent by the server.
    ''' </summary>
    ''' <param name="StockNum"></param>
    ''' <param name="Warehouse"></param>
    ''' <returns>A StoresInfo object filled with the information or containing
    ''' an error string.</returns>
    ''' <remarks></remarks>
    Friend Function GetStoresInfo(ByVal StockNum As String, ByVal Warehouse As String) As StoresInfo
        ' The local District hides the property. It and strYear start from the requisition and may
        ' be replaced by the price overrides below.
        Dim District As String = Me.District
        Dim strYear As String = Me.Year
        Dim strWarehouse As String = modGlobal._USERSEC_PXENCM.WarehousePreset
        Dim strTempData As String = ""
        Dim SCI As ServerCommandInfo = Nothing

        'District.  Using the security override first, if provided, otherwise using
        'the district from the requisition.
        If UserSecurityManager.USERSEC_PXSTORES.PriceDistrict.Trim <> "" Then
            District = UserSecurityManager.USERSEC_PXSTORES.PriceDistrict
        End If

        'Warehouse.  Using the security override first, if provided, otherwise using
        'the warehouse from the control file.
        If UserSecurityManager.USERSEC_PXSTORES.PriceWarehouse.Trim <> "" Then
            strWarehouse = UserSecurityManager.USERSEC_PXSTORES.PriceWarehouse
        End If

        'Only overriding the warehouse if the user is required to pick their 
        'warehouse, not entering automatically from the user mapping table,
        'the order being edited is linked, the user is not a local site user, 
        '(remote user), and the purchasing security has the use main screen 
        'warehouse value set to TRUE.
        If modGlobal._USERSEC_PXENCM.WarehouseProcessing AndAlso modGlobal._USERSEC_PXENCD.QCCAllowPOStoresLink AndAlso Not modGlobal._USERSEC_GUIPURCH.RemoteEntryUser AndAlso UserSecurityManager.USERSEC_PXSTORES.UseMainScreenWarehouse Then
            ' Assigned after the PriceWarehouse override, so when this condition holds the
            ' caller's warehouse wins over both. Otherwise the Warehouse argument is ignored.
            strWarehouse = Warehouse
        End If

        'Year.  Using the security override first, if provided, otherwise using
        'the year from the requisition.
        If UserSecurityManager.USERSEC_PXSTORES.PriceYear.Trim <> "" Then
            strYear = UserSecurityManager.USERSEC_PXSTORES.PriceYear
        End If

        'District, Year, StockNum, Warehouse
        Try
            ' Layout: 1-3 district (three digits here, two in the purchasing calls), 4-7 year,
            ' 8-13 stock number, 14-15 warehouse; 16-33 are blank.
            strTempData = strTempData.PadRight(33, " "c)
            Mid$(strTempData, 1, 3) = District.PadLeft(3, "0"c)
            '********************************************************************************************************************
            'NOTE: Changed on 3/13/2003 so that purchasing passes a two-digit year when a two-digit year comes in.
            '       This will help when we finally get around to releasing the interface changes that are needed to accommodate
            '       the year 2000 changes on the GLEXPEND and GLPXCM interface calls.
            '
            '       Reason I can do this now and not cause a problem is that in this particular interface call, the receiving
            '       program (GLPXCM) was already changed to accommodate a two-digit year AND a four-digit year, whichever was
            '       passed in.
            '***************************************************************************************************************
            If strYear.Length = 2 Then
                ' A two-digit year goes through getFullYear; any other length is sent as given and
                ' cut to four characters.
                Mid$(strTempData, 4, 4) = getFullYear(strYear)
            Else
                Mid$(strTempData, 4, 4) = strYear
            End If
            Mid$(strTempData, 8, 6) = StockNum
            Mid$(strTempData, 14, 2) = strWarehouse
        Catch ex As Exception

        End Try

        'Send the command with data to the server...
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Processing START-------------------------------------------------------------
        _IsProcessing = True

        ' Records are cached and the handler is tied to NotifyReceiveComplete, so it runs once
        ' over the whole reply.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetStoresInfo
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Load StoresInfo object with REQ info...
        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        SCI = New ServerCommandInfo(_MySocket.TaskInfo, "12", "05", "00", "N", strTempData)
        ' StoresInfo is a structure, so assigning Nothing resets every field to its default and no
        ' text from an earlier lookup survives. A reply without a header record returns this empty
        ' value.
        _StoresData = Nothing
        With _MySocket
            .CommandInfo = SCI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        ' Removing the handlers keeps this instance from reacting to later replies that pass
        ' through the shared callback object.
        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetStoresInfo
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Return _StoresData

    End Function

    ''' <summary>
    ''' Fills _StoresData from the cached reply to command 12/05. Replies to any other command are
    ''' ignored and leave _IsProcessing set.
    ''' </summary>
    Private Sub ProcessGetStoresInfo(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "12" And MH.strOption = "05" Then
            ' The 12_05 option is a modified version of the 12_03 that I wrote for REQ entry.
            Dim strRecords() As String = EntryPoint._SCB.Records
            Dim strTemp() As String
            ' An empty first record means no data came back, so strInfo is kept as the error text
            ' and the wait is ended.
            If strRecords(LBound(strRecords)) Is Nothing Then
                Try
                    'If we get here, it's 'generally' because of an error on the part of the server.
                    _StoresData.ErrorText = strInfo
                Catch ex As Exception
                    _StoresData.ErrorText = ""
                End Try
                _IsProcessing = False
                Exit Sub
            End If

            strTemp = SplitRecords(strRecords, MH.strRec_Size)

            'Header record...
            Try
                ' Only status "03" carries the header. Any other status leaves the fields empty
                ' but still ends the wait.
                Select Case MH.strStatus
                    Case "03" 'Got the header record...
                        Try
                            ' Header layout: 1-3 district, 4-7 year, 8-13 stock, 14-26 price,
                            ' 27-30 unit of issue, 31-70 description, 71-72 count of extra
                            ' description lines; 73-92 are not read.
                            _StoresData.District = Mid$(strTemp(0), 1, 3)
                            _StoresData.Year = Mid$(strTemp(0), 4, 4)
                            _StoresData.StockNo = Mid$(strTemp(0), 8, 6)
                            _StoresData.Price = Mid$(strTemp(0), 14, 13)   'Num 11, 2
                            _StoresData.UnitIssue = Mid$(strTemp(0), 27, 4)
                            _StoresData.ItemDesc = Mid$(strTemp(0), 31, 40)

                            Try
                                ' With Option Strict Off the two characters are converted to
                                ' Integer. If they don't convert, the count becomes 0 and
                                ' ExpandedDesc stays Nothing.
                                _StoresData.TotalDescLines = Mid$(strTemp(0), 71, 2)   '2 digit description line count
                            Catch Ex As Exception
                                _StoresData.TotalDescLines = 0
                            End Try
                            ' Any non-zero count is True here.
                            If _StoresData.TotalDescLines Then
                                ReDim _StoresData.ExpandedDesc(_StoresData.TotalDescLines - 1)
                                ' Extra lines start at 93 and are 36 characters each, so a count
                                ' of 3 reads 93-128, 129-164 and 165-200. Mid$ returns an empty
                                ' string past the end of the record, so a short record gives empty
                                ' lines rather than an error.
                                Dim intIndex As Integer = 93
                                For i As Integer = 0 To _StoresData.TotalDescLines - 1
                                    _StoresData.ExpandedDesc(i) = Mid$(strTemp(0), intIndex, 36)
                                    intIndex += 36
                                Next
                            End If
                        Catch ex As Exception
                            'Just in case the Description lines can't be processed.
                        End Try
                End Select
            Catch ex As Exception

            End Try

            _IsProcessing = False
        End If

    End Sub

    ''' <summary>
    ''' Links the requisition with the server for information tracking.
    ''' </summary>
    ''' <param name="parms">The information needed to process the link.  The
    ''' Mode and various properties need to be set with valid values.</param>
    ''' <returns>Whether or not the command was successful</returns>
    ''' <remarks>The parms variable is also populated with new information from 
    ''' the server, such as whether or not the record should be auto-odometered.</remarks>
    Friend Function LinkToStores(ByRef parms As LinkInfo) As Boolean
        Dim SCI As ServerCommandInfo

        ' LinkInfo is a class, so this holds the caller's own object and the handler writes the
        ' reply straight into it. The assignment back to parms at the end hands over that same
        ' object.
        _HoldLinkToStores = parms
        ' Preset to True so that only a failure status from the server turns it False.
        _HoldLinkToStores.DbSuccess = True

        'Send the command with data to the server...
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Processing START-------------------------------------------------------------
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessLinkToStores
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Load REQ info and send
        _MySocket = EntryPoint._MySocketProxy
        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM",
                                                "GENERAL")
        SCI = New ServerCommandInfo(_MySocket.TaskInfo, "05", "22", "00", "N", parms.ToString())
        _StoresData = Nothing
        With _MySocket
            .CommandInfo = SCI
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        'We are done processing outbound data.  Un-register the return handlers...
        RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessLinkToStores
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        parms = _HoldLinkToStores
        Return _HoldLinkToStores.DbSuccess

    End Function

    ''' <summary>
    ''' Handles replies to command 05/22. Statuses 01 and 02 keep _IsProcessing True so LinkToStores
    ''' keeps waiting; only 03, 04 or any other status ends the wait.
    ''' </summary>
    Private Sub ProcessLinkToStores(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "05" And MH.strOption = "22" Then
            Select Case MH.strStatus
                Case "01" 'Status return...we already set the _IsProcessing flag for this one...
                    _IsProcessing = True
                    Exit Sub
                Case "02" 'Success...
                    _IsProcessing = True
                    Select Case _HoldLinkToStores.Mode
                        Case LinkInfo.CommandMode.OdometerCheck
                            ' Anything other than "Y" in the first position means the requisition
                            ' is not auto-odometered.
                            If Mid$(strInfo, 1, 1) = "Y" Then
                                _HoldLinkToStores.AutoOdometered = True
                            Else
                                _HoldLinkToStores.AutoOdometered = False
                            End If
                        Case LinkInfo.CommandMode.UpdateData
                            ' For an update the order number comes back in positions 64-69; a
                            ' ValidateData request reads nothing from this status.
                            _HoldLinkToStores.OrderNumber = Mid$(strInfo, 64, 6)
                    End Select
                    Exit Sub

                Case "03" 'Operation Success...
                    _IsProcessing = False
                    _HoldLinkToStores.DbSuccess = True
                    _HoldLinkToStores.DbError = ""
                Case "04" 'Operation Failed...clean up data retrieval...
                    _IsProcessing = False
                    _HoldLinkToStores.DbSuccess = False
                    _HoldLinkToStores.DbError = strInfo
                ' Any status other than 01-04 is treated like a failure, with strInfo as the error
                ' text.
                Case Else
                    _IsProcessing = False
                    _HoldLinkToStores.DbSuccess = False
                    _HoldLinkToStores.DbError = strInfo
            End Select
        End If
    End Sub

#End Region

    ''' <summary>
    ''' MemberwiseClone is shallow: the copy shares the socket proxy, the held LinkInfo and the
    ''' ExpandedDesc array of the stores data with the original.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone
    End Function

#Region "Data Structures"

    Public Structure AccountClassLayout
        Dim AccountClass As String
        Dim Percent As String
        Dim Amount As String
        Dim BudgetBalance As String
    End Structure

    Public Structure BudgetBalLayout
        Dim AcctClass As String
        Dim BudgetFound As Boolean
        Dim BudgetAmt As String
    End Structure

    Public Enum BudgetCheckMode
        None = 0
        PostSoft = 1
        PostHard = 2
    End Enum

    Public Structure ItemAccountLayout
        Dim AcctLine As String
        Dim Percent As String
        Dim Amount As String
    End Structure

    Friend Structure POReqExtension
        Dim MiscProg As String
        Dim MiscRoom As String
        Dim RFU As String
    End Structure

    Public Structure StoresInfo
        Dim District As String
        Dim Year As String
        Dim StockNo As String
        Dim Price As String
        Dim UnitIssue As String
        Dim ItemDesc As String
        Dim TotalDescLines As Integer
        Dim ExpandedDesc() As String
        Dim ErrorText As String
    End Structure

    ''' <summary>Holds the information needed to link a data from a requisition 
    ''' with the automatic ordering system.</summary>
    Public Class LinkInfo
        Public District As String = ""
        Public Year As String = ""
        Public ReqNumber As String = ""
        Public PONumber As String = ""
        Public Warehouse As String = ""
        Public OrderNumber As String = ""
        Public SiteCode As String = ""
        Public Mode As CommandMode = CommandMode.OdometerCheck

        ''' <summary>Reports whether or not the database was successful.  Even though
        ''' the operation (like the odometer check) can fail because the odometer 
        ''' conditions aren't met, the database could succeed.  This field indicates 
        ''' whether an error occurred.</summary>
        Public DbSuccess As Boolean = True
        ''' <summary>When the DbSuccess flag is False, this can contain a string
        ''' detailing the problem.</summary>
        Public DbError As String = ""
        ''' <summary>When True, this field indicates that the requisition must be
        ''' automatically odometered.  This can be the result of an OdometerCheck
        ''' but more often occurs after an UpdateData when a reservation is cancelled
        ''' back to pending status (which needs the download information.)
        ''' </summary>
        Public AutoOdometered As Boolean = False

        Public Enum CommandMode
            OdometerCheck = 0
            ValidateData = 1
            UpdateData = 2
        End Enum

        Public Overrides Function ToString() As String
            Dim parms As String = ""

            ' If a field is Nothing, PadLeft throws and the remaining positions stay blank. The
            ' fields start as empty strings, so this happens only when a caller sets one to
            ' Nothing.
            Try
                ' Layout: 1-3 district, 4-7 year, 8-13 requisition, 14-19 PO, 20-21 warehouse,
                ' 22-27 order number, 28-31 site, 32 mode; 33-52 are blank. For example, District
                ' "7" and ReqNumber "1234" give "007" and "001234".
                parms = Space(52)
                Mid$(parms, 1, 3) = District.PadLeft(3, "0"c)
                Mid$(parms, 4, 4) = getFullYear(Year)
                Mid$(parms, 8, 6) = ReqNumber.PadLeft(6, "0"c)
                Mid$(parms, 14, 6) = PONumber.PadLeft(6, "0"c)
                Mid$(parms, 20, 2) = Warehouse.PadLeft(2, "0"c)
                Mid$(parms, 22, 6) = OrderNumber.PadLeft(6, "0"c)
                Mid$(parms, 28, 4) = SiteCode.PadLeft(4, "0"c)
                ' ValidateData and any other mode value send "N".
                Select Case Mode
                    Case CommandMode.OdometerCheck : Mid$(parms, 32, 1) = "O"
                    Case CommandMode.UpdateData : Mid$(parms, 32, 1) = "Y"
                    Case Else : Mid$(parms, 32, 1) = "N"
                End Select
            Catch ex As Exception
            End Try

            Return parms
        End Function

    End Class

#End Region

End Class

''' <summary>
''' Orders requisition lines by ascending RqeSeqNo. If reading the number throws, that side counts
''' as 0. Equal numbers compare as 0, so a sort that is not stable may swap them.
''' </summary>
Friend Class ReqSeqNoComparer
    Implements System.Collections.Generic.IComparer(Of D_REQ_ENC)

    Public Function Compare(ByVal x As D_REQ_ENC, ByVal y As D_REQ_ENC) As Integer Implements System.Collections.Generic.IComparer(Of D_REQ_ENC).Compare
        Try
            Dim xx As Integer = 0
            Dim yy As Integer = 0
            Try
                xx = x.RqeSeqNo
            Catch ex As Exception
            End Try
            Try
                yy = y.RqeSeqNo
            Catch ex As Exception
            End Try

            'Looking form a Not Nothing sort on left side.
            If IsNothing(xx) And IsNothing(yy) Then
                Return 0
            ElseIf IsNothing(xx) Then
                Return -1
            ElseIf IsNothing(yy) Then
                Return 1
            ElseIf xx < yy Then
                Return -1
            ElseIf xx = yy Then
                Return 0
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class

''' <summary>
''' Orders detail lines by ascending PodxAtLine, with the same rules as ReqSeqNoComparer.
''' </summary>
Friend Class PODLineNoComparer
    Implements System.Collections.Generic.IComparer(Of PO_DETAIL)

    Public Function Compare(ByVal x As PO_DETAIL, ByVal y As PO_DETAIL) As Integer Implements System.Collections.Generic.IComparer(Of PO_DETAIL).Compare
        Try
            Dim xx As Integer = 0
            Dim yy As Integer = 0
            Try
                xx = x.PodxAtLine
            Catch ex As Exception
            End Try
            Try
                yy = y.PodxAtLine
            Catch ex As Exception
            End Try

            'Looking form a Not Nothing sort on left side.
            If IsNothing(xx) And IsNothing(yy) Then
                Return 0
            ElseIf IsNothing(xx) Then
                Return -1
            ElseIf IsNothing(yy) Then
                Return 1
            ElseIf xx < yy Then
                Return -1
            ElseIf xx = yy Then
                Return 0
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class

''' <summary>
''' Orders account lines by ascending AcctLine, converted to Integer, with the same rules as
''' ReqSeqNoComparer.
''' </summary>
Friend Class XDXPLineNoComparer
    Implements System.Collections.Generic.IComparer(Of PO_REQ_ACCT)

    Public Function Compare(ByVal x As PO_REQ_ACCT, ByVal y As PO_REQ_ACCT) As Integer Implements System.Collections.Generic.IComparer(Of PO_REQ_ACCT).Compare
        Try
            Dim xx As Integer = 0
            Dim yy As Integer = 0
            Try
                xx = x.AcctLine
            Catch ex As Exception
            End Try
            Try
                yy = y.AcctLine
            Catch ex As Exception
            End Try

            'Looking form a Not Nothing sort on left side.
            If IsNothing(xx) And IsNothing(yy) Then
                Return 0
            ElseIf IsNothing(xx) Then
                Return -1
            ElseIf IsNothing(yy) Then
                Return 1
            ElseIf xx < yy Then
                Return -1
            ElseIf xx = yy Then
                Return 0
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
