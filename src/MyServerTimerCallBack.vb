Imports System.Windows.Forms

Imports TELTANORSystem.TELTANORNetBase

''' <summary>
''' Re-raises the server timer's tick with the arguments unchanged; with no handler attached it does
''' nothing.
''' </summary>
Public Class MyServerTimerCallBack
  Implements IServerTimerCallBack

  ' This class provides an interface that the server timer needs to implement
  Public Event ServerTimerTick(ByVal sender As Object, ByVal secondsWaiting As Integer)

  Public Sub STCB_TimerTick(ByVal sender As Object, ByVal secondsWaiting As Integer) Implements IServerTimerCallBack.STCB_TimerTick
    RaiseEvent ServerTimerTick(sender, secondsWaiting)
  End Sub
End Class
