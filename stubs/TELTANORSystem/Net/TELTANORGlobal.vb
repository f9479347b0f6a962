' Stands in for the framework's TELTANORGlobal: command-line values, string resources, the registered
' callbacks and terminator, the progress window, status messages, icons (blank placeholders), write
' access and the user's data folders on this machine.

Imports System.IO

Namespace TELTANORSystem.TELTANORNetBase

    Public Module TELTANORGlobal

        Private _CmdLineDictionary As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private _StringRes As Dictionary(Of String, String)
        Private _Terminator As ITerminator
        Private _SocketCallBack As ISocketCallBack
        Private _XDSCallBack As IXDSCallBack
        Private _ServerTimerCallBack As IServerTimerCallBack
        Private _ClientServerStatusCallBack As IClientServerStatusCallBack
        Private _ProgressForm As ProgressForm
        Private _ProgressIcon As Icon
        Private ReadOnly _Icons As New Dictionary(Of String, Icon)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _StatusLog As New List(Of String)

        ''' <summary>Name shown in the progress window and messages.</summary>
        Public Property ApplicationFriendlyName As String = ""

        ''' <summary>True when the module security grants writing (set by QSSXDSProxy.SecurityRetrieveForModule).</summary>
        Public Property GlobalWriteAccess As Boolean = False

        ''' <summary>KEY=value pairs of the command line (PORT, SID, USER...).</summary>
        Public Property CmdLineDictionary As Dictionary(Of String, String)
            Get
                Return _CmdLineDictionary
            End Get
            Set(value As Dictionary(Of String, String))
                _CmdLineDictionary = New Dictionary(Of String, String)(If(value, New Dictionary(Of String, String)), StringComparer.OrdinalIgnoreCase)
            End Set
        End Property

        ''' <summary>A string resource of the framework (Net/StringResources.txt), "" if it has none.</summary>
        Public Function GetTELTANORStringRes(ByVal name As String) As String
            If _StringRes Is Nothing Then
                Dim res As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Using s As Stream = GetType(TELTANORSocketProxy).Assembly.GetManifestResourceStream("TELTANORSystem.StringResources.txt")
                    If s IsNot Nothing Then
                        Using r As New StreamReader(s)
                            While Not r.EndOfStream
                                Dim line As String = r.ReadLine()
                                If line.TrimStart.StartsWith("#") OrElse line.IndexOf("="c) < 0 Then Continue While
                                res(line.Substring(0, line.IndexOf("="c)).Trim) = line.Substring(line.IndexOf("="c) + 1).Trim
                            End While
                        End Using
                    End If
                End Using
                _StringRes = res
            End If
            Dim v As String = Nothing
            If _StringRes.TryGetValue(name, v) Then Return v
            Return ""
        End Function

        ''' <summary>Base URL of the web API (string resource WEBAPIURL, or ZALVALIO_WEBAPIURL).</summary>
        Public Property WEBAPIURL As String
            Get
                If _WebApiUrl Is Nothing Then
                    _WebApiUrl = Environment.GetEnvironmentVariable("ZALVALIO_WEBAPIURL")
                    If String.IsNullOrEmpty(_WebApiUrl) Then _WebApiUrl = GetTELTANORStringRes("WEBAPIURL")
                End If
                Return _WebApiUrl
            End Get
            Set(value As String)
                _WebApiUrl = value
            End Set
        End Property
        Private _WebApiUrl As String

#Region " Registration "
        Public Sub RegisterTerminator(ByVal terminator As ITerminator)
            _Terminator = terminator
        End Sub

        Public Sub RegisterSocketCallBack(ByVal callBack As ISocketCallBack)
            _SocketCallBack = callBack
        End Sub

        Public Sub RegisterXDSCallBack(ByVal callBack As IXDSCallBack)
            _XDSCallBack = callBack
        End Sub

        Public Sub RegisterServerTimerCallBack(ByVal callBack As IServerTimerCallBack)
            _ServerTimerCallBack = callBack
        End Sub

        Public Sub RegisterClientServerStatusCallBack(ByVal callBack As IClientServerStatusCallBack)
            _ClientServerStatusCallBack = callBack
        End Sub

        Public ReadOnly Property Terminator As ITerminator
            Get
                Return _Terminator
            End Get
        End Property

        Public ReadOnly Property SocketCallBack As ISocketCallBack
            Get
                Return _SocketCallBack
            End Get
        End Property

        Public ReadOnly Property XDSCallBack As IXDSCallBack
            Get
                Return _XDSCallBack
            End Get
        End Property

        Public ReadOnly Property ServerTimerCallBack As IServerTimerCallBack
            Get
                Return _ServerTimerCallBack
            End Get
        End Property

        Public ReadOnly Property ClientServerStatusCallBack As IClientServerStatusCallBack
            Get
                Return _ClientServerStatusCallBack
            End Get
        End Property

        ''' <summary>Ends the program through the registered terminator (or directly when none is registered).</summary>
        Public Sub TerminateApplication(ByVal reason As String)
            If _Terminator IsNot Nothing Then
                _Terminator.TerminateApplication(Nothing, reason)
            Else
                Environment.Exit(-1)
            End If
        End Sub
#End Region

#Region " Progress and status "
        ''' <summary>Shows (or updates) the progress window: title, message and percent.</summary>
        Public Sub ShowProgress(ByVal title As String, ByVal message As String, ByVal percent As Integer,
                                ByVal showPercent As Boolean, ByVal showCancel As Boolean, ByVal iconIndex As Integer)
            If _ProgressForm Is Nothing OrElse _ProgressForm.IsDisposed Then
                _ProgressForm = New ProgressForm()
                If _ProgressIcon IsNot Nothing Then _ProgressForm.Icon = _ProgressIcon
            End If
            _ProgressForm.SetProgress(title, message, percent, showPercent)
            If Not _ProgressForm.Visible Then _ProgressForm.Show()
            _ProgressForm.Refresh()
        End Sub

        ''' <summary>Closes the progress window if it is open.</summary>
        Public Sub CloseProgress()
            If _ProgressForm IsNot Nothing Then
                If Not _ProgressForm.IsDisposed Then _ProgressForm.Close()
                _ProgressForm = Nothing
            End If
        End Sub

        ''' <summary>True while the progress window is open.</summary>
        Public ReadOnly Property ProgressShowing As Boolean
            Get
                Return _ProgressForm IsNot Nothing AndAlso Not _ProgressForm.IsDisposed AndAlso _ProgressForm.Visible
            End Get
        End Property

        Public Sub UpdateProgressIcon(ByVal icon As Icon)
            _ProgressIcon = icon
            If _ProgressForm IsNot Nothing AndAlso Not _ProgressForm.IsDisposed Then _ProgressForm.Icon = icon
        End Sub

        ''' <summary>Adds a line to the status log; shown in the progress window while it is open.</summary>
        Public Sub AddStatus(ByVal level As Integer, ByVal text As String)
            _StatusLog.Add(Now.ToString("HH:mm:ss") & " [" & level & "] " & text)
            Trace.WriteLine("Status: " & text)
            If ProgressShowing Then _ProgressForm.SetMessage(text)
        End Sub

        ''' <summary>The status lines added so far.</summary>
        Public ReadOnly Property StatusLog As List(Of String)
            Get
                Return _StatusLog
            End Get
        End Property
#End Region

#Region " Icons "
        ''' <summary>The named icon: a blank placeholder (size from a trailing 16/24/32/48 in the name, else 16).</summary>
        Public Function GetTELTANORIcon(ByVal name As String) As Icon
            Dim key As String = If(name, "")
            Dim ico As Icon = Nothing
            If _Icons.TryGetValue(key, ico) Then Return ico
            Dim size As Integer = 16
            For Each s As Integer In {16, 24, 32, 48}
                If key.EndsWith(s.ToString) Then size = s
            Next
            ico = BlankIcon(size)
            _Icons(key) = ico
            Return ico
        End Function

        ''' <summary>A blank but visible icon of the given size (a light square with a thin dark border), built as an in-memory .ico (32-bit BMP entry).</summary>
        Private Function BlankIcon(ByVal size As Integer) As Icon
            Dim ms As New MemoryStream()
            Dim w As New BinaryWriter(ms)
            Dim maskStride As Integer = ((size + 31) \ 32) * 4
            Dim imageBytes As Integer = 40 + size * size * 4 + maskStride * size
            ' ICONDIR
            w.Write(CShort(0)) : w.Write(CShort(1)) : w.Write(CShort(1))
            ' ICONDIRENTRY
            w.Write(CByte(size Mod 256)) : w.Write(CByte(size Mod 256)) : w.Write(CByte(0)) : w.Write(CByte(0))
            w.Write(CShort(1)) : w.Write(CShort(32)) : w.Write(imageBytes) : w.Write(6 + 16)
            ' BITMAPINFOHEADER (height doubled for XOR + AND)
            w.Write(40) : w.Write(size) : w.Write(size * 2) : w.Write(CShort(1)) : w.Write(CShort(32))
            w.Write(0) : w.Write(size * size * 4) : w.Write(0) : w.Write(0) : w.Write(0) : w.Write(0)
            ' BGRA pixels: a light square with a thin dark border, opaque (the AND mask stays 0)
            For y As Integer = 0 To size - 1
                For x As Integer = 0 To size - 1
                    Dim shade As Byte = If(x = 0 OrElse y = 0 OrElse x = size - 1 OrElse y = size - 1, CByte(&H60), CByte(&HF4))
                    w.Write(shade) : w.Write(shade) : w.Write(shade) : w.Write(CByte(&HFF))
                Next
            Next
            w.Write(New Byte(maskStride * size - 1) {})
            w.Flush()
            ms.Position = 0
            Return New Icon(ms)
        End Function
#End Region

#Region " Data folders "
        Private Function UserFolder(ByVal envName As String, ByVal subFolder As String) As String
            Dim folder As String = Environment.GetEnvironmentVariable(envName)
            If String.IsNullOrWhiteSpace(folder) Then
                Dim baseDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                If String.IsNullOrEmpty(baseDir) Then baseDir = Path.GetTempPath()
                folder = Path.Combine(baseDir, "ZalvaLio", subFolder)
            End If
            Directory.CreateDirectory(Path.Combine(folder, "temp"))
            Return folder
        End Function

        ''' <summary>The user's working folder of the control center (with a temp subfolder): ZALVALIO_USER_DIR or LocalApplicationData/ZalvaLio/QCCUser.</summary>
        Public ReadOnly Property TELTANORPathDataQCCUser As String
            Get
                Return UserFolder("ZALVALIO_USER_DIR", "QCCUser")
            End Get
        End Property

        ''' <summary>The user's working folder of the document service (with a temp subfolder).</summary>
        Public ReadOnly Property TELTANORPathDataIXSARIXUser As String
            Get
                Return UserFolder("ZALVALIO_IXSARIX_DIR", "IXSARIXUser")
            End Get
        End Property
#End Region

    End Module

    ''' <summary>The progress window of ShowProgress.</summary>
    Friend Class ProgressForm
        Inherits Form

        Private ReadOnly _Message As New Label With {.Dock = DockStyle.Top, .Height = 40, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _Bar As New ProgressBar With {.Dock = DockStyle.Top, .Height = 20, .Minimum = 0, .Maximum = 100}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ControlBox = False
            ShowInTaskbar = True
            ClientSize = New Size(420, 80)
            Padding = New Padding(10)
            Controls.Add(_Bar)
            Controls.Add(_Message)
        End Sub

        Public Sub SetProgress(ByVal title As String, ByVal message As String, ByVal percent As Integer, ByVal showPercent As Boolean)
            Text = title
            _Message.Text = message
            _Bar.Value = Math.Max(0, Math.Min(100, percent))
            _Bar.Visible = showPercent
        End Sub

        Public Sub SetMessage(ByVal message As String)
            _Message.Text = message
        End Sub
    End Class

End Namespace
