Public Class RoutingDebugTmp
    Implements IClassFixture(Of ProgramFixture)
    Private ReadOnly _Program As ProgramFixture
    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
    End Sub
    <Fact>
    Public Sub Dbg()
        Dim draft As New Requisition
        TestSupport.OnUi(Sub() draft.RequisitionRecord("01", "27", "000108", "000000"))
        TestSupport.BeginOnUi(Sub()
                                  AddHandler Application.ThreadException, Sub(o, e) IO.File.AppendAllText("/tmp/rj/dbgex.txt", e.Exception.ToString)
                                  Try
                                      Call New frmShow("frmRQInspect", draft).ShowDialog(_Program.MainForm)
                                  Catch ex As Exception
                                      IO.File.AppendAllText("/tmp/rj/dbgex.txt", ex.ToString)
                                  End Try
                              End Sub)
        Dim f As frmShow = TestSupport.WaitForForm(Of frmShow)()
        TestSupport.OnUi(Sub() TestSupport.PumpUntil(Function() False, 3000))
        Dim info As String = TestSupport.OnUi(Function() "items=" & f.lstData.Items.Count & " wait=" & String.Join(",", Application.OpenForms.OfType(Of frmWait).Select(Function(w) w.Visible.ToString)) & " proc=" & modGlobal._IsProcessing & " enabled=" & f.Enabled & " lbl=" & f.lblReqNo.Text)
        IO.File.WriteAllText("/tmp/rj/dbg.txt", info & " group=" & TestSupport.OnUi(Function() f.lblGroup.Text) & " po=" & TestSupport.OnUi(Function() f.lblPONumber.Text))
    End Sub
End Class
