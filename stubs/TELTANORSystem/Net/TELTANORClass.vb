' Stands in for the framework's TELTANORClass: the logged-on user and its session (user, district,
' fiscal year, site, session id, port), the registered main form, closing the control-center
' connection, the user's USERSEC security strings, and help requests.
' The user comes from the command line (USER=), ZALVALIO_USER or the string resource USER; district,
' year and site come from that user's row in the stand-in server's table "users".

Imports System.IO
Imports TELTANORSystem.AppServer

Namespace TELTANORSystem.TELTANORNetBase

    Public Module TELTANORClass

        Public Enum HelpDialogModeNET
            NONE = 0
            MANUAL = 1
            HelpManual = MANUAL
            AllFields = 2
        End Enum

        Public Enum HelpManualsNET
            NONE = 0
            PurchOrd_User_Guide = 1
            Purchasing = 2
            TELTANORVendor = 3
        End Enum

        Public Enum HelpKeyTypeNET
            NONE = 0
        End Enum

        Private _MainForm As Form
        Private _SessionID As String
        Private _UserName As String
        Private _Connected As Boolean

        ''' <summary>The logon name of the user.</summary>
        Public ReadOnly Property UserName As String
            Get
                If _UserName Is Nothing Then
                    Dim name As String = Nothing
                    If Not TELTANORGlobal.CmdLineDictionary.TryGetValue("USER", name) OrElse String.IsNullOrWhiteSpace(name) Then
                        name = Environment.GetEnvironmentVariable("ZALVALIO_USER")
                    End If
                    If String.IsNullOrWhiteSpace(name) Then name = TELTANORGlobal.GetTELTANORStringRes("USER")
                    _UserName = name.Trim.ToUpperInvariant
                End If
                Return _UserName
            End Get
        End Property

        ''' <summary>The user name the application server knows the session by.</summary>
        Public ReadOnly Property ServerUserName As String
            Get
                Return UserName
            End Get
        End Property

        ''' <summary>Forgets the cached logon (tests switch users or data folders).</summary>
        Public Sub ResetUser()
            _UserName = Nothing
        End Sub

        Private Function UserRow() As StoreRow
            Return DataStore.Find("users", "UserName", UserName)
        End Function

        Private Function UserValue(ByVal column As String) As String
            Dim r As StoreRow = UserRow()
            If r Is Nothing Then Return ""
            Return r(column).Trim
        End Function

        ''' <summary>The user's district number (two digits).</summary>
        Public ReadOnly Property UserDiNo As String
            Get
                Return UserValue("District")
            End Get
        End Property

        ''' <summary>The user's fiscal year (two digits).</summary>
        Public ReadOnly Property UserYear As String
            Get
                Return UserValue("Year")
            End Get
        End Property

        ''' <summary>The user's site (location) code.</summary>
        Public ReadOnly Property UserSite As String
            Get
                Return UserValue("Site")
            End Get
        End Property

        ''' <summary>The user's full name.</summary>
        Public ReadOnly Property UserFullName As String
            Get
                Return UserValue("FullName")
            End Get
        End Property

        ''' <summary>Id of this session (the command line's SID, else made from the process id).</summary>
        Public ReadOnly Property SessionID As String
            Get
                If _SessionID Is Nothing Then
                    Dim sid As String = Nothing
                    If Not TELTANORGlobal.CmdLineDictionary.TryGetValue("SID", sid) OrElse String.IsNullOrWhiteSpace(sid) Then
                        sid = TELTANORGlobal.GetTELTANORStringRes("SID")
                    End If
                    _SessionID = sid.Trim & Process.GetCurrentProcess().Id.ToString("00000000")
                End If
                Return _SessionID
            End Get
        End Property

        ''' <summary>Port of the application server (the command line's PORT).</summary>
        Public ReadOnly Property Port As String
            Get
                Dim p As String = Nothing
                If TELTANORGlobal.CmdLineDictionary.TryGetValue("PORT", p) AndAlso Not String.IsNullOrWhiteSpace(p) Then Return p.Trim
                Return TELTANORGlobal.GetTELTANORStringRes("PORT")
            End Get
        End Property

        Public Sub RegisterMainForm(ByVal mainForm As Form)
            _MainForm = mainForm
        End Sub

        Public ReadOnly Property MainForm As Form
            Get
                Return _MainForm
            End Get
        End Property

        ''' <summary>True between SetupQCC and TELTANORCloseQCC.</summary>
        Public Property Connected As Boolean
            Get
                Return _Connected
            End Get
            Friend Set(value As Boolean)
                _Connected = value
                Dim sscb As IClientServerStatusCallBack = TELTANORGlobal.ClientServerStatusCallBack
                If sscb IsNot Nothing Then sscb.SSCB_StatusChanged(Nothing, value, If(value, "Connected", "Disconnected"))
            End Set
        End Property

        ''' <summary>Closes the connection to the control center (the program is ending).</summary>
        Public Sub TELTANORCloseQCC()
            TELTANORGlobal.CloseProgress()
            If _Connected Then Connected = False
        End Sub

        ''' <summary>
        ''' The user's security string for the id (table "usersec": UserName, SecId, Value), from the
        ''' 1-based position start, at most length characters; "" when the user has none.
        ''' </summary>
        Public Function ProcessRequestForUSERSEC(ByVal secId As String, ByVal start As Integer, ByVal length As Integer) As String
            Dim r As StoreRow = DataStore.Find("usersec", "UserName", UserName, "SecId", If(secId, "").Trim)
            If r Is Nothing Then Return ""
            Dim value As String = r("Value")
            If start < 1 Then start = 1
            If start > value.Length Then Return ""
            Return Mid(value, start, length)
        End Function

        ''' <summary>Opens the requested manual (help\&lt;manual&gt;.pdf beside the program), or says it is not installed.</summary>
        Public Sub HelpAddRequest(ByVal mode As HelpDialogModeNET, ByVal manual As HelpManualsNET, ByVal key As String, ByVal keyType As HelpKeyTypeNET)
            Dim folder As String = Path.Combine(Path.GetDirectoryName(GetType(TELTANORClass).Assembly.Location), "help")
            Dim file As String = Path.Combine(folder, manual.ToString & ".pdf")
            If IO.File.Exists(file) Then
                Try
                    Process.Start(file)
                    Return
                Catch ex As Exception
                End Try
            End If
            MessageBox.Show("The manual """ & manual.ToString.Replace("_", " ") & """ is not installed on this machine.",
                            TELTANORGlobal.ApplicationFriendlyName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

    End Module

End Namespace
