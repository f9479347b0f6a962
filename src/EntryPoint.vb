Imports TELTANORSystem.ClassesBase.QSSXMLProperty
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.GlobalDialogs
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.QSSXDSProxy
Imports TELTANORSystem.TELTANORNetDB.QSSNETDatabases
Imports TELTANORSystem.TELTANORNetBase.TELTANORSendToEmails
Imports TELTANORSystem.TELTANORNetBase.TELTANORExceptionManager
Imports TELTANORSystem.GUI.GlobalDialogs.TELTANORAbout


Module EntryPoint

#Region " Constants "
    Public Const EXIT_NORMAL As Integer = 0
    Public Const EXIT_ABORTIVE As Integer = -1
    Public Const EXIT_ABNORMAL As Integer = -2
#End Region

#Region " Member Variables "
    Private _SettingsReceived As Boolean = False
    Private _ReadyToShowForm As Boolean = False
    Private _MasterfilesReceived As Boolean = False
    Private _theQuikPeekDicString As String = Nothing
    Friend _UsersecCHGFY As UserSecurityManager.USERSEC_CHGFY
    Friend _TELTANORStartup As New TELTANORStartup
    Friend _mainForm As frmMain
    Friend _TaskInformation As ServerTaskInfo
    Friend _MySocketProxy As TELTANORSocketProxy
    Friend _SecuritySettings As New Dictionary(Of String, String)
    Friend _DistrictRecord As New DistrictRecords

#End Region

#Region " Define CallBacks "
    Friend WithEvents _SCB As New MySocketCallBack
    Friend WithEvents _XDSCB As New MyXDSCallBack
    Friend WithEvents _STCB As New MyServerTimerCallBack
    Friend WithEvents _SSCB As New MyServerStatusCallBack
#End Region

#Region " TELTANOR Custom Exception Handler "
    'Assign custom exception handlers that will warn and give options to the TELTANOR user while preventing runtime error.  
    'The error details can be emailed to the TELTANOR developers through the helpdesk. 
    'Then the app is terminated.

    ''' <summary>
    ''' Exception handler for unhandled exceptions.  
    ''' </summary>
    ''' <remarks>This procedure will display the error to the TELTANOR user, give them an option to email the details to us, and shows them the error msg. 
    ''' Then asks them to close the app.</remarks>
    Private Sub TELTANORUnhandledExceptionHandler(sender As Object, e As UnhandledExceptionEventArgs)
        ' Any error inside this handler ends the program with EXIT_ABNORMAL. Answering No to the
        ' last prompt lets the program continue.
        Try

            ' A non-Exception object makes CType throw, which leads to the catch and exit.
            Dim theException As Exception = CType(e.ExceptionObject, Exception)
            Dim strExceptionToShow As String = TELTANORExceptionManager.GetExceptionDetail(theException)
            Dim theMessage As String = "An exception has occurred in the program. " & vbCrLf & vbCrLf & "Would you like to let TELTANOR know about this?" & vbCrLf & vbCrLf

            ' Log error in TELTANOR Error log. 
            TELTANORExceptionManager.LogException(theException, False)

            If MsgBox(theMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                'Send an email to the helpdesk.
                TELTANORExceptionManager.EmailException(theException)
                If MsgBox("Would you like to see the exception information?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" & vbCrLf & vbCrLf & strExceptionToShow & vbCrLf, MsgBoxStyle.Information)
                End If
            End If

            If MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                Environment.Exit(EXIT_ABNORMAL)
            End If
        Catch exx As Exception
            Environment.Exit(EXIT_ABNORMAL)
        End Try
    End Sub

    ''' <summary>
    ''' Exception handler for thread exceptions.  
    ''' </summary>
    ''' <remarks>This procedure will display the error to the TELTANOR user, give them an option to email the details to us, and shows them the error msg. 
    ''' Then asks them to close the app.</remarks>
    Private Sub TELTANORThreadExceptionHandler(sender As Object, e As Threading.ThreadExceptionEventArgs)
        ' Same flow as the unhandled-exception handler: log, optionally email and show, then offer
        ' to close.
        Try

            Dim theException As Exception = e.Exception
            Dim strExceptionToShow As String = TELTANORExceptionManager.GetExceptionDetail(theException)
            Dim theMessage As String = "An exception has occurred in the program. " & vbCrLf & vbCrLf & "Would you like to let TELTANOR know about this?" & vbCrLf & vbCrLf

            ' Log error in TELTANOR Error log. 
            TELTANORExceptionManager.LogException(theException, False)

            If MsgBox(theMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                'Send an email to the helpdesk.
                TELTANORExceptionManager.EmailException(theException)
                If MsgBox("Would you like to see the exception information?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" & vbCrLf & vbCrLf & strExceptionToShow & vbCrLf, MsgBoxStyle.Information)
                End If
            End If

            If MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                Environment.Exit(EXIT_ABNORMAL)
            End If
        Catch exx As Exception
            Environment.Exit(EXIT_ABNORMAL)
        End Try
    End Sub
#End Region

#Region " Startup "
    ''' <summary>
    ''' Order matters: command line, main form, registration, server connection, settings, user
    ''' security, fiscal year dates, then the main window.
    ''' </summary>
    Public Sub main(ByVal cmdArgs() As String)
        'Capture Unhandled Exceptions and Thread Exceptions
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf TELTANORExceptionManager.TELTANORUnhandledApplicationExceptionHandler
        AddHandler Application.ThreadException, AddressOf TELTANORExceptionManager.TELTANORThreadExceptionHandler

        ' Errors while reading settings are ignored, so startup continues with whatever
        ' CmdLineDictionary holds.
        Try
            ' A failed parse leaves CmdLineDictionary as it was.
            If cmdArgs.Length > 0 Then
                If TELTANORCommandLineParser.ParseCmdLineString(Join(cmdArgs)) Then
                    TELTANORNetBase.TELTANORGlobal.CmdLineDictionary = TELTANORCommandLineParser.GetCmdLineKeyPairs
                End If
            Else
                ' With no arguments, PORT and SID come from string resources.
                TELTANORNetBase.TELTANORGlobal.CmdLineDictionary.Add("PORT", TELTANORGlobal.GetTELTANORStringRes("PORT"))
                TELTANORNetBase.TELTANORGlobal.CmdLineDictionary.Add("SID", TELTANORGlobal.GetTELTANORStringRes("SID"))
            End If
        Catch exx As Exception

        End Try

        'Initialize the MainForm
        Try
            ' The form must exist before the registrations below, which take it as main form and
            ' terminator.
            _mainForm = New frmMain
        Catch ex As Exception
            MsgBox("Error initializing main form!", MsgBoxStyle.Critical, "Initialization Error")
            ' Rethrown after the message box, so startup stops here.
            Throw New ApplicationException("Error initializing main form!", ex)
        End Try

        'Register ourself with TELTANOR specific classes
        TELTANORClass.RegisterMainForm(CType(_mainForm, Form))
        TELTANORGlobal.RegisterTerminator(_mainForm)
        TELTANORGlobal.RegisterSocketCallBack(_SCB)
        TELTANORGlobal.RegisterXDSCallBack(_XDSCB)
        TELTANORGlobal.RegisterServerTimerCallBack(_STCB)
        TELTANORGlobal.RegisterClientServerStatusCallBack(_SSCB)

        'Set parameters that were once obtained from global.app
        TELTANORGlobal.ApplicationFriendlyName = "Purchase Orders / Requisitions"
        TELTANORGlobal.UpdateProgressIcon(TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24"))

        'Now start connecting to the necessary servers
        TELTANORStartup.TELTANORStartUp(False, 9, -1)

        TELTANORStartup.SetupQCC()
        ' Status is only reported when some form is already open to show it.
        If Application.OpenForms.Count > 0 Then
            TELTANORGlobal.AddStatus(1, "Setup communication to TELTANORControlCenter")
        End If

        'Setup communications with the TELTANOR Applcation server (and others)
        With _TaskInformation
            .Task_App = "GLD"
            .Task_Module = "GLPXCM"
            .Task_Task = "GENERAL"
        End With

        _TELTANORStartup.SetupComms(_TaskInformation, "QFINANCE", "REQS")
        Application.DoEvents()

        'Get Settings for MainForm: FONT, BGCOLOR... plus...
        TELTANORStartup.GetSettings(TELTANORClass.UserName, "GLD", "ZalvaLio", "GENERAL", Nothing, False, False)
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Requested XDS for Settings. Waiting for reply...", 84, True, False, 0)

        ' Set only by _XDSCB_DoneGettingSettings. DoEvents lets that callback run. With no reply,
        ' startup never leaves this loop.
        While _SettingsReceived = False
            Application.DoEvents()
        End While

        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Settings received. Requested XDS for saved searches. Waiting for reply...", 87, True, False, 0)
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Finished loading saved searches. Requesting UserSec from XDS..", 90, True, False, 0)

        ' Making sure we have the proper socket for datacalls
        _MySocketProxy = TELTANORStartup.ClientSocket
        ' GetAppDates sends through this proxy, so it must be assigned first.
        _MySocketProxy.TaskInfo = _TaskInformation

        GetUserSecurity()

        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Received User Security...", 93, True, False, 0)

        ' The app-dates request is tagged with module GLD. The task is restored to GLPXCM right
        ' after.
        With _TaskInformation
            .Task_App = "GLD"
            .Task_Module = "GLD"
            .Task_Task = "GENERAL"
        End With

        GetAppDates()

        'Switch the general server back
        With _TaskInformation
            .Task_App = "GLD"
            .Task_Module = "GLPXCM"
            .Task_Task = "GENERAL"
        End With

        'Initialize the web API URL used by all REST service calls
        GlobalAPICalls.InitializeRestClientBaseUrl()

        ' close the progress form
        TELTANORGlobal.CloseProgress()

        ' Blocks until the main form closes.
        Application.Run(_mainForm)
    End Sub

    Private Sub _XDSCB_DoneGettingSettings(sender As Object, settingsEntry() As SettingsEntryNET) Handles _XDSCB.DoneGettingSettings
        _SettingsReceived = True
    End Sub

    Friend Sub ShowAbout()
        ' Errors from the About dialog are ignored.
        Try
            TELTANORAbout.LaunchAbout()
        Catch ex As Exception

        End Try
    End Sub

#Region " Get UserSec "
    Friend Sub GetUserSecurity()
        _UsersecCHGFY.Initialize()
    End Sub
#End Region

#Region " Get App Date "
    Friend Sub GetAppDates()
        ' Attach the handler before sending, so the reply cannot arrive unhandled.
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessGLServerCommands
        ' Defaults, kept whenever the reply is rejected or a date field does not parse.
        APPDateCurFY.fy_no = 49
        APPDateCurFY.fy_date_beg = "07/01/1901"
        APPDateCurFY.fy_date_end = "06/30/1902"
        ' Set before sending. ProcessMiscUtilities clears it when the reply is handled.
        _IsProcessing = True
        _MySocketProxy.SendCommand(_TaskInformation, New ServerCommandInfo(_TaskInformation, "36", "01", "00", "N", TELTANORClass.UserYear))

        ' No timeout: startup stays here until a "36" reply clears the flag.
        While _IsProcessing = True
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Process GL-Specific Commands
    ''' </summary>
    ''' <param name="MH">Message header</param>
    ''' <param name="strInfo">Informational text</param>
    Public Sub ProcessGLServerCommands(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Select Case MH.strCmd
            Case "36"
                ProcessMiscUtilities(MH, strInfo)
        End Select

    End Sub

    ''' <summary>
    ''' Runs on the first "36" reply only. The handler detaches here, so a later reply does not
    ''' overwrite the dates.
    ''' </summary>
    Public Sub ProcessMiscUtilities(ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String)
        'Stop getting commands from this socket
        RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessGLServerCommands
        ' Nonzero status leaves the fiscal year defaults set in GetAppDates unchanged. The flag is
        ' still cleared below, so the wait loop ends either way.
        If CLng(MH.strStatus) = 0 Then
            ' strInfo is fixed-width and 0-based: 0-1 fiscal year number, 2-9 app date, 10-17 year
            ' start, 18-25 year end. Each date is YYYYMMDD. Substring throws if the text is
            ' shorter than 26 characters.
            If IsNumeric(strInfo.Substring(0, 2)) Then
                APPDateCurFY.fy_no = CInt(strInfo.Substring(0, 2))
            End If

            ' Dates are rebuilt as MM/DD/YYYY from the YYYYMMDD fields. A field that fails IsDate
            ' keeps its earlier value.
            If IsDate(strInfo.Substring(6, 2) & "/" & strInfo.Substring(8, 2) & "/" & strInfo.Substring(2, 4)) Then
                APPDateCurFY.App_date = CDate(strInfo.Substring(6, 2) & "/" & strInfo.Substring(8, 2) & "/" & strInfo.Substring(2, 4))
            End If

            ' Mid is 1-based, so Mid(strInfo, 15, 2) is the same text as strInfo.Substring(14, 2)
            ' used below.
            If IsDate(Mid(strInfo, 15, 2) & "/" & Mid(strInfo, 17, 2) & "/" & Mid(strInfo, 11, 4)) Then
                APPDateCurFY.fy_date_beg = CDate(strInfo.Substring(14, 2) & "/" & strInfo.Substring(16, 2) & "/" & strInfo.Substring(10, 4))
            End If

            If IsDate(Mid(strInfo, 23, 2) & "/" & Mid(strInfo, 25, 2) & "/" & Mid(strInfo, 19, 4)) Then
                APPDateCurFY.fy_date_end = CDate(strInfo.Substring(22, 2) & "/" & strInfo.Substring(24, 2) & "/" & strInfo.Substring(18, 4))
            End If
        End If

        _IsProcessing = False
    End Sub
#End Region

#End Region

End Module
