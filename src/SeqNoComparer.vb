Friend Class SeqNoComparer
    Implements IComparer(Of ChangeOrder.HistoryData)

    Public Function Compare(x As ChangeOrder.HistoryData, y As ChangeOrder.HistoryData) As Integer Implements System.Collections.Generic.IComparer(Of ChangeOrder.HistoryData).Compare

        Try
            Dim dblX As Integer = 0
            Dim dblY As Integer = 0

            Try
                dblX = x.SeqNum
            Catch ex As Exception

            End Try

            Try
                dblY = y.SeqNum
            Catch ex As Exception

            End Try

            'Check if both null like empty strings.
            If IsNothing(dblX) And IsNothing(dblY) Then
                Return 0
            End If

            'If only one is null, then sort it first.
            If IsNothing(dblX) Then
                Return -1
            End If

            If IsNothing(dblY) Then
                Return 1
            End If

            'Now we know neither is null, so compare them.
            If dblX < dblY Then
                Return -1
            ElseIf dblX = dblY Then
                Return 0
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
