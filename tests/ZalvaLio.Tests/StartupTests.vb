' The program starts the way a user starts it, to its main window with the user's queue filled.

Imports TELTANORSystem.AppServer
Imports TELTANORSystem.TELTANORNetBase

Public Class StartupTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _Program As ProgramFixture

    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
    End Sub

    <Fact>
    Public Sub StartsToTheQueueOfTheRequisitionsWaitingForTheUser()
        ' The seed data's requisitions waiting at a step of the user's queues, in the user's year.
        Dim district As String = TELTANORClass.UserDiNo
        Dim year As String = TELTANORClass.UserYear
        Dim userQueues As List(Of String) = DataStore.FindAll("m_req_queue", "District", district, "Owner", TELTANORClass.UserName).
                                                Select(Function(q) q("RqqeQueue").Trim).ToList
        Dim waiting As List(Of String) = DataStore.FindAll("route", "District", district, "Year", year, "Status", "W").
                                             Where(Function(r) userQueues.Contains(r("Queue").Trim)).Select(Function(r) r("PrNo").Trim).OrderBy(Function(n) n).ToList

        Dim shown As List(Of String) = TestSupport.OnUi(
            Function()
                Dim grid = _Program.MainForm.grdQueueResults
                Return Enumerable.Range(0, grid.RowCount).Select(Function(i) CStr(grid.GetCellValue(2, i)).Trim).OrderBy(Function(n) n).ToList
            End Function)

        Assert.NotEmpty(waiting)
        Assert.Equal(waiting, shown)
        Assert.True(TestSupport.OnUi(Function() _Program.MainForm.grpQueue.Visible), "the queue screen shows")
    End Sub

End Class
