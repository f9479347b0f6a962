Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Instances are written and read whole with BinaryFormatter, both on their own as ".aps" files and
''' as part of a saved ApplicationSettingsManager, so the Serializable attribute is required. Every
''' field, including each Friend setting and the four dictionaries, travels with the object.
''' </summary>
<Serializable>
Friend NotInheritable Class ApplicationSettings
    Implements IComparer(Of ApplicationSettings)
    Implements IComparable(Of ApplicationSettings)

#Region "Private Shared Fields"
    ''' <summary>
    ''' A single formatter is shared by every call to SerializeApplicationSettings and
    ''' DeserializeApplicationSettings.
    ''' </summary>
    Private Shared _BFormatter As New BinaryFormatter

#End Region

#Region "Private Shared Fields"
    ''' <summary>
    ''' Built once, when the type is first used, from the imported path plus "\Data\". The folder
    ''' must already exist: File.Create does not create it, so saving into a missing folder fails
    ''' and returns False.
    ''' </summary>
    Private Shared _SerializationFolder As String = TELTANORPathDataQCCUser & "\Data\"

#End Region

#Region "Public Shared Methods"
    ''' <summary>
    ''' Writes one instance to its own file named after ID, for example "1.North.aps" for
    ''' DistrictSettings with sub category "North". Returns True only when the file was created and
    ''' the whole object graph was written.
    ''' </summary>
    Public Shared Function SerializeApplicationSettings( _
       ByVal oneAppSetting As ApplicationSettings) As Boolean
        ' A Nothing argument is turned into a False result instead of an exception.
        If (oneAppSetting Is Nothing) OrElse (oneAppSetting.ID Is Nothing) Then
            Return False
        End If

        Dim _FileStream As FileStream = Nothing
        Try
            ' File.Create overwrites any file with the same ID, so saving two instances with equal
            ' category and sub category keeps only the last one.
            _FileStream = File.Create(_SerializationFolder & oneAppSetting.ID & ".aps")
        Catch ex As Exception
            Return False
        End Try

        Try
            ' A Return False in the Catch still runs the Finally below, so the stream is closed on
            ' both the success path and the failure path.
            _BFormatter.Serialize(_FileStream, oneAppSetting)
        Catch ex As Exception
            Return False
        Finally
            Try
                ' Errors from closing the stream are swallowed so they cannot replace the result
                ' already decided.
                _FileStream.Close()
            Catch ex As Exception
            End Try
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Reads back a file written by SerializeApplicationSettings, using the same ID-based name. It
    ''' returns Nothing when the file is absent, cannot be opened, or does not deserialize.
    ''' </summary>
    Public Shared Function DeserializeApplicationSettings( _
        ByVal AppSettingsID As String) As ApplicationSettings
        Dim _FileName As String = _SerializationFolder & AppSettingsID & ".aps"
        Dim _FileStream As FileStream = Nothing
        Dim _ReturnValue As ApplicationSettings = Nothing
        If File.Exists(_FileName) Then
            Try
                _FileStream = New FileStream(_FileName, FileMode.Open)
            Catch ex As Exception
                Return Nothing
            End Try

            Try
                ' Deserialize returns Object, and the assignment converts it implicitly. A file
                ' holding some other type throws InvalidCastException inside this Try, so that
                ' case also ends up returning Nothing.
                _ReturnValue = _BFormatter.Deserialize(_FileStream)
            Catch ex As Exception
                _ReturnValue = Nothing
            Finally
                _FileStream.Close()
            End Try
        Else
            _ReturnValue = Nothing
        End If

        Return _ReturnValue
    End Function
#End Region

#Region "Friend Methods"
    Friend Sub Load()
    End Sub

    Friend Sub Save()

    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Computed on every read rather than stored. Category's GetHashCode gives the enum's
    ''' underlying integer, so PersonalSettings with "Grid" yields "2.Grid". Changing Category or
    ''' SubCategory therefore changes the file name and the manager's dictionary key.
    ''' </summary>
    Public ReadOnly Property ID() As String
        Get
            Return _category.GetHashCode.ToString & "." & _subCategory
        End Get
    End Property

    ''' <summary>
    ''' Defaults to ReadWriteAccess (the enum's zero value) when the two-argument constructor is
    ''' used. Nothing in this class enforces it.
    ''' </summary>
    Public Property Access() As ApplicationSettingsAccess
        Get
            Return _access
        End Get
        Set(ByVal Value As ApplicationSettingsAccess)
            _access = Value
        End Set
    End Property

    Public Property Category() As ApplicationSettingsCategory
        Get
            Return _category
        End Get
        Set(ByVal Value As ApplicationSettingsCategory)
            _category = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the constructors, this setter does not reject blank values, so it can produce IDs
    ''' such as "0.".
    ''' </summary>
    Public Property SubCategory() As String
        Get
            Return _subCategory
        End Get
        Set(ByVal Value As String)
            _subCategory = Value
        End Set
    End Property

#End Region

#Region "Private Fields"
    Private _category As ApplicationSettingsCategory
    Private _subCategory As String

    Private _access As ApplicationSettingsAccess

    Private _ID As String

#End Region

#Region "Friend Fields"
    Friend SettingsMultiselect As Boolean
    Friend SettingsExpandedNodes As String
    Friend SettingsSelectedNodes As String
    Friend SettingsShowFavourites As Boolean
    Friend SettingsFavouriteNodes As String
    Friend SettingsMacroNodes As String
    Friend SettingsMacroMembers As String
    Friend SettingsMaxEmployeesLimit As String
    Friend SettingsMaxEmployees As String
    Friend SettingsHatchColors As String
    Friend SettingsHatch16Colors As String
    Friend SettingsHatchForeColors As String
    Friend SettingsHatch16ForeColors As String

    Friend SettingsSearchGridAlternatingColor As String
    Friend SettingsGridHighlightBackColor As String
    Friend SettingsGridHighlightForeColor As String
    Friend SettingsMainFormTreeHotKeys As String
    Friend SettingsPYHDATEStartDate As String
    Friend SettingsPYHDATEEndDate As String

    ''' <summary>
    ''' These four dictionaries are created per instance at construction, and BinaryFormatter
    ''' restores them with the object. They are therefore never Nothing after either path.
    ''' </summary>
    Friend SettingsQuikPeekColumnOrderDictionary As New Dictionary(Of String, String)
    Friend SettingsQuikPeekColumnWidthDictionary As New Dictionary(Of String, String)
    Friend SettingsQuikPeekDimensionsDictionary As New Dictionary(Of String, String)
    Friend SettingsQuikPeekDataFormMappingDictionary As New Dictionary(Of String, String)
    Friend SettingsEmployeeColorMode As String

    Friend SettingsAdvancedSearch1Name As String
    Friend SettingsAdvancedSearch1Value As String

    Friend SettingsAdvancedSearch2Name As String
    Friend SettingsAdvancedSearch2Value As String

    Friend SettingsAdvancedSearch3Name As String
    Friend SettingsAdvancedSearch3Value As String

    Friend SettingsAdvancedSearch4Name As String
    Friend SettingsAdvancedSearch4Value As String

    Friend SettingsAdvancedSearch5Name As String
    Friend SettingsAdvancedSearch5Value As String

    Friend SettingsAdvancedSearch6Name As String
    Friend SettingsAdvancedSearch6Value As String

    Friend SettingsAdvancedSearch7Name As String
    Friend SettingsAdvancedSearch7Value As String

    Friend SettingsAdvancedSearch8Name As String
    Friend SettingsAdvancedSearch8Value As String

    Friend SettingsAdvancedSearch9Name As String
    Friend SettingsAdvancedSearch9Value As String

    Friend SettingsAdvancedSearch10Name As String
    Friend SettingsAdvancedSearch10Value As String

    Friend SettingsMainFormLocationX As String
    Friend SettingsMainFormLocationY As String
    Friend SettingsMainFormWidth As String
    Friend SettingsMainFormHeight As String
    Friend SettingsMainFormTreeWidth As String
    Friend SettingsMainFormGridColNameWidth As String
    Friend SettingsMainFormGridColIDWidth As String
    Friend SettingsMainFormGridColGWidth As String
    Friend SettingsMainFormGridColTYWidth As String
    Friend SettingsMainFormGridColSiteWidth As String
    Friend SettingsMainFormGridColBUWidth As String
    Friend SettingsMainFormGridColRCWidth As String
    Friend SettingsMainFormGridColLGWidth As String
    Friend SettingsMainFormGridColTerminatedWidth As String
    Friend SettingsMainFormGridColWorkPhoneWidth As String

    Friend SettingsAHFormLocationX As String
    Friend SettingsAHFormLocationY As String
    Friend SettingsAHFormWidth As String
    Friend SettingsAHFormHeight As String
    Friend SettingsAHFormGridColPAFWidth As String
    Friend SettingsAHFormGridColActionWidth As String
    Friend SettingsAHFormGridColEffectiveWidth As String
    Friend SettingsAHFormGridColBoardWidth As String
    Friend SettingsAHFormGridColPositionWidth As String
    Friend SettingsAHFormGridColBAWidth As String
    Friend SettingsAHFormGridColAFWidth As String
    Friend SettingsAHFormGridColEntryWidth As String
    Friend SettingsAHFormGridColOperIDWidth As String
    Friend SettingsAHFormGridColSRCWidth As String

    Friend SettingsAHFormGridColPAFIndex As String
    Friend SettingsAHFormGridColActionIndex As String
    Friend SettingsAHFormGridColEffectiveIndex As String
    Friend SettingsAHFormGridColBoardIndex As String
    Friend SettingsAHFormGridColPositionIndex As String
    Friend SettingsAHFormGridColBAIndex As String
    Friend SettingsAHFormGridColAFIndex As String
    Friend SettingsAHFormGridColEntryIndex As String
    Friend SettingsAHFormGridColOperIDIndex As String
    Friend SettingsAHFormGridColSRCIndex As String

    Friend SettingsAHEditFormLocationX As String
    Friend SettingsAHEditFormLocationY As String
    Friend SettingsAHEditFormWidth As String
    Friend SettingsAHEditFormHeight As String

    Friend SettingsCOFormLocationX As String
    Friend SettingsCOFormLocationY As String
    Friend SettingsCOFormWidth As String
    Friend SettingsCOFormHeight As String
    Friend SettingsCOFormGridColDateWidth As String
    Friend SettingsCOFormGridColCommentsWidth As String

    Friend SettingsEMFormLocationX As String
    Friend SettingsEMFormLocationY As String
    Friend SettingsEMFormWidth As String
    Friend SettingsEMFormHeight As String

    Friend SettingsTEFormLocationX As String
    Friend SettingsTEFormLocationY As String
    Friend SettingsTEFormWidth As String
    Friend SettingsTEFormHeight As String

    Friend SettingsPDFormLocationX As String
    Friend SettingsPDFormLocationY As String
    Friend SettingsPDFormWidth As String
    Friend SettingsPDFormHeight As String
    Friend SettingsPDFormGridColRowWidth As String
    Friend SettingsPDFormGridColDSWidth As String
    Friend SettingsPDFormGridColCodeWidth As String
    Friend SettingsPDFormGridColPlanWidth As String
    Friend SettingsPDFormGridColEmployeeWidth As String
    Friend SettingsPDFormGridColEmployerWidth As String
    Friend SettingsPDFormGridColTWidth As String
    Friend SettingsPDFormGridColRLWidth As String
    Friend SettingsPDFormGridColBWidth As String
    Friend SettingsPDFormGridColFWidth As String
    Friend SettingsPDFormGridColSWidth As String
    Friend SettingsPDFormGridColvbWidth As String
    Friend SettingsPDFormGridColMinimumWidth As String
    Friend SettingsPDFormGridColMaximumWidth As String
    Friend SettingsPDFormGridColBalanceWidth As String
    Friend SettingsPDFormGridColLimitWidth As String
    Friend SettingsPDFormGridColDateWidth As String
    Friend SettingsPDFormGridColRecNoWidth As String

    Friend SettingsPDFormGridColRowIndex As String
    Friend SettingsPDFormGridColDSIndex As String
    Friend SettingsPDFormGridColCodeIndex As String
    Friend SettingsPDFormGridColPlanIndex As String
    Friend SettingsPDFormGridColEmployeeIndex As String
    Friend SettingsPDFormGridColEmployerIndex As String
    Friend SettingsPDFormGridColTIndex As String
    Friend SettingsPDFormGridColRLIndex As String
    Friend SettingsPDFormGridColBIndex As String
    Friend SettingsPDFormGridColFIndex As String
    Friend SettingsPDFormGridColSIndex As String
    Friend SettingsPDFormGridColvbIndex As String
    Friend SettingsPDFormGridColMinimumIndex As String
    Friend SettingsPDFormGridColMaximumIndex As String
    Friend SettingsPDFormGridColBalanceIndex As String
    Friend SettingsPDFormGridColLimitIndex As String
    Friend SettingsPDFormGridColDateIndex As String
    Friend SettingsPDFormGridColRecNoIndex As String

    Friend SettingsPDEditFormLocationX As String
    Friend SettingsPDEditFormLocationY As String
    Friend SettingsPDEditFormWidth As String
    Friend SettingsPDEditFormHeight As String

    Friend SettingsActivateWindowOnMouseHover As Boolean


#End Region

#Region "Enumerations"
    ''' <summary>
    ''' The numeric values form the prefix of ID and drive the ordering in Compare. Reordering or
    ''' renumbering these members changes existing file names and dictionary keys.
    ''' </summary>
    Friend Enum ApplicationSettingsCategory
        GlobalSettings = 0
        DistrictSettings
        PersonalSettings
    End Enum

    Friend Enum ApplicationSettingsAccess
        ReadWriteAccess
        ReadOnlyAccess
        NoAccess
    End Enum
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Trim turns Nothing into an empty string, so Nothing, "" and all-blank sub categories are all
    ''' rejected with ApplicationException.
    ''' </summary>
    Public Sub New(
        ByVal theCategory As ApplicationSettingsCategory, _
        ByVal theSubCategory As String)
        If String.IsNullOrEmpty(Trim(theSubCategory)) Then
            Throw New ApplicationException( _
               "Please specify a sub category for this setting")
        End If

        _category = theCategory
        _subCategory = theSubCategory
    End Sub

    Public Sub New(
        ByVal theCategory As ApplicationSettingsCategory, _
        ByVal theSubCategory As String, ByVal theAccess As ApplicationSettingsAccess)
        ' Chains to the validating constructor first, so the blank check also applies here before
        ' Access is set.
        Me.New(theCategory, theSubCategory)
        _access = theAccess
    End Sub
#End Region

#Region "Public Overloaded Operators"
    ''' <summary>
    ''' Equality looks only at category and sub category, matching how ID is formed, and ignores
    ''' Access and every setting. The fields are read directly, so a Nothing operand raises
    ''' NullReferenceException. VB string equality treats Nothing and "" as equal.
    ''' </summary>
    Public Shared Operator =(ByVal oneAS As ApplicationSettings, ByVal otherAS As ApplicationSettings) As Boolean

        If (oneAS._category = otherAS._category) AndAlso (oneAS._subCategory = otherAS._subCategory) Then
            Return True
        Else
            ' Nothing converted to Boolean is False, so this branch means "not equal".
            Return Nothing
        End If
    End Operator

    Public Shared Operator <>(ByVal oneAS As ApplicationSettings, ByVal otherAS As ApplicationSettings) As Boolean
        Return Not (oneAS = otherAS)
    End Operator

    ''' <summary>
    ''' Delegates to Compare with Me as the first argument, so sorting a List(Of
    ''' ApplicationSettings) uses the same ordering as an explicit comparer.
    ''' </summary>
    Public Function CompareTo(ByVal other As ApplicationSettings) As Integer _
       Implements System.IComparable(Of ApplicationSettings).CompareTo
        Return Compare(Me, other)
    End Function

    Public Function Compare(ByVal x As ApplicationSettings, _
       ByVal y As ApplicationSettings) As Integer Implements _
       System.Collections.Generic.IComparer(Of ApplicationSettings).Compare

        ' Instances in the same category are ordered by sub category. Otherwise the categories'
        ' underlying values are compared as strings: GlobalSettings against PersonalSettings
        ' compares "0" with "2" and returns a negative number. With single-digit values this
        ' matches numeric order.
        If (x._category = y._category) Then
            Return String.Compare(x._subCategory, y._subCategory)
        Else
            Return String.Compare(x._category.GetHashCode.ToString, _
                y._category.GetHashCode.ToString)
        End If
    End Function

#End Region

End Class


''' <summary>
''' Holds a keyed collection of named settings plus a current and a previous selection. The whole
''' manager is persisted as one BinaryFormatter file, so every ApplicationSettings it references is
''' saved with it.
''' </summary>
<Serializable>
Friend NotInheritable Class ApplicationSettingsManager

#Region "Private Shared Fields"
    Private Shared _BFormatter As New BinaryFormatter

#End Region

#Region "Private Shared Fields"
    ''' <summary>
    ''' Uses the same folder expression as ApplicationSettings. Manager and individual settings
    ''' files therefore sit side by side, distinguished by their ".asm" and ".aps" extensions.
    ''' </summary>
    Private Shared _SerializationFolder As String = TELTANORPathDataQCCUser & "\Data\"
    ''' <summary>
    ''' A fixed name, so there is exactly one manager file per folder, and Serialize always
    ''' overwrites it.
    ''' </summary>
    Private Shared ReadOnly _SaveName As String = "ApplicationSettingsManager"

#End Region

#Region "Public Constructors"
    Public Sub New()
        _innerDic = New Dictionary(Of String, ApplicationSettings)
    End Sub

#End Region

#Region "Private Fields"
    ''' <summary>
    ''' Keyed by ApplicationSettings.ID. The key is taken when an entry is added, so changing an
    ''' entry's Category or SubCategory afterwards leaves it under its old key.
    ''' </summary>
    Private _innerDic As Dictionary(Of String, ApplicationSettings)

    Private _currSettings As ApplicationSettings
    Private _lastSettings As ApplicationSettings

#End Region

#Region "Public Properties"
    Public Shared ReadOnly Property SerializationFolder() As String
        Get
            Return _SerializationFolder
        End Get
    End Property

    ''' <summary>
    ''' Returns the live dictionary, not a copy, so callers can add or remove entries directly.
    ''' </summary>
    Public ReadOnly Property SettingsDictionary() As Dictionary(Of String, ApplicationSettings)
        Get
            Return _innerDic
        End Get
    End Property

    Public Property CurrSettings() As ApplicationSettings
        Get
            Return _currSettings
        End Get
        Set(ByVal Value As ApplicationSettings)
            _currSettings = Value
        End Set
    End Property

    Public Property LastSettings() As ApplicationSettings
        Get
            Return _lastSettings
        End Get
        Set(ByVal Value As ApplicationSettings)
            _lastSettings = Value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Removes by the computed ID, so any instance with the same category and sub category removes
    ''' the stored entry. A Nothing argument throws.
    ''' </summary>
    Public Sub DeleteSettings(ByVal theAS As ApplicationSettings)
        If _innerDic.ContainsKey(theAS.ID) Then
            _innerDic.Remove(theAS.ID)
        End If
    End Sub

    Public Sub SaveCurrent()
        ' Throws NullReferenceException if no current settings have been loaded or assigned.
        _currSettings.Save()
    End Sub

    ''' <summary>
    ''' Creates or replaces the entry for cat and subCat. When current settings exist, that entry
    ''' starts as a full copy of them; otherwise it starts as a fresh, empty instance. The stored
    ''' instance is returned.
    ''' </summary>
    Public Function SaveCurrentAs( _
       ByVal cat As ApplicationSettings.ApplicationSettingsCategory, ByVal subCat As String) _
       As ApplicationSettings
        ' Constructing here validates subCat even when this instance is replaced by the copy
        ' below, so a blank name throws before anything is copied.
        Dim _as As New ApplicationSettings(cat, subCat)
        If _currSettings IsNot Nothing Then
            Using _ms As New MemoryStream
                ' A round trip through a memory stream makes a deep copy. The new entry shares no
                ' dictionaries with the current settings, so later edits to one do not leak into
                ' the other.
                _BFormatter.Serialize(_ms, _currSettings)
                ' The stream must be rewound after writing, or Deserialize would start reading at
                ' the end.
                _ms.Position = 0
                _as = DirectCast(_BFormatter.Deserialize(_ms), ApplicationSettings)
            End Using
            ' The copy still carries the source's category and sub category, so both are reset
            ' here, giving the copy its new ID. Access and all Friend settings stay as copied.
            _as.Category = cat
            _as.SubCategory = subCat
        End If

        _as.Save()

        If _innerDic.ContainsKey(_as.ID) Then
            ' An existing entry with the same ID is overwritten rather than raising the
            ' duplicate-key error Add would throw.
            _innerDic(_as.ID) = _as
            Return _innerDic(_as.ID)
        Else
            _innerDic.Add(_as.ID, _as)
            Return _as
        End If
    End Function

    Public Sub LoadSettings( _
       ByVal cat As ApplicationSettings.ApplicationSettingsCategory, ByVal subCat As String)
        ' The new instance is used first only to compute the lookup ID, and it also validates
        ' subCat. If no entry matches, this fresh empty instance becomes current without being
        ' added to the dictionary.
        Dim _as As New ApplicationSettings(cat, subCat)
        If _innerDic.ContainsKey(_as.ID) Then
            _as = _innerDic(_as.ID)
        End If

        _currSettings = _as
        CurrSettings.Load()
    End Sub

    ''' <summary>
    ''' Makes any instance current, whether or not it is in the dictionary. Nothing is ignored, and
    ''' the previous current settings are kept.
    ''' </summary>
    Public Sub LoadSettings(ByVal theAS As ApplicationSettings)
        If theAS IsNot Nothing Then
            _currSettings = theAS
            CurrSettings.Load()
        End If
    End Sub
#End Region

#Region "Public Shared Functions"
    ''' <summary>
    ''' Writes the entire manager, including the dictionary and both CurrSettings and LastSettings,
    ''' to one ".asm" file. It follows the same create, write and close pattern as the per-setting
    ''' save and returns False on either failure.
    ''' </summary>
    Public Shared Function Serialize( _
       ByVal theAppSettingsManager As ApplicationSettingsManager) As Boolean

        Dim _FileStream As FileStream = Nothing
        Try
            _FileStream = File.Create(_SerializationFolder & _SaveName & ".asm")
        Catch ex As Exception
            Return False
        End Try

        Try
            _BFormatter.Serialize(_FileStream, theAppSettingsManager)
        Catch ex As Exception
            Return False
        Finally
            Try
                _FileStream.Close()
            Catch ex As Exception
            End Try
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Restores the manager written by Serialize, or returns Nothing when the file is missing,
    ''' unopenable or unreadable. Callers must then create a new manager themselves.
    ''' </summary>
    Public Shared Function Deserialize() As ApplicationSettingsManager
        Dim _FileName As String = _SerializationFolder & _SaveName & ".asm"
        Dim _FileStream As FileStream = Nothing
        Dim _ReturnValue As ApplicationSettingsManager = Nothing
        If File.Exists(_FileName) Then
            Try
                _FileStream = New FileStream(_FileName, FileMode.Open)
            Catch ex As Exception
                Return Nothing
            End Try

            Try
                ' BinaryFormatter preserves object identity within a graph. If the current
                ' settings were also a dictionary entry when saved, they come back as one shared
                ' instance rather than two copies.
                _ReturnValue = _BFormatter.Deserialize(_FileStream)
            Catch ex As Exception
                _ReturnValue = Nothing
            Finally
                _FileStream.Close()
            End Try
        Else
            _ReturnValue = Nothing
        End If

        Return _ReturnValue
    End Function
#End Region
End Class
