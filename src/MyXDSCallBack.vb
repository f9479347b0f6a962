' Adapts the IXDSCallBack interface into .NET events: each XDS_CB_ method re-raises its matching
' event with the same arguments, so forms can attach handlers instead of implementing the
' interface. No state is kept between calls.
Imports System.Windows.Forms

Imports TELTANORSystem.TELTANORNetBase

Public Class MyXDSCallBack
  Implements IXDSCallBack

  ' This class provides an interface that the XDS Client needs to implement
  Public Event DoneGettingMF(ByVal sender As Object)
  ''' <summary>
  ''' Arrays are reference types, so handlers receive the caller's own settings array rather than a
  ''' copy.
  ''' </summary>
  Public Event DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET)
  Public Event DoneUpdatingSettings(ByVal sender As Object)
  Public Event RequestSettingsStatus(ByVal sender As Object)

  Public Event MFStatus(ByVal sender As Object, ByVal currFileName As String)


  Public Event BadSessionID(ByVal sender As Object)

  ''' <summary>
  ''' RaiseEvent does nothing when no handler is attached, so callbacks arriving before subscription
  ''' are dropped; handlers run synchronously on the invoking thread.
  ''' </summary>
  Public Sub XDS_CB_DoneGettingMF(ByVal sender As Object) Implements IXDSCallBack.XDS_CB_DoneGettingMF
    RaiseEvent DoneGettingMF(sender)
  End Sub

  Public Sub XDS_CB_DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET) Implements IXDSCallBack.XDS_CB_DoneGettingSettings
    RaiseEvent DoneGettingSettings(sender, settingsEntry)
  End Sub

  Public Sub XDS_CB_DoneUpdatingSettings(ByVal sender As Object) Implements IXDSCallBack.XDS_CB_DoneUpdatingSettings
    RaiseEvent DoneUpdatingSettings(sender)
  End Sub

  Public Sub XDS_CB_MFStatus(ByVal sender As Object, ByVal currFileName As String) Implements IXDSCallBack.XDS_CB_MFStatus
    RaiseEvent MFStatus(sender, currFileName)
  End Sub

  Public Sub XDS_CB_RequestSettingsStatus(ByVal sender As Object) Implements IXDSCallBack.XDS_CB_RequestSettingsStatus
    RaiseEvent RequestSettingsStatus(sender)
  End Sub

  Public Sub XDS_CB_BadSessionID(ByVal sender As Object) Implements IXDSCallBack.XDS_CB_BadSessionID
    RaiseEvent BadSessionID(sender)
  End Sub
End Class
