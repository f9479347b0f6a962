Imports System.Windows.Forms

Imports TELTANORSystem.TELTANORNetBase

''' <summary>
''' Receives the application server's reply messages on the UI thread and re-raises them. Every
''' message raises NotifyProcessCommand. In CACHE_RECORDS mode the data messages (status 02) are also
''' kept in Records, and the end of the reply (status 03, or 04 for an error) raises
''' NotifyReceiveComplete with that last header. Records holds one element per data message; when
''' nothing was cached its first element is Nothing.
''' </summary>
Public Class MySocketCallBack
  Implements ISocketCallBack

  Public Enum CACHING_MODE
    NO_CACHING
    CACHE_RECORDS
  End Enum

  ' This class provides an interface that the socket client needs to implement
  Public Event NotifyProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
  Public Event NotifyReceiveComplete(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
  Public Event NotifyServerTimeout(ByVal sender As Object)

  Private _Caching As CACHING_MODE = CACHING_MODE.NO_CACHING
  Private _SuppressStatus As Boolean = False
  Private _Records() As String = New String(0) {}

  Public Property Caching() As CACHING_MODE
    Get
      Return _Caching
    End Get
    Set(ByVal value As CACHING_MODE)
      _Caching = value
    End Set
  End Property

  ' When False, error texts from the server go to the status log.
  Public Property SuppressStatus() As Boolean
    Get
      Return _SuppressStatus
    End Get
    Set(ByVal value As Boolean)
      _SuppressStatus = value
    End Set
  End Property

  Public ReadOnly Property Records() As String()
    Get
      Return _Records
    End Get
  End Property

  Public Sub ResetRecords()
    _Records = New String(0) {}
  End Sub

  Public Sub SCB_ProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus) Implements ISocketCallBack.SCB_ProcessCommand
    If Not _SuppressStatus AndAlso MH.strStatus = "04" Then
      TELTANORGlobal.AddStatus(2, strInfo)
    End If

    RaiseEvent NotifyProcessCommand(sender, MH, strInfo, ServerReqStatus)

    If _Caching = CACHING_MODE.CACHE_RECORDS Then
      Select Case MH.strStatus
        Case "02"
          ' The first data message fills the empty slot; later ones are appended.
          If _Records(UBound(_Records)) Is Nothing Then
            _Records(UBound(_Records)) = strInfo
          Else
            ReDim Preserve _Records(UBound(_Records) + 1)
            _Records(UBound(_Records)) = strInfo
          End If
        Case "03", "04"
          RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)
      End Select
    End If
  End Sub

  Public Sub SCB_ServerTimeout(ByVal sender As Object) Implements ISocketCallBack.SCB_ServerTimeout
    RaiseEvent NotifyServerTimeout(sender)
  End Sub
End Class
