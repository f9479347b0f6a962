' Part of the stand-in for the framework's client side: posts work to the calling thread's message loop,
' as replies from a socket or the settings service arrive there later (never inside the call).

Namespace TELTANORSystem.TELTANORNetBase

    Friend NotInheritable Class MessageLoop
        ''' <summary>Hidden control per thread whose BeginInvoke queues work on that thread's message loop.</summary>
        <ThreadStatic> Private Shared _Poster As Control

        Private Sub New()
        End Sub

        ''' <summary>Queues the action; it runs when the thread next pumps messages (DoEvents or Application.Run).</summary>
        Friend Shared Sub Post(ByVal action As Action)
            If _Poster Is Nothing OrElse _Poster.IsDisposed Then
                _Poster = New Control()
                _Poster.CreateControl()
                Dim handle As IntPtr = _Poster.Handle
            End If
            _Poster.BeginInvoke(New MethodInvoker(Sub() action()))
        End Sub

        ''' <summary>Runs the action once after the delay, on this thread's message loop.</summary>
        Friend Shared Sub PostDelayed(ByVal milliseconds As Integer, ByVal action As Action)
            Dim timer As New System.Windows.Forms.Timer With {.Interval = Math.Max(1, milliseconds)}
            AddHandler timer.Tick, Sub(s As Object, e As EventArgs)
                                       timer.Stop()
                                       timer.Dispose()
                                       action()
                                   End Sub
            timer.Start()
        End Sub
    End Class

End Namespace
