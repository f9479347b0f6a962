' Stands in for the application server that the framework's socket proxy talks to. It runs in process:
' TELTANORSocketProxy.SendCommand hands each command to AppServer.Execute, which finds the handler for
' the command, lets it compute the reply from the data store (DataStore.vb) and returns the reply
' messages; the proxy delivers them later on the sender's message loop.
'
' ===== API for the handler files (one file per area: AppServer/Handlers.<Area>.vb) =====
'
' A handler is a Shared Sub of any class in this assembly, marked with ServerCommand:
'
'     <ServerCommand("GLPXCM", "03", "15")>
'     Public Shared Sub RoutingStatus(ByVal req As ServerRequest, ByVal reply As ServerReply)
'         Dim user As StoreRow = DataStore.Find("users", "UserName", req.UserName)
'         ...
'         reply.SendRecords(list_of_fixed_width_strings, 30)   ' 01, 02 (chunks), 03
'     End Sub
'
' - ServerCommand(module, command, option): module is the task's Task_Module (GLD, GLPXCM, POCO,
'   PROSET, ...) or "*" for any; App:="QHRE" narrows it to one Task_App. A handler for the exact
'   module wins over "*". AllowMultiple, so one method can serve several commands. Nothing else is to
'   be edited: the core finds the handlers by reflection on first use. (Tests can also add one at
'   run time: AppServer.Register(module, command, option, handler) wins over the marked methods; a
'   handler of Nothing leaves the command unanswered.)
' - Most commands answer 01 start, 02 data..., 03 end (or 01, 04 error text); a few callers act on
'   the first message only and need one message with status 00 (e.g. 36/01: reply.Message("00", ...)).
'   Read the caller's handler before choosing the shape.
' - Diagnosis: with ZALVALIO_SERVER_LOG set to a file name, every command and the header of every
'   reply message (or "no handler") is appended to that file; AppServer.Log keeps the requests.
' - ServerRequest: TaskApp, TaskModule, TaskTask, Command, CmdOption, Status, Flag, Criteria,
'   RecordSize, DataType ("QDBI"), UserName, District, Year (the logged-on user's), Crit(start, len)
'   (1-based, trimmed, blank past the end).
' - ServerReply builds the messages the callers parse (header strCmd/strOption echo the request):
'     Start(recSize)                 status 01 (request accepted)
'     Data(records, recSize)         status 02 messages, at most RecordsPerMessage records each,
'                                    strInfo = the records joined, each padded/cut to recSize
'     Done(Optional recSize)         status 03 (end; carries the record size for SplitRecords)
'     Fail(text)                     status 04 with the error text in strInfo
'     Message(status, info, recSize, numRecs)   any other message
'     SendRecords(records, recSize)  = Start + Data + Done (an empty list gives 01, 03)
'     SendError(text)                = Start + Fail
'   A handler that adds no message still answers (the caller gets nothing); only a command with no
'   handler at all stays unanswered and ends in NotifyServerTimeout (after ZALVALIO_SERVER_TIMEOUT_MS,
'   default 1500). On the client, src/MySocketCallBack raises NotifyProcessCommand for every message;
'   in CACHE_RECORDS mode it also keeps the strInfo of each 02 message in Records and raises
'   NotifyReceiveComplete on the 03 (or 04) message, whose strRec_Size the callers use to split.
' - Data store (DataStore.vb): seed tables are tab-separated text files in stubs/data/<table>.tsv
'   (header line of column names, '#' comment lines, \t \n \\ escapes). They are copied to the
'   working folder (ZALVALIO_DATA_DIR, default <LocalApplicationData>/ZalvaLio/data) the first time a
'   table is used, and all changes are saved there. To add a seed table, drop a .tsv file into
'   stubs/data/: the project copies every stubs/data/*.tsv to the output folders.
'     DataStore.Rows(table) As List(Of StoreRow)        all rows (live; call Save after editing)
'     DataStore.Find(table, col, value[, col, value...]) first row matching, or Nothing
'     DataStore.FindAll(table, col, value[, ...])       matching rows;  Find/FindAll(table, predicate)
'     DataStore.Add(table, row) / NewRow(table)          add a row (NewRow has every column blank)
'     DataStore.Update(table, predicate, action)         apply action to the matching rows, then save
'     DataStore.Delete(table, predicate)                 remove matching rows, then save
'     DataStore.Save(table)                              write the table back to the working folder
'     DataStore.NextNumber(district, counter)            next value of a district counter (counters.tsv)
'     StoreRow(col) reads/writes a column as text ("" when missing); row.Int(col), row.Dec(col)
'     DataStore.Reset()                                  forget loaded tables (tests switch ZALVALIO_DATA_DIR)
'   Table names are lower case. Core tables (net): users, usersec, settings, modulesec, districts,
'   district_years, fiscal_years, counters, m_po_type, m_buyer_master.
' - Fixed-width helpers: Fixed.Left(s, n) pads right/cuts, Fixed.Right(s, n) pads left with spaces,
'   Fixed.Zero(value, n) zero-fills numbers, Fixed.Signed(amount, n, decimals) writes a signed zoned
'   number (sign in the last character, implied decimals; read back by CoreRoutines.HPSignedNumToVar).
'   Fixed.AuditTime(d) writes an audit time of eight digits (HHmmss and "00").

Imports System.Reflection
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Namespace TELTANORSystem.AppServer

    ''' <summary>Marks a Shared Sub(ServerRequest, ServerReply) as the handler of a command.</summary>
    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
    Public Class ServerCommandAttribute
        Inherits Attribute

        Public ReadOnly TaskModule As String
        Public ReadOnly Command As String
        Public ReadOnly CmdOption As String
        ''' <summary>Optional Task_App filter ("" = any).</summary>
        Public Property App As String = ""

        Public Sub New(ByVal taskModule As String, ByVal command As String, ByVal cmdOption As String)
            Me.TaskModule = taskModule
            Me.Command = command
            Me.CmdOption = cmdOption
        End Sub
    End Class

    ''' <summary>One command as the server receives it.</summary>
    Public Class ServerRequest
        Public ReadOnly TaskApp As String
        Public ReadOnly TaskModule As String
        Public ReadOnly TaskTask As String
        Public ReadOnly Command As String
        Public ReadOnly CmdOption As String
        Public ReadOnly Status As String
        Public ReadOnly Flag As String
        Public ReadOnly Criteria As String
        Public ReadOnly RecordSize As String
        Public ReadOnly DataType As String

        Public Sub New(ByVal task As ServerTaskInfo, ByVal cmd As ServerCommandInfo, ByVal dataType As String)
            TaskApp = If(task.Task_App, "").Trim
            TaskModule = If(task.Task_Module, "").Trim
            TaskTask = If(task.Task_Task, "").Trim
            Command = If(cmd.Command, "").Trim
            CmdOption = If(cmd.CmdOption, "").Trim
            Status = If(cmd.Status, "").Trim
            Flag = If(cmd.Flag, "").Trim
            Criteria = If(cmd.Criteria, "")
            RecordSize = cmd.RecordSize
            Me.DataType = dataType
        End Sub

        ''' <summary>The logged-on user (the session the command comes from).</summary>
        Public ReadOnly Property UserName As String
            Get
                Return TELTANORNetBase.TELTANORClass.UserName
            End Get
        End Property

        Public ReadOnly Property District As String
            Get
                Return TELTANORNetBase.TELTANORClass.UserDiNo
            End Get
        End Property

        Public ReadOnly Property Year As String
            Get
                Return TELTANORNetBase.TELTANORClass.UserYear
            End Get
        End Property

        ''' <summary>Field of the criteria, 1-based, trimmed; "" past the end.</summary>
        Public Function Crit(ByVal start As Integer, ByVal length As Integer) As String
            If start > Criteria.Length Then Return ""
            Return Mid(Criteria, start, length).Trim
        End Function

        Public Overrides Function ToString() As String
            Return TaskApp & "/" & TaskModule & " " & Command & "/" & CmdOption & " st " & Status & " [" & Criteria & "]"
        End Function
    End Class

    ''' <summary>One reply message: the header fields and strInfo.</summary>
    Public Class ServerMessage
        Public Cmd As String
        Public CmdOption As String
        Public Status As String
        Public RecordSize As Integer
        Public NumRecords As Integer
        Public Info As String
    End Class

    ''' <summary>The messages a handler sends back, in order.</summary>
    Public Class ServerReply
        ''' <summary>Records carried by one data message at most.</summary>
        Public Shared RecordsPerMessage As Integer = 50

        Private ReadOnly _Request As ServerRequest
        Public ReadOnly Messages As New List(Of ServerMessage)
        Private _LastRecordSize As Integer

        Public Sub New(ByVal request As ServerRequest)
            _Request = request
        End Sub

        Public Sub Message(ByVal status As String, ByVal info As String, ByVal recSize As Integer, ByVal numRecs As Integer)
            Messages.Add(New ServerMessage With {.Cmd = _Request.Command, .CmdOption = _Request.CmdOption, .Status = status,
                                                 .RecordSize = recSize, .NumRecords = numRecs, .Info = If(info, "")})
        End Sub

        Public Sub Start(Optional ByVal recSize As Integer = 0)
            _LastRecordSize = recSize
            Message("01", "", recSize, 0)
        End Sub

        Public Sub Data(ByVal records As IEnumerable(Of String), ByVal recSize As Integer)
            _LastRecordSize = recSize
            Dim chunk As New System.Text.StringBuilder
            Dim count As Integer = 0
            For Each rec As String In records
                chunk.Append(Fixed.Left(rec, recSize))
                count += 1
                If count = RecordsPerMessage Then
                    Message("02", chunk.ToString, recSize, count)
                    chunk.Clear()
                    count = 0
                End If
            Next
            If count > 0 Then Message("02", chunk.ToString, recSize, count)
        End Sub

        Public Sub Done(Optional ByVal recSize As Integer = -1)
            If recSize < 0 Then recSize = _LastRecordSize
            Message("03", "", recSize, 0)
        End Sub

        Public Sub Fail(ByVal text As String)
            Message("04", text, If(text, "").Length, 0)
        End Sub

        Public Sub SendRecords(ByVal records As IEnumerable(Of String), ByVal recSize As Integer)
            Start(recSize)
            Data(records, recSize)
            Done(recSize)
        End Sub

        Public Sub SendError(ByVal text As String)
            Start()
            Fail(text)
        End Sub
    End Class

    ''' <summary>Fixed-width field helpers for building records.</summary>
    Public NotInheritable Class Fixed
        Private Sub New()
        End Sub

        ''' <summary>Left-aligned: padded with spaces on the right or cut to n.</summary>
        Public Shared Function Left(ByVal s As String, ByVal n As Integer) As String
            s = If(s, "")
            If s.Length >= n Then Return s.Substring(0, n)
            Return s.PadRight(n)
        End Function

        ''' <summary>Right-aligned: padded with spaces on the left or cut to the last n.</summary>
        Public Shared Function Right(ByVal s As String, ByVal n As Integer) As String
            s = If(s, "")
            If s.Length >= n Then Return s.Substring(s.Length - n)
            Return s.PadLeft(n)
        End Function

        ''' <summary>Zero-filled on the left to n characters.</summary>
        Public Shared Function Zero(ByVal value As Object, ByVal n As Integer) As String
            Dim s As String = If(value Is Nothing, "", value.ToString.Trim)
            If s.Length >= n Then Return s.Substring(s.Length - n)
            Return s.PadLeft(n, "0"c)
        End Function

        ''' <summary>An audit time of eight digits, HHmmss and "00", as the program reads it back (14:15:51 gives "14155100").</summary>
        Public Shared Function AuditTime(ByVal d As Date) As String
            Return d.ToString("HHmmss", Globalization.CultureInfo.InvariantCulture) & "00"
        End Function

        ''' <summary>Signed zoned number of n characters with implied decimals: -12.34 to 6 with 2 gives "00123M".</summary>
        Public Shared Function Signed(ByVal amount As Decimal, ByVal n As Integer, ByVal decimals As Integer) As String
            Dim scaled As Decimal = Math.Round(Math.Abs(amount) * CDec(Math.Pow(10, decimals)), 0, MidpointRounding.AwayFromZero)
            Dim digits As String = Zero(scaled.ToString("0", Globalization.CultureInfo.InvariantCulture), n)
            Dim lastDigit As Integer = AscW(digits(n - 1)) - AscW("0"c)
            Dim last As Char
            If amount < 0 Then
                last = If(lastDigit = 0, "}"c, ChrW(AscW("J"c) + lastDigit - 1))
            Else
                last = If(lastDigit = 0, "{"c, ChrW(AscW("A"c) + lastDigit - 1))
            End If
            Return digits.Substring(0, n - 1) & last
        End Function
    End Class

    ''' <summary>The server: dispatches each command to its handler.</summary>
    Public NotInheritable Class AppServer
        ''' <summary>Record layout family of this server.</summary>
        Public Const ServerDataType As String = "QDBI"

        Private Delegate Sub HandlerMethod(ByVal req As ServerRequest, ByVal reply As ServerReply)

        Private Class HandlerEntry
            Public Attr As ServerCommandAttribute
            Public Method As HandlerMethod
            Public Name As String
        End Class

        Private Shared _Handlers As List(Of HandlerEntry)
        Private Shared ReadOnly _Registered As New List(Of HandlerEntry)
        Private Shared ReadOnly _Lock As New Object

        ''' <summary>Commands received, newest last (for tests and diagnosis).</summary>
        Public Shared ReadOnly Log As New List(Of ServerRequest)

        Private Sub New()
        End Sub

        Private Shared Sub LoadHandlers()
            If _Handlers IsNot Nothing Then Return
            Dim list As New List(Of HandlerEntry)
            For Each t As Type In GetType(AppServer).Assembly.GetTypes()
                For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static)
                    For Each a As ServerCommandAttribute In m.GetCustomAttributes(GetType(ServerCommandAttribute), False)
                        list.Add(New HandlerEntry With {.Attr = a, .Name = t.Name & "." & m.Name,
                                 .Method = CType([Delegate].CreateDelegate(GetType(HandlerMethod), m), HandlerMethod)})
                    Next
                Next
            Next
            _Handlers = list
        End Sub

        Private Shared Sub WriteLog(ByVal line As String)
            Dim file As String = Environment.GetEnvironmentVariable("ZALVALIO_SERVER_LOG")
            If String.IsNullOrWhiteSpace(file) Then Return
            Try
                IO.File.AppendAllText(file, Now.ToString("HH:mm:ss.fff") & " " & line & Environment.NewLine)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Adds a handler at run time (tests); it is preferred to the marked methods for its command.
        ''' A handler of Nothing leaves the command unanswered, so the caller sees a timeout.
        ''' </summary>
        Public Shared Sub Register(ByVal taskModule As String, ByVal command As String, ByVal cmdOption As String, ByVal handler As Action(Of ServerRequest, ServerReply))
            Dim method As HandlerMethod = Nothing
            If handler IsNot Nothing Then method = Sub(r, p) handler(r, p)
            SyncLock _Lock
                _Registered.Insert(0, New HandlerEntry With {.Attr = New ServerCommandAttribute(taskModule, command, cmdOption),
                                   .Name = "registered " & command & "/" & cmdOption, .Method = method})
            End SyncLock
        End Sub

        ''' <summary>Removes the handlers added with Register.</summary>
        Public Shared Sub ClearRegistered()
            SyncLock _Lock
                _Registered.Clear()
            End SyncLock
        End Sub

        ''' <summary>Name of the handler that would serve the request, or Nothing.</summary>
        Public Shared Function HandlerFor(ByVal req As ServerRequest) As String
            Dim h As HandlerEntry = FindHandler(req)
            Return If(h Is Nothing, Nothing, h.Name)
        End Function

        Private Shared Function FindHandler(ByVal req As ServerRequest) As HandlerEntry
            LoadHandlers()
            Dim best As HandlerEntry = Nothing
            Dim bestScore As Integer = -1
            Dim candidates As New List(Of KeyValuePair(Of HandlerEntry, Integer))
            For Each h As HandlerEntry In _Registered
                candidates.Add(New KeyValuePair(Of HandlerEntry, Integer)(h, 10))
            Next
            For Each h As HandlerEntry In _Handlers
                candidates.Add(New KeyValuePair(Of HandlerEntry, Integer)(h, 0))
            Next
            For Each c As KeyValuePair(Of HandlerEntry, Integer) In candidates
                Dim h As HandlerEntry = c.Key
                If h.Attr.Command <> req.Command OrElse h.Attr.CmdOption <> req.CmdOption Then Continue For
                Dim score As Integer = c.Value
                If h.Attr.TaskModule = "*" Then
                ElseIf String.Equals(h.Attr.TaskModule, req.TaskModule, StringComparison.OrdinalIgnoreCase) Then
                    score += 2
                Else
                    Continue For
                End If
                If h.Attr.App <> "" Then
                    If Not String.Equals(h.Attr.App, req.TaskApp, StringComparison.OrdinalIgnoreCase) Then Continue For
                    score += 1
                End If
                If score > bestScore Then
                    best = h
                    bestScore = score
                End If
            Next
            Return best
        End Function

        ''' <summary>
        ''' Runs the command. Returns the reply messages, or Nothing when no handler serves the
        ''' command (the caller then sees a timeout). A handler that throws answers with status 04.
        ''' </summary>
        Public Shared Function Execute(ByVal req As ServerRequest) As ServerReply
            SyncLock _Lock
                Log.Add(req)
                Dim h As HandlerEntry = FindHandler(req)
                If h Is Nothing OrElse h.Method Is Nothing Then
                    Trace.WriteLine("AppServer: no handler for " & req.ToString)
                    WriteLog(req.ToString & " -> no handler (timeout)")
                    Return Nothing
                End If
                Dim reply As New ServerReply(req)
                Try
                    h.Method(req, reply)
                Catch ex As Exception
                    Trace.WriteLine("AppServer: " & h.Name & " failed: " & ex.ToString)
                    reply = New ServerReply(req)
                    reply.SendError("Server error: " & ex.Message)
                End Try
                WriteLog(req.ToString & " -> " & h.Name & ": " &
                         String.Join(", ", reply.Messages.Select(Function(m) m.Status & "(" & m.NumRecords & "x" & m.RecordSize & ")" &
                                                                  If(m.Status = "04", " " & m.Info, ""))))
                Return reply
            End SyncLock
        End Function
    End Class

End Namespace
