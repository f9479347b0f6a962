Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Reporting
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Partial Public Class frmMain 'These functions were relocated to Partial Class
    Inherits System.Windows.Forms.Form
    Implements ITerminator

#Region "Property"

#End Region

#Region "Public Function"

    Public Function ClearCheckForRow() As String

        'Used for Delete functions within the queue

        'Set the check box to FALSE. If the Delete Function was just used, the check box 
        'value is TRUE and was deleted when Get New List was pressed
        Try
            ' Column 0 is the check box column in every grid read in this file. This throws on an
            ' empty grid, and the exception is ignored.
            grdQueueResults.SetCellValue(0, grdQueueResults.RowIndex, False)
        Catch ex As Exception
            'do nothing on an error.  The only time it errors is when the grid is empty and it is already false anyway.
        End Try

        'The value can not be flipped to false unless the focus goes on the field and off.  Moving
        'top to bottom or bottom to top will do this. These two lines of code will accomplish this
        'when called after the check.  The ELSE should never be needed but it is just in case.
        Try
            ' At row 0 the grid moves down then back; otherwise it moves up then back. Either way
            ' the current cell loses and regains focus so the cleared check is committed. With
            ' only one row the move down throws, and the exception is ignored.
            If grdQueueResults.RowIndex = 0 Then
                grdQueueResults.GoToRow(grdQueueResults.RowIndex + 1)
                grdQueueResults.GoToRow(grdQueueResults.RowIndex - 1)
            Else
                grdQueueResults.GoToRow(grdQueueResults.RowIndex - 1)
                grdQueueResults.GoToRow(grdQueueResults.RowIndex + 1)
            End If
        Catch ex As Exception
            'do nothing
        End Try
        Try
            ' Cleared a second time after the focus moves, since the first write may not have been
            ' committed.
            grdQueueResults.SetCellValue(0, grdQueueResults.RowIndex, False)
        Catch ex As Exception
            'do nothing
        End Try
        grdQueueResults.EndEdit()

        'Just here to avoid all the warning statments
        Return ""

    End Function

    Public Function GridHasCheckedRow() As Boolean

        ' Stays False unless a checked row is found.
        GridHasCheckedRow = False

        'Test to see if a row is checked in the grid. Used so the user can not delete or view a record attachment if none of the rows were checked
        grdQueueResults.EndEdit()
        ' An empty grid returns False. A cell value that CBool cannot convert throws, which ends
        ' the scan with False even if a later row is checked.
        Try
            Dim i As Integer = 0
            For i = 0 To grdQueueResults.RowCount - 1
                If CBool(grdQueueResults.GetCellValue(0, i)) Then
                    GridHasCheckedRow = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            'do nothing
        End Try

    End Function

    ''' <summary>
    ''' Always works on the purchase order grid's current row, whatever the mode. Any exception is
    ''' ignored and the field states are still refreshed.
    ''' </summary>
    Public Sub RemoveRowFromGrid()

        'Depending on Mode, removes a row from grid after an attachment is deleted
        Try
            Dim intCurrentRow As Integer = 0
            intCurrentRow = grdPOResults.RowIndex
            grdPOResults.RemoveRow(intCurrentRow)
        Catch ex As Exception
            'do nothing
        End Try

        'Reset the disable/enable functions
        EnableDisableFields()

    End Sub

    Public Sub MoveToFirstInGrid()

        Try

            'QUEUE MODE
            If MainMode = LayoutMode.Queue Then

                'Error Checking (Should never happen)
                If GridHasCheckedRow() = False Then
                    EnableDisableFields()
                    Exit Sub
                End If

                'Loop through all the rows and move to first record who's checkbox is true
                Dim intCurrentRow As Integer = 0
                grdQueueResults.EndEdit()
                ' In queue mode, First and Last go to the first or last checked row, not the first
                ' or last row of the grid.
                For intCurrentRow = 0 To grdQueueResults.RowCount - 1
                    If CBool(grdQueueResults.GetCellValue(0, intCurrentRow)) Then
                        grdQueueResults.GoToRow(intCurrentRow)
                        EnableDisableFields()
                        Exit Sub
                    End If
                Next intCurrentRow

            End If

            'OTHER TWO 'NON-QUEUE' MODES
            If MainMode = LayoutMode.PurchaseOrder Then grdPOResults.GoToRow(0)
            If MainMode = LayoutMode.Requisition Then grdReqResults.GoToRow(0)

        Catch ex As Exception
            'do nothing
        End Try

        'Reset the disable/enable functions
        EnableDisableFields()

    End Sub

    Public Sub MoveToPreviousInGrid()

        'Moves to the previous row based on the mode

        Dim intCurrentRow As Integer = 0

        Try

            'QUEUE MODE
            If MainMode = LayoutMode.Queue Then

                'Error Checking (Should never happen) - Shouldn't be able to click Previous button without a selected row
                If GridHasCheckedRow() = False Then
                    EnableDisableFields()
                    Exit Sub
                End If

                'Loop through all the rows and move the CURRENT ROW's checkbox is true
                grdQueueResults.EndEdit()
                ' Scans upward from the row above the current one. At row 0, or when no earlier
                ' row is checked, the current row is kept.
                For intCurrentRow = grdQueueResults.RowIndex - 1 To 0 Step -1
                    If CBool(grdQueueResults.GetCellValue(0, intCurrentRow)) Then
                        grdQueueResults.GoToRow(intCurrentRow)
                        EnableDisableFields()
                        Exit Sub
                    End If
                Next intCurrentRow

            End If

            'OTHER TWO 'NON-QUEUE' MODES
            If MainMode = LayoutMode.PurchaseOrder Then
                intCurrentRow = grdPOResults.RowIndex
                ' At the first row this asks for row -1. Any exception the grid raises is
                ' swallowed, and EnableDisableFields still runs.
                grdPOResults.GoToRow(intCurrentRow - 1)
            End If

            If MainMode = LayoutMode.Requisition Then
                intCurrentRow = grdReqResults.RowIndex
                grdReqResults.GoToRow(intCurrentRow - 1)
            End If

        Catch ex As Exception
            'do nothing
        End Try

        'Reset the disable/enable functions
        EnableDisableFields()

    End Sub

    Public Sub MoveToNextInGrid()

        'Moves to next row based on the mode

        Dim intCurrentRow As Integer = 0

        Try

            'QUEUE MODE
            If MainMode = LayoutMode.Queue Then

                'Error Checking (Should never happen) - Shouldn't be able to click Next button without a selected row
                If GridHasCheckedRow() = False Then
                    EnableDisableFields()
                    Exit Sub
                End If

                'Loop through all the rows and move to first record who's checkbox is true
                grdQueueResults.EndEdit()
                ' Scans downward from the row below the current one. At the last row, or when no
                ' later row is checked, the current row is kept.
                For intCurrentRow = grdQueueResults.RowIndex + 1 To grdQueueResults.RowCount - 1
                    If CBool(grdQueueResults.GetCellValue(0, intCurrentRow)) Then
                        grdQueueResults.GoToRow(intCurrentRow)
                        EnableDisableFields()
                        Exit Sub
                    End If
                Next intCurrentRow

            End If

            'OTHER TWO 'NON-QUEUE' MODES
            If MainMode = LayoutMode.PurchaseOrder Then
                intCurrentRow = grdPOResults.RowIndex
                ' At the last row this asks for one past the end. Any exception is swallowed.
                grdPOResults.GoToRow(intCurrentRow + 1)
            End If

            If MainMode = LayoutMode.Requisition Then
                intCurrentRow = grdReqResults.RowIndex
                grdReqResults.GoToRow(intCurrentRow + 1)
            End If

        Catch ex As Exception
            'do nothing
        End Try

        'Reset the disable/enable functions
        EnableDisableFields()

    End Sub

    Public Sub MoveToLastInGrid()

        Try

            'QUEUE MODE
            If MainMode = LayoutMode.Queue Then

                'Error Checking (Should never happen)
                If GridHasCheckedRow() = False Then
                    EnableDisableFields()
                    Exit Sub
                End If

                'Loop through all the rows and move to last record whose checkbox is true
                Dim intCurrentRow As Integer = 0
                grdQueueResults.EndEdit()
                For intCurrentRow = grdQueueResults.RowCount - 1 To 0 Step -1
                    If CBool(grdQueueResults.GetCellValue(0, intCurrentRow)) Then
                        grdQueueResults.GoToRow(intCurrentRow)
                        EnableDisableFields()
                        Exit Sub
                    End If
                Next intCurrentRow

            End If

            'OTHER TWO 'NON-QUEUE' MODES
            Dim currentRow As Integer = 0
            If MainMode = LayoutMode.PurchaseOrder Then
                currentRow = grdPOResults.RowCount
                ' RowCount - 1 is the last row index. For an empty grid this asks for -1, and any
                ' exception is swallowed.
                grdPOResults.goToRow(currentRow - 1)
            End If

            If MainMode = LayoutMode.Requisition Then
                currentRow = grdReqResults.RowCount
                grdReqResults.goToRow(currentRow - 1)
            End If

        Catch ex As Exception
            'do nothing
        End Try

        'Reset the disable/enable functions
        EnableDisableFields()

    End Sub

#End Region

#Region "Public Sub"

    Public Sub TerminateApplication(ByVal sender As System.Object, ByVal reason As System.String) Implements ITerminator.TerminateApplication

        ' Set before Exit because nothing after Environment.Exit runs; the process ends with exit
        ' code -1.
        _IsForcedTermination = True
        System.Environment.Exit(-1)

    End Sub

#End Region

#Region "Protected Function"

    ''' <summary>
    ''' Sends the queue request and blocks, pumping messages, until processing finishes. No value is
    ''' assigned to the function result, so callers get Nothing.
    ''' </summary>
    Protected Friend Function getQueueData(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy) As String()

        Dim strTemp As String = ""
        Dim structCommand As ServerCommandInfo

        'Format the input to send to the server for the queue
        Try
            ' Mid$ overwrites characters in place and never lengthens the string, so the buffer is
            ' padded to its full 120-character width first. The fields then land at fixed columns:
            ' district 1-2, year 3-4, superuser queue 21-32.
            strTemp = strTemp.PadRight(120, " ")
            'District
            Mid$(strTemp, 1, 2) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
            'Fiscal Year
            Mid$(strTemp, 3, 2) = _QueueCurrentYear
            'Add Requis entered from Purchases Menu (Only avalable to Superuser with G88)
            If modGlobal.strSuperuserQueue.Trim <> "" Then
                ' CRQARDate is 21, so this 12-character field fills columns 21 to 32. PadRight
                ' fills a short value with spaces, and Mid$ cuts a longer one to 12.
                Mid$(strTemp, CRQARDate, 12) = modGlobal.strSuperuserQueue.PadRight(12, " ")
            End If
        Catch ex As Exception
            'just in case.  If a field is missing it is probably on the last line of the input
        End Try

        'Get the worklist data for Queue Tab
        'Wait for socket to end of receiving an error before sending the next
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        ' Set before sending so the wait loop after SendCommand holds until the flag is cleared
        ' again. While one request runs, any other request made through DoEvents stops at its own
        ' first wait loop.
        modGlobal._IsProcessing = True

        'Tell our callback to keep the populated property
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        'Make sure no records are previously cached
        _SCB.ResetRecords()

        'Show our status messages
        _SCB.SuppressStatus = False

        'Tell user what is going on
        DisplayStatus("Registering Callback Delegate..")

        'Assign our callback procedure to our socket's ProcessCommand event
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn

        'NotifyOnTimeout will let us know if the server does not respond within
        'the SocketProxy's timeout period
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Load all records for the queue
        DisplayStatus("Sending query to server..")
        ' _SearchSocket is Shared, so this assignment replaces the proxy for every frmMain
        ' instance, not just this one.
        _SearchSocket = SearchSocket

        'Each command series MUST set the taskInfo at the beginning to tell the server what program to execute to perform the requested command
        _SearchSocket.TaskInfo = New ServerTaskInfo(lsTaskID:="GLD", lsProgram:="GLPXCM", lsDescription:="GENERAL")

        'Send the command with the formatted string read above
        structCommand = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "01", "00", "N", strTemp)
        With _SearchSocket
            .CommandInfo = structCommand
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")
        ' DoEvents keeps the form painting and responding during the wait, which also lets other
        ' event handlers run inside this call. If _IsProcessing is never cleared, this loop never
        ' ends.
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Kill the status display (safety)
        DisplayStatus("")

    End Function

    ''' <summary>
    ''' Same flow as getQueueData, but sends the legend command and falls back to the user's
    ''' district and year when the values are not numeric.
    ''' </summary>
    Protected Friend Function getLegendData(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy) As String()

        Dim strTemp As String = ""
        Dim structCommand As ServerCommandInfo

        'Format the input to send to the server for the queue
        Try
            strTemp = strTemp.PadRight(120, " ")
            'District
            Mid$(strTemp, 1, 2) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
            'Fiscal Year
            Mid$(strTemp, 3, 2) = _QueueCurrentYear
            'Fall back to the user's district and year if they are not numeric
            If Not IsNumeric(strTemp.Substring(0, 2)) Then
                Mid$(strTemp, 1, 2) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
            End If
            If Not IsNumeric(strTemp.Substring(2, 2)) Then
                Mid$(strTemp, 3, 2) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
            End If
            'Add Requis entered from Purchases Menu (Only avalable to Superuser with G88)
            If modGlobal.strSuperuserQueue.Trim <> "" Then
                Mid$(strTemp, CRQARDate, 12) = modGlobal.strSuperuserQueue.PadRight(12, " ")
            End If
        Catch ex As Exception
            'just in case.  If a field is missing it is probably on the last line of the input
        End Try

        'Get the worklist data for Queue Tab
        'Wait for socket to end of receiving an error before sending the next
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        modGlobal._IsProcessing = True

        'Tell our callback to keep the populated property
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        'Make sure no records are previously cached
        _SCB.ResetRecords()

        'Show our status messages
        _SCB.SuppressStatus = False

        'Tell user what is going on
        DisplayStatus("Registering Callback Delegate..")

        'Assign our callback procedure to our socket's ProcessCommand event
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn

        'NotifyOnTimeout will let us know if the server does not respond within
        'the SocketProxy's timeout period
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Load all records for the legend
        DisplayStatus("Sending query to server..")
        _SearchSocket = SearchSocket

        'Each command series MUST set the taskInfo at the beginning to tell the server what program to execute to perform the requested command
        _SearchSocket.TaskInfo = New ServerTaskInfo(lsTaskID:="GLD", lsProgram:="GLPXCM", lsDescription:="GENERAL")

        'Send the command with the formatted string read above
        structCommand = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "02", "00", "N", strTemp)
        With _SearchSocket
            .CommandInfo = structCommand
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Kill the status display (safety)
        DisplayStatus("")

    End Function

    ''' <summary>
    ''' Builds the approval request from the current queue grid row and any PO number the user
    ''' entered, then waits for the server.
    ''' </summary>
    Protected Friend Function GetReqApproval(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy) As String()

        'Sends the Requisition Approval command
        Dim strTemp As String = ""
        Dim structCommand As ServerCommandInfo

        'Format the output to send to the server
        Try
            ' Buffer layout is 556 characters: requisition in columns 1-18, flag in column 19
            ' (CReqWithoutAccts), PO flag in 28, PO number in 29-34. If either grid cell is
            ' Nothing, PadRight throws, the remaining fields stay blank, and the command is still
            ' sent.
            strTemp = strTemp.PadRight(556, " ")
            'Requis Number
            Mid$(strTemp, 1, 18) = CType(grdQueueResults(15, grdQueueResults.RowIndex).Value, String).PadRight(18, " ")
            'Slot to tell if Req needed to refer to a purch agent
            Mid$(strTemp, CReqWithoutAccts, 1) = CType(grdQueueResults(10, grdQueueResults.RowIndex).Value, String).PadRight(1, " ")
            'PO Number if the user does not have authority to create a PO
            If _booPONumEntered = True Then
                Mid$(strTemp, 28, 1) = "Y"
                ' Mid writes at most 6 characters. A shorter PO number leaves the rest of columns
                ' 29-34 as spaces.
                Mid$(strTemp, 29, 6) = _SetPONumber
                ' Cleared so a PO number entered once goes out with only one request. If an
                ' earlier line in this Try throws, this reset is skipped and the flag stays set.
                _booPONumEntered = False
            End If
        Catch ex As Exception
            'Ignore errors - just in case.  There would be an error if the grid is empty.
        End Try

        'Wait for socket to end of receiving an error before sending the next
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        modGlobal._IsProcessing = True
        _booUpdateSuccess = False
        _booEnterPONumber = False

        'Tell our callback to keep the populated property
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        'Make sure no records are previously cached
        _SCB.ResetRecords()

        'Show our status messages
        _SCB.SuppressStatus = False

        'Tell user what is going on
        DisplayStatus("Registering Callback Delegate..")

        'Assign our callback procedure to our socket's ProcessCommand event
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn

        'NotifyOnTimeout will let us know if the server does not respond within
        'the SocketProxy's timeout period
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Send the approval
        DisplayStatus("Sending query to server..")
        _SearchSocket = SearchSocket

        'Each command series MUST set the taskInfo at the beginning to tell the server what program to execute to perform the requested command
        _SearchSocket.TaskInfo = New ServerTaskInfo(lsTaskID:="GLD", lsProgram:="GLPXCM", lsDescription:="GENERAL")

        'Send the command the command with the formatted string read above
        structCommand = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "06", "00", "N", strTemp)
        With _SearchSocket
            .CommandInfo = structCommand
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for the server to finish sending the data
        DisplayStatus("Query sent waiting for server..")
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Kill the status display (safety)
        DisplayStatus("")

    End Function

    ''' <summary>
    ''' Builds the PO number request from the stored queue selection. Columns 35-36 are set to "00".
    ''' </summary>
    Protected Friend Function GetPONumber(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy) As String()

        'Sends the Read for PO Number
        Dim strTemp As String = ""
        Dim structCommand As ServerCommandInfo

        'Format the input to send to the server
        Try
            ' Same 556-character layout as the approval request, but the requisition and flag come
            ' from the stored queue selection rather than from the grid.
            strTemp = strTemp.PadRight(556, " ")
            'Requis Number
            Mid(strTemp, 1, 18) = QueueSelectedSeqSuf.PadRight(18, " ")
            'Slot to tell if Req needed to refer to a purch agent
            Mid(strTemp, CReqWithoutAccts, 1) = QueueReqReferredFlag.PadRight(1, " ")
            'PO Number if the user does not have authority to create a PO
            If _booPONumEntered = True Then
                Mid(strTemp, 28, 1) = "Y"
                Mid(strTemp, 29, 6) = _SetPONumber
                _booPONumEntered = False
            End If
            'Reading for PO Number from Table (If this field is blank, server knows to read the table for a PO Number)
            Mid(strTemp, 35, 2) = "00"
        Catch ex As Exception
            'Ignore errors
        End Try

        'Wait for socket to end of receiving an error before sending the next
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        modGlobal._IsProcessing = True

        'Tell our callback to keep the populated property
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        'Make sure no records are previously cached
        _SCB.ResetRecords()

        'Show our status messages
        _SCB.SuppressStatus = False

        'Tell user what is going on
        DisplayStatus("Registering Callback Delegate..")

        'Assign our callback procedure to our socket's ProcessCommand event
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn

        'NotifyOnTimeout will let us know if the server does not respond within
        'the SocketProxy's timeout period
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Send Update for PO Header
        DisplayStatus("Sending update to server..")
        _SearchSocket = SearchSocket

        'Each command series MUST set the taskInfo at the beginning to tell the
        'server what program to execute to perform the requested command
        _SearchSocket.TaskInfo = New ServerTaskInfo(lsTaskID:="GLD", lsProgram:="GLPXCM", lsDescription:="GENERAL")

        'Send the command the command with the formatted string read above
        structCommand = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "13", "00", "N", strTemp)
        With _SearchSocket
            .CommandInfo = structCommand
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for the server to change all records:
        DisplayStatus("Update sent waiting for server..")
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Kill the status display (safety)
        DisplayStatus("")

    End Function

    ''' <summary>
    ''' Sends only the district in a 30-character buffer. It uses _MySocketProxy rather than a
    ''' passed-in proxy.
    ''' </summary>
    Protected Friend Function RoutingStatus() As String()

        Dim strTemp As String = ""
        Dim structCommand As ServerCommandInfo

        'Format the input to send to the server
        Try
            strTemp = strTemp.PadRight(30, " ")
            Mid(strTemp, 1, 2) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
        Catch ex As Exception
            'Ignore errors
        End Try

        'Wait for socket to end of receiving an error before sending the next
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        modGlobal._IsProcessing = True

        'Tell our callback to keep the populated property
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        'Make sure no records are previously cached
        _SCB.ResetRecords()

        'Show our status messages
        _SCB.SuppressStatus = False

        'Tell user what is going on
        DisplayStatus("Registering Callback Delegate..")

        'Assign our callback procedure to our socket's ProcessCommand event
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn

        'NotifyOnTimeout will let us know if the server does not respond within
        'the SocketProxy's timeout period
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Request the routing status
        DisplayStatus("Sending update to server..")
        ' Uses the form's own proxy, and this also replaces the shared _SearchSocket.
        _SearchSocket = _MySocketProxy

        'Each command series MUST set the taskInfo at the beginning to tell the
        'server what program to execute to perform the requested command
        _SearchSocket.TaskInfo = New ServerTaskInfo(lsTaskID:="GLD", lsProgram:="GLPXCM", lsDescription:="GENERAL")

        'Send the command with the formatted string read above
        structCommand = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "15", "00", "N", strTemp)
        With _SearchSocket
            .CommandInfo = structCommand
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for the server to finish
        DisplayStatus("Update sent waiting for server..")
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Kill the status display (safety)
        DisplayStatus("")

    End Function

    Protected Friend Function GetQueueRecords() As String()

        Dim strTemp As String = ""
        Dim structCommand As ServerCommandInfo

        'Format the input to send to the server
        Try
            ' CPOType (22) is used here as the total buffer width. Only the district in columns
            ' 1-2 is filled; the rest stays spaces.
            strTemp = strTemp.PadRight(CPOType, " ")
            Mid(strTemp, 1, 2) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
        Catch ex As Exception
            'Ignore errors
        End Try

        'Wait for socket to end of receiving an error before sending the next
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        modGlobal._IsProcessing = True

        'Tell our callback to keep the populated property
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        'Make sure no records are previously cached
        _SCB.ResetRecords()

        'Show our status messages
        _SCB.SuppressStatus = False

        'Tell user what is going on
        DisplayStatus("Registering Callback Delegate..")

        'Assign our callback procedure to our socket's ProcessCommand event
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn

        'NotifyOnTimeout will let us know if the server does not respond within
        'the SocketProxy's timeout period
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Request the queue records
        DisplayStatus("Sending update to server..")
        _SearchSocket = _MySocketProxy

        'Each command series MUST set the taskInfo at the beginning to tell the
        'server what program to execute to perform the requested command
        _SearchSocket.TaskInfo = New ServerTaskInfo(lsTaskID:="GLD", lsProgram:="GLPXCM", lsDescription:="GENERAL")

        'Send the command the command with the formatted string read above
        structCommand = New ServerCommandInfo(_SearchSocket.TaskInfo, "13", "05", "00", "N", strTemp)
        With _SearchSocket
            .CommandInfo = structCommand
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for the server to change all records:
        DisplayStatus("Getting queue records for district...")
        Do Until modGlobal._IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Kill the status display (safety)
        DisplayStatus("")

    End Function

#End Region

#Region "Private Function"

    ''' <summary>
    ''' Requests quick-view data for the selected PO or requisition in the current mode. It skips
    ''' the request when the selection matches the last one stored.
    ''' </summary>
    Private Function GetPOQuickViewData() As String

        Dim poQuickViewData As String

        'Just return empty string if the user previously select the same PO/REQ
        'Return Statment will error the calling function to stay with the OLD data
        If MainMode = LayoutMode.PurchaseOrder _
                AndAlso _LastPOQuickViewPONum = POGridSelectedPO _
                AndAlso _LastPOQuickViewReqNum = POGridSelectedReq Then

            ' An empty string tells the caller the selection has not changed since the last
            ' request, so no request is sent.
            Return ""

        ElseIf MainMode = LayoutMode.Requisition _
                AndAlso _LastPOQuickViewPONum = ReqGridSelectedPO _
                AndAlso _LastPOQuickViewReqNum = ReqGridSelectedReq Then

            Return ""

        ElseIf MainMode = LayoutMode.Queue _
                AndAlso _LastPOQuickViewPONum = "" _
                AndAlso _LastPOQuickViewReqNum = QueueSelectedReq Then

            Return ""

        End If

        _booPOQuickViewHasData = False
        poQuickViewData = Nothing

        Dim strTemp As String = ""
        Dim cmd As ServerCommandInfo

        'Format the field sent to the server
        Try
            ' Buffer is 84 characters. Requisition and PO numbers are trimmed and zero-filled on
            ' the left to 10 digits, e.g. "1234" becomes "0000001234", in columns 5-14 and 15-24.
            strTemp = strTemp.PadRight(84, " ")
            If MainMode = LayoutMode.PurchaseOrder Then
                'Distrct
                Mid(strTemp, 1, 2) = POSelectedDist
                'Fiscal Year
                Mid(strTemp, 3, 4) = POSelectedFY
                'Requisition
                Mid(strTemp, 5, 10) = POGridSelectedReq.Trim.PadLeft(10, CChar("0"))
                'PO
                Mid(strTemp, 15, 10) = POGridSelectedPO.Trim.PadLeft(10, CChar("0"))
                'Store the last PO/Req Number so the user does not pass thru the routine
                _LastPOQuickViewPONum = POGridSelectedPO
                _LastPOQuickViewReqNum = POGridSelectedReq
            End If
            If MainMode = LayoutMode.Requisition Then
                'District
                Mid(strTemp, 1, 2) = ReqSelectedDist
                'Fiscal Year
                Mid(strTemp, 3, 4) = ReqSelectedFY
                'Requisition
                Mid(strTemp, 5, 10) = ReqGridSelectedReq.Trim.PadLeft(10, CChar("0"))
                'PO
                Mid(strTemp, 15, 10) = ReqGridSelectedPO.Trim.PadLeft(10, CChar("0"))
                _LastPOQuickViewPONum = ReqGridSelectedPO
                _LastPOQuickViewReqNum = ReqGridSelectedReq
            End If
            If MainMode = LayoutMode.Queue Then
                'District
                Mid(strTemp, 1, 2) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                'Fiscal Year
                Mid(strTemp, 3, 4) = _QueueCurrentYear
                'Requisition
                Mid(strTemp, 5, 10) = QueueSelectedReq.Trim.PadLeft(10, CChar("0"))
                'PO
                Mid(strTemp, 15, 10) = ""
                _LastPOQuickViewPONum = ""
                _LastPOQuickViewReqNum = QueueSelectedReq
            End If
        Catch ex As Exception
            'Ignore errors - just in case
        End Try

        'Wait for socket to end of receiving an error before sending the next
        Do Until _IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        'Tell our callback to keep the populated property
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        'Make sure no records are previously cached
        _SCB.ResetRecords()

        'Show our status messages
        _SCB.SuppressStatus = False

        'Tell user what is going on
        DisplayStatus("Registering Callback Delegate..")

        'Assign our callback procedure to our socket's ProcessCommand event
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn

        'NotifyOnTimeout will let us know if the server does not respond wit
        'the SocketProxy's timeout period
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Request the quick view data
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy

        'Each command series MUST set the taskInfo at the beginning to tell the
        'server what program to execute to perform the requested command
        _SearchSocket.TaskInfo = New ServerTaskInfo(lsTaskID:="GLD", lsProgram:="GLPXCM", lsDescription:="GENERAL")

        'Send the command the command with the formatted string read above
        cmd = New ServerCommandInfo(_SearchSocket.TaskInfo, "05", "02", "00", "N", strTemp)
        With _SearchSocket
            .CommandInfo = cmd
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for the server to change all records:
        DisplayStatus("Query sent waiting for server..")
        Do Until _IsProcessing = False
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Kill the status display (safety)
        DisplayStatus("")

        Return poQuickViewData

    End Function

#End Region

End Class
