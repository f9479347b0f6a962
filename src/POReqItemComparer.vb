Imports TELTANORSystem.Databases.GLDSYS
Friend Class POReqItemComparer
    Implements IComparer(Of PO_REQ_ITEM)

    Public Function Compare(x As PO_REQ_ITEM, y As PO_REQ_ITEM) As Integer Implements IComparer(Of PO_REQ_ITEM).Compare
        Try
            Dim hasx = 0
            Dim hasy = 0
            ' If reading LineNo throws, for example when x is Nothing, hasx keeps its starting 0.
            Try
                hasx = x.LineNo
            Catch ex As Exception
            End Try
            Try
                hasy = y.LineNo
            Catch ex As Exception

            End Try
            If IsNothing(hasx) And IsNothing(hasy) Then
                Return 0
            ElseIf IsNothing(hasx) Then
                Return -1
            ElseIf IsNothing(hasy) Then
                Return 1
            ElseIf hasx < hasy Then
                Return -1
            ElseIf hasx = hasy Then
                Return 0
            Else
                Return 1
            End If

        Catch ex As Exception
            ' Any other failure reports the pair as equal instead of stopping the sort.
            Return 0
        End Try
    End Function

End Class
