' Stands in for the framework's stores record TELTANORSystem.Databases.STRSYS.WAREHOUSE. A value type
' with New("Initialize"), Shared GetSize(dataType), FromString(text, dataType) and AsString(dataType)
' over the fixed-width layout declared in it (see RecordLayout).

Namespace TELTANORSystem.Databases.STRSYS

    ''' <summary>A stores warehouse of a district.</summary>
    Public Structure WAREHOUSE

        Public Property DiNo As String
        Public Property No As String
        Public Property Name As String
        Public Property NameAbbr As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(WAREHOUSE),
            "DiNo                   S 3",
            "No                     S 2",
            "Name                   S 30",
            "NameAbbr               S 10")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            DiNo = ""
            No = ""
            Name = ""
            NameAbbr = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As WAREHOUSE
            Return DirectCast(Layout.Read(text), WAREHOUSE)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure
End Namespace
