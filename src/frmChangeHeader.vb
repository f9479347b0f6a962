' Holds the controls and private state of a Windows form: event-enabled control fields, a socket
' proxy shared by every instance, a mode value, string arrays, child form references and two
' security objects.
Option Explicit On

Imports System.ComponentModel
Imports TELTANORSystem
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports QSSNETControls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases.TELTANORNetDatabases

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangeHeader
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new object moves any Handles-bound handlers
    ''' to it.
    ''' </summary>
    Friend WithEvents TabAddresses As System.Windows.Forms.TabControl
    Friend WithEvents tabMainAdd As System.Windows.Forms.TabPage
    Friend WithEvents txtVenAddress As TELTANORSystem.GUI.Controls.TELTANORTextBox
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread.
    ''' </summary>
    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Shared, so one proxy serves every instance of this form, and assigning it from one instance
    ''' replaces it for all.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy
    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel

    Private _Mode As DATA_FORM_MODE

    ''' <summary>
    ''' These arrays stay Nothing until assigned, so check them before indexing.
    ''' </summary>
    Private _browseAddtlAddresses() As String
    Private _browseShipLocation() As String
    Private _browseMessages() As String

    ''' <summary>
    ''' Each child form reference is Nothing until created.
    ''' </summary>
    Private _frmNotes As frmNotes
    Private _frmRQItem As frmRQItem
    Private _frmAssignPONum As frmAssignPONum
    Private _frmPOQuickView As frmPOQuickView
    Private _frmRQDelete As frmRQDelete
    Private _frmRQBAUpdate As frmRQBAUpdate
    Private _frmRQBudgetUpdate As frmRQBudgetUpdate
    Private _frmRQInsBBPFlags As frmRQInsBBPFlags
    Private _frmRQHoldUnapprove As frmRQHoldUnapprove
    Private _POQuickViewText() As POQuickViewData
    Private _LastPOQuickViewPONum As String
    Private _LastPOQuickViewReqNum As String
    Private _EditPOType As String

    'The record set that stores the current change order being edited.
    Private _frmShow As frmShow
    Private _USERSEC_PXSITE As UserSecurityManager.USERSEC_PXSITE
    Private _USERSEC_POCO As UserSecurityManager.USERSEC_POCO

End Class
