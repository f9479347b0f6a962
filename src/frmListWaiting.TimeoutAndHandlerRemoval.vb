' Handles a server timeout by detaching this form's reply and timeout handlers from _SCB, clearing
' _IsProcessing and closing the progress display. Each removal sits in its own Try, so one failing
' removal never skips the later ones.
Imports QSSNETShared.FunctionsCS
Imports QSSNETShared.modGlobal
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmListWaiting
    Inherits Form


    Private Sub HandleTimeout(sender As Object)
        remDatabaseEventHandles()
        _IsProcessing = False
        Try
            ' Any error while closing the progress display is ignored, so timeout handling still
            ' completes.
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub remDatabaseEventHandles()
        'clean up database and socket event handles
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetQueueRecords

        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetUserRecords
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessVendorRecordReturn
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetSearchDataReturn
        Catch ex As Exception

        End Try
        Try
            ' HandleTimeout detaches itself here along with the reply handlers.
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
    End Sub

End Class
