''' <summary>
''' Orders ResetData items by SeqNum, lowest first, for sort calls that take an IComparer.
''' </summary>
Friend Class SeqNoComparer2
   Implements IComparer(Of frmChangeResetPrint.ResetData)

   Public Function Compare(x As frmChangeResetPrint.ResetData, y As frmChangeResetPrint.ResetData) As Integer _
       Implements IComparer(Of frmChangeResetPrint.ResetData).Compare
      Try
         ' If reading SeqNum throws, these zeros are kept, so that item sorts as though its number
         ' were 0.
         Dim ASeqNum As Integer = 0
         Dim BSeqNum As Integer = 0
         Try
            ASeqNum = x.SeqNum
         Catch ex As Exception

         End Try
         Try
            BSeqNum = y.SeqNum
         Catch ex As Exception

         End Try

         If IsNothing(ASeqNum) And IsNothing(BSeqNum) Then Return 0
         If IsNothing(ASeqNum) Then Return -1
         If IsNothing(BSeqNum) Then Return 1
         ' For example, SeqNum 3 against 7 returns -1, so 3 sorts first.
         If ASeqNum < BSeqNum Then
            Return -1
         ElseIf ASeqNum = BSeqNum Then
            Return 0
         Else
            Return 1
         End If
      Catch ex As Exception
         ' Any other failure ranks the pair as equal.
         Return 0
      End Try

   End Function
End Class
