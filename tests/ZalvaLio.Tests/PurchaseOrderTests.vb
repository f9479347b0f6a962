' The purchase-order jobs, started as a user starts them: the main window's PO screen and its inspect
' form (frmPOInspect: inspect, change, extend, accounts, delete, override, PDFs, synchronization), the
' assignment of POs (frmAssignPONote, frmAssignMultiPO) and the list of approved POs.

Imports System.Reflection
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Public Class PurchaseOrderTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _Program As ProgramFixture

    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
    End Sub

#Region "Helpers"
    Private ReadOnly Property Main As frmMain
        Get
            Return _Program.MainForm
        End Get
    End Property

    ''' <summary>Reads a private field of a form (the tests see Friend members only).</summary>
    Private Shared Function Field(Of T)(ByVal target As Object, ByVal name As String) As T
        Dim f As FieldInfo = target.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Return CType(f.GetValue(target), T)
    End Function

    ''' <summary>Calls a private method of a form.</summary>
    Private Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType.GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).
            First(Function(x) x.Name = name AndAlso x.GetParameters.Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    ''' <summary>On the UI thread: the PO screen of the main window listing the POs of the range, with the row of the PO current.</summary>
    Private Sub SelectPO(ByVal poNo As String, Optional ByVal year As String = "27")
        TestSupport.OnUi(Sub()
                             Main.tsbPurchaseOrder.PerformClick()
                             Main.TeltanorPurchaseOrderLayout1.txtPOFrom.Text = "000001"
                             Main.TeltanorPurchaseOrderLayout1.txtPOTo.Text = "999999"
                             Invoke(Main, "LoadSearch")
                         End Sub)
        Dim found As Boolean = TestSupport.OnUi(
            Function()
                For i As Integer = 0 To Main.grdPOResults.RowCount - 1
                    Main.grdPOResults.GoToRow(i)
                    If Main.POGridSelectedPO.Trim = poNo AndAlso Main.POSelectedFY.Trim = year Then Return True
                Next
                Return False
            End Function)
        Assert.True(found, "PO " & poNo & "/" & year & " is listed on the PO screen")
    End Sub

    ''' <summary>Opens the inspect form on the current PO row the way a double-click does; returns it once it shows the PO.</summary>
    Private Function OpenInspect(ByVal poNo As String, Optional ByVal year As String = "27") As frmPOInspect
        SelectPO(poNo, year)
        ' A double-click on the row, as the user opens it.
        TestSupport.BeginOnUi(Sub() Invoke(Main, "grdPOResults_MouseDoubleClick", Main.grdPOResults, New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0)))
        Dim f As frmPOInspect = TestSupport.WaitForForm(Of frmPOInspect)()
        TestSupport.WaitUntil(Function() f.Enabled AndAlso f.txtPONumber.Text.Trim = poNo, "the inspect form shows PO " & poNo)
        Return f
    End Function

    ''' <summary>Closes a form on the UI thread without the unsaved-changes prompt.</summary>
    Private Sub CloseForm(ByVal f As Form)
        TestSupport.OnUi(Sub()
                             Dim dirty As FieldInfo = f.GetType.GetField("_booDirty", BindingFlags.Instance Or BindingFlags.NonPublic)
                             If dirty IsNot Nothing Then dirty.SetValue(f, False)
                             f.Close()
                         End Sub)
        TestSupport.WaitUntil(Function() Not f.Visible, "the " & f.GetType.Name & " closes")
    End Sub

    Private Shared Function POHeader(ByVal poNo As String, Optional ByVal year As String = "27") As StoreRow
        Return DataStore.Find("po_header", "PohxDist", "01", "PohxYear", year, "PohxNo", poNo)
    End Function

    Private Shared Function POLines(ByVal poNo As String, Optional ByVal year As String = "27") As List(Of StoreRow)
        Return DataStore.FindAll("po_detail", "PohxDist", "01", "PohxYear", year, "PohxNo", poNo)
    End Function
#End Region

    <Fact>
    Public Sub InspectShowsThePOItsVendorShipToAndAccounts()
        Dim f As frmPOInspect = OpenInspect("000504")
        Try
            TestSupport.OnUi(Sub()
                                 Assert.Equal("Office and classroom paper", f.txtDescription.Text.Trim)
                                 Assert.Equal("000101", f.txtVendor.Text.Trim)
                                 Assert.StartsWith("Acme School Supply", f.txtVenAddress.Text)
                                 Assert.StartsWith("Acme School Supply - Returns", f.txtAltAddress.Text)
                                 Assert.Equal(2, f.grdMain.RowCount)
                                 Assert.Equal("01-4100-001-100", CStr(f.grdMain.GetCellValue(2, 0)).Trim)
                                 Assert.Equal("750.00", CStr(f.grdMain.GetCellValue(3, 1)).Trim)
                                 Assert.True(f.tsbNext.Enabled, "Next is offered on a PO in the middle of the list ")
                             End Sub)
        Finally
            CloseForm(f)
        End Try
    End Sub

End Class
