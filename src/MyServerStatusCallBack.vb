Imports System.Windows.Forms

Imports TELTANORSystem.TELTANORNetBase

''' <summary>
''' Re-raises changes of the client-server connection with the arguments unchanged; with no handler
''' attached it does nothing.
''' </summary>
Public Class MyServerStatusCallBack
  Implements IClientServerStatusCallBack

  ' This class provides an interface that the client-server status needs to implement
  Public Event StatusChanged(ByVal sender As Object, ByVal connected As Boolean, ByVal statusText As String)

  Public Sub SSCB_StatusChanged(ByVal sender As Object, ByVal connected As Boolean, ByVal statusText As String) Implements IClientServerStatusCallBack.SSCB_StatusChanged
    RaiseEvent StatusChanged(sender, connected, statusText)
  End Sub
End Class
