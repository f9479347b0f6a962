' Stands in for the framework's settings record TELTANORSystem.Databases.SYSCTL.D_SETTINGS, which
' SerializedObjectSaver sends to the server's settings program. A value type with Shared
' GetSize(dataType), FromString(text, dataType) and AsString(dataType) over the fixed-width layout
' declared in it (see RecordLayout).

Namespace TELTANORSystem.Databases.SYSCTL

    ''' <summary>A saved setting: the key (user, application, module, section, key) and its value.</summary>
    Public Structure D_SETTINGS

        Public Property UserId As String
        Public Property KeyUserId As String
        Public Property KeyAppId As String
        Public Property KeyModId As String
        Public Property KeySection As String
        Public Property KeyKey As String
        Public Property SeUserId As String
        Public Property SeAppId As String
        Public Property SeModId As String
        Public Property SeSection As String
        Public Property Value As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(D_SETTINGS),
            "UserId                 S 16",
            "KeyUserId              S 16",
            "KeyAppId               S 8",
            "KeyModId               S 8",
            "KeySection             S 30",
            "KeyKey                 S 30",
            "SeUserId               S 16",
            "SeAppId                S 8",
            "SeModId                S 8",
            "SeSection              S 30",
            "Value                  S 8000")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            UserId = ""
            KeyUserId = ""
            KeyAppId = ""
            KeyModId = ""
            KeySection = ""
            KeyKey = ""
            SeUserId = ""
            SeAppId = ""
            SeModId = ""
            SeSection = ""
            Value = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As D_SETTINGS
            Return DirectCast(Layout.Read(text), D_SETTINGS)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure
End Namespace
