' Reports the logged-on district number as text or as an integer, and points the shared REST
' client at the configured Web API URL. The constructor is private, so every member is called
' through the class name.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports System.Linq
Imports TELTANORNetRestClients

Public Class GlobalAPICalls
    Private Sub New()
    End Sub
    Public Shared Function GetLogonDistrict() As String
        Return UserDiNo
    End Function
    Public Shared Function GetLogonDistrictAsInteger() As Integer
        ' Convert.ToInt32 throws a FormatException when the district text is not numeric, and
        ' returns 0 when it is Nothing.
        Return Convert.ToInt32(UserDiNo)
    End Function
    Public Shared Function GetDistrictAsInteger(diNo As String) As Integer
        Return Convert.ToInt32(diNo)
    End Function
    Public Shared Sub InitializeRestClientBaseUrl()
        Dim baseApiUrl As String = Trim(WEBAPIURL)

        ' The checks compare in lower case, so a blank URL, "not set" or the one fixed URL in any
        ' casing skips SetBaseUrl entirely.
        If Not ((baseApiUrl.Length < 1) Or (baseApiUrl.ToLower = "https://webapi-ms.com/api") Or (baseApiUrl.ToLower = "not set")) Then
            ' The prompt appears only under a debugger, and answering Yes swaps in the local
            ' endpoint on port 5443.
            If Debugger.IsAttached AndAlso (MessageBox.Show("Connect to local WebAPI instance?", "Web API", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
                baseApiUrl = "https://localhost:5443/api"
            End If
            ' A failed SetBaseUrl is shown to the user and not rethrown, so the caller carries on.
            Try
                TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl(baseApiUrl, UserName)
            Catch ex As Exception
                MessageBox.Show("Failed login to the API, Please contact your IT staff if you feel this is an error. " & vbCrLf & vbCrLf & "Exception: " & ex.Message)
            End Try
        End If

    End Sub
End Class
