' Declares the main form's per-instance state and its construction and disposal. The constructor
' builds the designer controls, and Dispose releases the designer component container before
' handing off to the base form. The fields are flags, counters and last-loaded identifiers that
' start as empty strings, False or zero, plus two XDS callback objects declared WithEvents.
Imports TELTANOR.Data
Imports QSSRA
Imports QSSVB6
Imports TELTANORSharedClasses
Imports TELTANORSystem.TELTANORNetDatabases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetShared
Imports TELTANORSystem.TELTANORNetControls
Imports TELTANORRestClients.MicroFocus.Process
Imports TELTANORSystem.TELTANORNetBase.ChangeRecord

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements TELTANORSystem.TELTANORNetBase.ITerminator
    Private _IsForcedTermination As Boolean = False
    Private _LastLoaded1PO As String = ""
    Private _LastLoaded1Req As String = ""
    Private _LastLoaded2Req As String = ""
    Private _RequisitionMode As String = ""
    Private _intRecordCount As Integer = 0
    Private _XDSBusy As Boolean = False
    ''' <summary>
    ''' Created with the form and declared WithEvents, so handlers bound with Handles on this field
    ''' are wired once it is assigned. It stays apart from _XDSCBBackground, and each has its own
    ''' received flag.
    ''' </summary>
    Private WithEvents _XDSCB As New MyXDSCallBack
    Private _MasterfilesReceived As Boolean = False
    Private WithEvents _XDSCBBackground As New MyXDSCallBack
    Private _BackgroundMFReceived As Boolean = False
    Private _booUpdateSuccess As Boolean = False
    Private _AssignedPO As String = ""
    Private _booDBError As Boolean = False
    Private _booEnterPONumber As Boolean = False
    Private _CheckCol As New DataGridViewCheckBoxColumn
    Private ClearSettingsOnExit As Boolean = False
    Private _booPOQuickViewHasData As Boolean = False
    Private _RecordPointer As Integer = 0
    Private _RQUsedNewSearch As Boolean = False
    Private _POUsedNewSearch As Boolean = False
    Private _booPONotesExist As Boolean = False
    Private _booPMNotesExist As Boolean = False
    Private _booRQNotesExist As Boolean = False
    Private _booLoadingGrid As Boolean = False
    Private _GlobalSecFlagResolved As Boolean = False
    Private _QueueCurrentYear As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the components throws, so
        ' the base form still releases its resources.
        Try
            ' components is disposed only on an explicit Dispose call (disposing True), not during
            ' finalization. It may be Nothing when the designer created no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
