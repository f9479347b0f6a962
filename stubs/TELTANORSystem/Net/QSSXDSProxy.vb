' Stands in for the framework's settings and security service client (QSSXDSProxy, "XDS"): the user's
' saved settings (read, changed and saved back), the module security flags, and the master files
' (synchronised to a local copy in the user's folder, then read into records). The service is in
' process: it keeps the values in the stand-in server's tables "settings" (UserName, App, Module,
' Section, Key, Value, Description) and "modulesec" (UserName, App, Module, Function, Access); a
' master file is the table of its name in lower case (m_po_type...), with the record's field names
' as columns, keyed by its first two columns.

Imports System.IO
Imports System.Reflection
Imports TELTANORSystem.AppServer

Namespace TELTANORSystem.TELTANORNetBase

    Public Class QSSXDSProxy

        ''' <summary>One saved setting.</summary>
        Public Class SettingsEntryNET
            Public UserId As String
            Public AppId As String
            Public ModId As String
            Public Section As String
            Public Key As String
            Public Value As String
            Public Description As String
        End Class

        Private Class PendingUpdate
            Public Section As String
            Public Key As String
            Public Value As String
            Public Description As String
            Public Delete As Boolean
        End Class

        Private Shared _AppId As String = ""
        Private Shared _ModId As String = ""
        Private Shared _Settings As List(Of SettingsEntryNET)
        Private Shared ReadOnly _Pending As New List(Of PendingUpdate)
        Private Shared ReadOnly _ModuleAccess As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

#Region " Settings "
        ''' <summary>Loads the user's settings of the application and module; they become the current settings.</summary>
        Public Shared Function LoadSettings(ByVal userId As String, ByVal appId As String, ByVal modId As String) As SettingsEntryNET()
            _AppId = If(appId, "").Trim
            _ModId = If(modId, "").Trim
            _Settings = New List(Of SettingsEntryNET)
            For Each r As StoreRow In DataStore.FindAll("settings", "UserName", userId, "App", _AppId, "Module", _ModId)
                _Settings.Add(New SettingsEntryNET With {.UserId = r("UserName"), .AppId = r("App"), .ModId = r("Module"),
                              .Section = r("Section"), .Key = r("Key"), .Value = r("Value"), .Description = r("Description")})
            Next
            Return _Settings.ToArray
        End Function

        Private Shared Function Current() As List(Of SettingsEntryNET)
            If _Settings Is Nothing Then LoadSettings(TELTANORClass.UserName, _AppId, _ModId)
            Return _Settings
        End Function

        Private Shared Function FindEntry(ByVal section As String, ByVal key As String) As SettingsEntryNET
            Return Current().FirstOrDefault(Function(e) String.Equals(e.Section, section, StringComparison.OrdinalIgnoreCase) AndAlso
                                                        String.Equals(e.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The saved value of the setting, or the default when it was never saved.</summary>
        Public Shared Function SettingValue(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            Dim e As SettingsEntryNET = FindEntry(section, key)
            If e Is Nothing Then Return defaultValue
            Return e.Value
        End Function

        ''' <summary>Queues a change of a setting (deleteEntry removes it); UpdateSettings saves the queue.</summary>
        Public Shared Sub AddSettingsUpdate(ByVal section As String, ByVal key As String, ByVal value As String, ByVal description As String, Optional ByVal deleteEntry As Boolean = False)
            _Pending.Add(New PendingUpdate With {.Section = section, .Key = key, .Value = If(value, ""), .Description = If(description, ""), .Delete = deleteEntry})
        End Sub

        ''' <summary>Saves the queued changes for the user and reports XDS_CB_DoneUpdatingSettings on the message loop.</summary>
        Public Shared Sub UpdateSettings()
            Dim user As String = TELTANORClass.UserName
            Dim rows As List(Of StoreRow) = DataStore.Rows("settings")
            For Each p As PendingUpdate In _Pending
                Dim section As String = p.Section, key As String = p.Key
                Dim match As Func(Of StoreRow, Boolean) =
                    Function(r) String.Equals(r("UserName"), user, StringComparison.OrdinalIgnoreCase) AndAlso
                                String.Equals(r("App"), _AppId, StringComparison.OrdinalIgnoreCase) AndAlso
                                String.Equals(r("Module"), _ModId, StringComparison.OrdinalIgnoreCase) AndAlso
                                String.Equals(r("Section"), section, StringComparison.OrdinalIgnoreCase) AndAlso
                                String.Equals(r("Key"), key, StringComparison.OrdinalIgnoreCase)
                Dim entry As SettingsEntryNET = FindEntry(section, key)
                If p.Delete Then
                    rows.RemoveAll(New Predicate(Of StoreRow)(Function(r) match(r)))
                    If entry IsNot Nothing Then Current().Remove(entry)
                    Continue For
                End If
                Dim row As StoreRow = rows.FirstOrDefault(match)
                If row Is Nothing Then
                    row = DataStore.NewRow("settings")
                    row("UserName") = user
                    row("App") = _AppId
                    row("Module") = _ModId
                    row("Section") = section
                    row("Key") = key
                    rows.Add(row)
                End If
                row("Value") = p.Value
                row("Description") = p.Description
                If entry Is Nothing Then
                    entry = New SettingsEntryNET With {.UserId = user, .AppId = _AppId, .ModId = _ModId, .Section = section, .Key = key}
                    Current().Add(entry)
                End If
                entry.Value = p.Value
                entry.Description = p.Description
            Next
            _Pending.Clear()
            DataStore.Save("settings")
            Dim xds As IXDSCallBack = TELTANORGlobal.XDSCallBack
            If xds IsNot Nothing Then MessageLoop.Post(Sub() xds.XDS_CB_DoneUpdatingSettings(Nothing))
        End Sub
#End Region

#Region " Module security "
        ''' <summary>Fetches the user's access flags for the module.</summary>
        Public Shared Sub SecurityRequestForModule(ByVal appId As String, ByVal modId As String)
            Dim flags As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each r As StoreRow In DataStore.FindAll("modulesec", "UserName", TELTANORClass.UserName, "App", appId, "Module", modId)
                flags(r("Function").Trim) = r("Access").Trim.ToUpperInvariant
            Next
            _ModuleAccess(appId.Trim & "/" & modId.Trim) = flags
        End Sub

        ''' <summary>
        ''' Applies the fetched flags of the module: GlobalWriteAccess becomes True when the
        ''' module-level flag allows writing (W). Returns True when the user has any access.
        ''' </summary>
        Public Shared Function SecurityRetrieveForModule(ByVal appId As String, ByVal modId As String, ByVal refresh As Boolean, ByVal setGlobalAccess As Boolean) As Boolean
            Dim key As String = appId.Trim & "/" & modId.Trim
            If refresh OrElse Not _ModuleAccess.ContainsKey(key) Then SecurityRequestForModule(appId, modId)
            Dim flags As Dictionary(Of String, String) = _ModuleAccess(key)
            Dim moduleFlag As String = Nothing
            flags.TryGetValue("", moduleFlag)
            If setGlobalAccess Then TELTANORGlobal.GlobalWriteAccess = (moduleFlag = "W")
            Return flags.Count > 0
        End Function

        ''' <summary>The access flag (R, W...) of a function of the module ("" = the module itself); "" when none.</summary>
        Public Shared Function SecurityRetrieveAccessFlag(ByVal appId As String, ByVal modId As String, ByVal functionId As String, ByVal moduleFallback As Boolean) As String
            Dim key As String = appId.Trim & "/" & modId.Trim
            If Not _ModuleAccess.ContainsKey(key) Then SecurityRequestForModule(appId, modId)
            Dim flags As Dictionary(Of String, String) = _ModuleAccess(key)
            Dim flag As String = Nothing
            If flags.TryGetValue(If(functionId, "").Trim, flag) Then Return flag
            If moduleFallback AndAlso flags.TryGetValue("", flag) Then Return flag
            Return ""
        End Function
#End Region

#Region " Master files "
        ''' <summary>Folder of the local copies of the master files (in the user's folder).</summary>
        Public Shared ReadOnly Property MasterFileFolder As String
            Get
                Dim folder As String = Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "masterfiles")
                Directory.CreateDirectory(folder)
                Return folder
            End Get
        End Property

        ''' <summary>
        ''' Brings the local copy of each named master file up to date with the server's table. The
        ''' answer comes later on the caller's message loop: XDS_CB_MFStatus per file, then
        ''' XDS_CB_DoneGettingMF.
        ''' </summary>
        Public Shared Sub SynchronizeMasterFiles(ByVal callBack As IXDSCallBack, ByVal ParamArray fileNames() As String)
            Dim done As New List(Of String)
            For Each name As String In fileNames
                Dim t As StoreTable = DataStore.Table(name.ToLowerInvariant)
                Dim lines As New List(Of String) From {String.Join(ControlChars.Tab, t.Columns)}
                For Each r As StoreRow In t.Rows
                    lines.Add(String.Join(ControlChars.Tab, t.Columns.Select(Function(c) r(c).Replace(ControlChars.Tab, " "))))
                Next
                File.WriteAllLines(Path.Combine(MasterFileFolder, name.ToUpperInvariant & ".tsv"), lines)
                done.Add(name)
            Next
            If callBack Is Nothing Then Return
            MessageLoop.Post(
                Sub()
                    For Each name As String In done
                        callBack.XDS_CB_MFStatus(Nothing, name)
                    Next
                    callBack.XDS_CB_DoneGettingMF(Nothing)
                End Sub)
        End Sub

        ''' <summary>
        ''' Fills records with the rows of the master file (from the local copy when synchronised,
        ''' else from the server's table) as records of TELTANORSystem.Databases.GLDSYS.&lt;fileName&gt;,
        ''' keyed by the first two columns, then calls XDS_CB_DoneGettingMF before returning (it may
        ''' run on a worker thread without a message loop).
        ''' </summary>
        Public Shared Sub GetMasterFile(ByVal fileName As String, ByVal records As Dictionary(Of String, IMasterfileRetriever), ByVal callBack As IXDSCallBack)
            Dim recordType As Type = GetType(QSSXDSProxy).Assembly.GetType("TELTANORSystem.Databases.GLDSYS." & fileName.ToUpperInvariant, False, True)
            If recordType Is Nothing Then Throw New ArgumentException("Unknown master file " & fileName)
            Dim columns As New List(Of String)
            Dim rows As New List(Of String())
            Dim localCopy As String = Path.Combine(MasterFileFolder, fileName.ToUpperInvariant & ".tsv")
            If File.Exists(localCopy) Then
                Dim lines() As String = File.ReadAllLines(localCopy)
                If lines.Length > 0 Then columns.AddRange(lines(0).Split(ControlChars.Tab))
                For i As Integer = 1 To lines.Length - 1
                    If lines(i).Trim <> "" Then rows.Add(lines(i).Split(ControlChars.Tab))
                Next
            Else
                Dim t As StoreTable = DataStore.Table(fileName.ToLowerInvariant)
                columns.AddRange(t.Columns)
                For Each r As StoreRow In t.Rows
                    rows.Add(t.Columns.Select(Function(c) r(c)).ToArray)
                Next
            End If
            SyncLock records
                For Each values() As String In rows
                    ' Held as ValueType: an Object variable would let SetValue fill a copy of the boxed structure.
                    Dim record As ValueType = CType(Activator.CreateInstance(recordType, New Object() {"Initialize"}), ValueType)
                    For i As Integer = 0 To Math.Min(columns.Count, values.Length) - 1
                        Dim p As PropertyInfo = recordType.GetProperty(columns(i), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                        If p IsNot Nothing AndAlso p.CanWrite AndAlso p.PropertyType Is GetType(String) Then p.SetValue(record, values(i), Nothing)
                    Next
                    Dim key As String = String.Concat(values.Take(2))
                    records(key) = DirectCast(record, IMasterfileRetriever)
                Next
            End SyncLock
            If callBack IsNot Nothing Then callBack.XDS_CB_DoneGettingMF(Nothing)
        End Sub
#End Region

    End Class

End Namespace
