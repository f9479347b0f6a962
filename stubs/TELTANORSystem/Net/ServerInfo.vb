' Stands in for the framework's task and command descriptors (TELTANORDataStructures.ServerTaskInfo and
' ServerCommandInfo) that the program hands to TELTANORSocketProxy.SendCommand.

Namespace TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

    ''' <summary>
    ''' Which server program a command goes to: application, module and task. A value type, so a
    ''' field of this type can be filled with With ... End With without New.
    ''' </summary>
    Public Structure ServerTaskInfo
        Public Task_App As String
        Public Task_Module As String
        Public Task_Task As String

        Public Sub New(ByVal lsTaskID As String, ByVal lsProgram As String, ByVal lsDescription As String)
            Task_App = lsTaskID
            Task_Module = lsProgram
            Task_Task = lsDescription
        End Sub

        Public Overrides Function ToString() As String
            Return Task_App & "/" & Task_Module & "/" & Task_Task
        End Function
    End Structure

    ''' <summary>
    ''' One command for the application server: command and option numbers, status, the wait flag
    ''' and the criteria text. RecordSize is the length of the criteria as a four-digit string.
    ''' </summary>
    Public Class ServerCommandInfo
        Public TaskInfo As ServerTaskInfo
        Public Command As String
        Public CmdOption As String
        Public Status As String
        Public Flag As String
        Public Criteria As String
        Private _RecordSize As String

        Public Sub New(ByVal taskInfo As ServerTaskInfo, ByVal command As String, ByVal cmdOption As String,
                       ByVal status As String, ByVal flag As String, ByVal criteria As String)
            Me.TaskInfo = taskInfo
            Me.Command = command
            Me.CmdOption = cmdOption
            Me.Status = status
            Me.Flag = flag
            Me.Criteria = If(criteria, "")
        End Sub

        ''' <summary>Length of the criteria, four digits; defaults to the criteria's own length.</summary>
        Public Property RecordSize As String
            Get
                If _RecordSize Is Nothing Then Return Criteria.Length.ToString.PadLeft(4, "0"c)
                Return _RecordSize
            End Get
            Set(value As String)
                _RecordSize = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Command & "/" & CmdOption & " st " & Status & " [" & Criteria & "]"
        End Function
    End Class

End Namespace
