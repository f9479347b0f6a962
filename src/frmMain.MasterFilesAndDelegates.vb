' Builds two lookup tables from master-file dictionaries: one for PO types and one for buyers.
' Each table gets three string columns and a leading all-empty row. It then gets one row for each
' dictionary entry whose distribution number equals TELTANORClass.UserDiNo. After each table is
' built, its flag (booM_PO_Type, then booM_Buyer_Master) is set to True. The form also declares
' two delegate types and a layout-mode enum for use elsewhere in frmMain.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements TELTANORSystem.TELTANORNetBase.ITerminator

#Region " MASTERFILE DELEGATES "
    Private Sub LoadMFIntoDataSet()

        Try

            With _dtM_PO_TYPE

                ' Clear removes rows but not columns. A second call would empty the table and then
                ' throw at the first Columns.Add, so this method expects tables with no columns
                ' yet.
                .Clear()

                .Columns.Add("PotType", GetType(System.String))
                .Columns.Add("PotDesc", GetType(System.String))
                .Columns.Add("Description", GetType(System.String))

                'Add case 
                .CaseSensitive = True

                'Blank row
                Dim newRow As DataRow = .NewRow
                ' The empty row is always row 0, ahead of every master-file row, and has an empty
                ' Description.
                newRow("PotType") = ""
                newRow("PotDesc") = ""
                newRow("Description") = ""
                .Rows.Add(newRow)

                'populate the datatable
                If _POTypeDictionary IsNot Nothing Then

                    Dim definition As TELTANORSystem.Databases.GLDSYS.M_PO_TYPE
                    definition = Nothing
                    Dim definitionEnumerator As Dictionary(Of String, TELTANORSystem.TeltanorNetBase.IMasterFileRetriever).Enumerator
                    definitionEnumerator = _POTypeDictionary.GetEnumerator

                    ' Each dictionary value is cast with DirectCast. A value of another type
                    ' throws, which ends the loop through the Catch while keeping the rows already
                    ' added.
                    Do While definitionEnumerator.MoveNext

                        'Cast the object reference into this variable only once per iteration
                        'for performance reasons
                        definition = DirectCast(definitionEnumerator.Current.Value, TELTANORSystem.Databases.GLDSYS.M_PO_TYPE)
                        'filter if necessary
                        If definition.PotDist = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo Then

                            ' Only entries whose PotDist equals the current UserDiNo get here, so
                            ' a user sees only their own distribution's PO types.
                            newRow = .NewRow
                            newRow("PotType") = definition.PotType
                            newRow("PotDesc") = definition.PotDesc
                            ' For example, PotType "A" and PotDesc "Standard" give "A - Standard".
                            newRow("Description") = definition.PotType & " - " & definition.PotDesc
                            .Rows.Add(newRow)
                        End If
                    Loop
                End If
            End With

        Catch ex As Exception

        End Try

        ' The flag is set once the block ends, whether or not it threw.
        booM_PO_Type = True

        Try

            With _dtM_Buyer_Master
                .Clear()

                .Columns.Add("BuyBuyer", GetType(System.String))
                .Columns.Add("BuyName", GetType(System.String))
                .Columns.Add("Description", GetType(System.String))

                'Add case 
                .CaseSensitive = True

                'Blank row
                Dim newRow As DataRow = .NewRow
                newRow("BuyBuyer") = ""
                newRow("BuyName") = ""
                newRow("Description") = ""
                .Rows.Add(newRow)

                'populate the datatable
                If _BuyerCodeDictionary IsNot Nothing Then

                    Dim definition As TELTANORSystem.Databases.GLDSYS.M_BUYER_MASTER
                    definition = Nothing
                    Dim definitionEnumerator As Dictionary(Of String, TELTANORSystem.TeltanorNetBase.IMasterFileRetriever).Enumerator
                    definitionEnumerator = _BuyerCodeDictionary.GetEnumerator

                    Do While definitionEnumerator.MoveNext

                        'Cast the object reference into this variable only once per iteration
                        'for performance reasons
                        definition = DirectCast(definitionEnumerator.Current.Value, TELTANORSystem.Databases.GLDSYS.M_BUYER_MASTER)
                        'filter if necessary 

                        If definition.BuyDist = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo Then

                            ' Buyers are filtered the same way, using BuyDist against UserDiNo.
                            newRow = .NewRow
                            newRow("BuyBuyer") = definition.BuyBuyer
                            newRow("BuyName") = definition.BuyName
                            ' The buyer code is padded to four characters and is never cut. For
                            ' example, "B1" and "Jones" give "B1   - Jones", while a
                            ' five-character code stays whole.
                            newRow("Description") = definition.BuyBuyer.PadRight(4, " ") & " - " & definition.BuyName
                            .Rows.Add(newRow)
                        End If
                    Loop
                End If
            End With

        Catch ex As Exception

        End Try

        booM_Buyer_Master = True

    End Sub

#End Region

    Public Delegate Sub GetNotes(ByVal i As Integer)

    ''' <summary>
    ''' Explicit values keep each mode's integer fixed if members are reordered.
    ''' </summary>
    Public Enum LayoutMode As Integer
        PurchaseOrder = 0
        Requisition = 1
        Queue = 2
    End Enum

    Public Delegate Sub SetCorrectRow(ByVal hti As System.Windows.Forms.DataGridView.HitTestInfo)

End Class
