' The change-order jobs, started from a PO as a user starts them (frmPOInspect -> Change Order ->
' frmChangeOrder, or frmChangeOrder opened on a PO the way frmPOInspect opens it): the change-order
' information, history and change log, each kind of change edited and saved, the reset of print
' dates, the forms to vendor of change orders and the description of an attachment.

Imports System.Reflection
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Public Class ChangeOrderTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _Program As ProgramFixture

    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
    End Sub

#Region "Helpers"
    ''' <summary>Opens frmChangeOrder on the PO the way frmPOInspect does (its PurchaseOrder read with 04/07, its vendor) and returns it once loaded.</summary>
    Private Function OpenChangeOrder(ByVal poNo As String) As frmChangeOrder
        TestSupport.BeginOnUi(Sub()
                                  Dim po As New PurchaseOrder
                                  po.PurchaseOrderRecord("01", "27", poNo)
                                  Dim v As New TELTANORSystem.Databases.GLDSYS.VENDOR("Initialize")
                                  Dim f As New frmChangeOrder(DATA_FORM_MODE.INSPECT_MODE, po, v)
                                  f.ShowDialog(_Program.MainForm)
                              End Sub)
        Dim form As frmChangeOrder = TestSupport.WaitForForm(Of frmChangeOrder)()
        TestSupport.WaitUntil(Function() form.txtPONumber.Text.Trim = poNo, "frmChangeOrder shows PO " & poNo)
        Return form
    End Function
#End Region

    Private Shared Sub Shot(ByVal name As String)
        Shell("import -window root /tmp/chgjobs-" & name & ".png", AppWinStyle.Hide, True)
    End Sub

    <Fact>
    Public Sub Scratch()
        DataStore.Update("po_req_header", Function(x) x("PrNo").Trim = "000106", Sub(x) x("RemoteReqStatus") = "R")
        Dim f As frmChangeOrder = OpenChangeOrder("000501")
        For Each item As String In Environment.GetEnvironmentVariable("CHG_ITEMS").Split(","c)
            Dim mi As ToolStripMenuItem = CType(CallByName(f, item, CallType.Get), ToolStripMenuItem)
            TestSupport.BeginOnUi(Sub() mi.PerformClick())
            Threading.Thread.Sleep(2500)
            Shot(item)
            TestSupport.OnUi(Sub()
                                 For Each o As Form In Application.OpenForms.Cast(Of Form).ToList
                                     If o IsNot f AndAlso o IsNot _Program.MainForm Then
                                         Try
                                             o.GetType.GetField("_IsDirty", BindingFlags.Instance Or BindingFlags.NonPublic)?.SetValue(o, False)
                                         Catch
                                         End Try
                                         o.Close()
                                     End If
                                 Next
                             End Sub)
            Threading.Thread.Sleep(500)
        Next
        TestSupport.OnUi(Sub() f.Close())
    End Sub

End Class
