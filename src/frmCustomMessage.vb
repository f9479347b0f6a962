' Shows a dialog with a message and three buttons whose labels come from the constructor, and
' reports which button was clicked through CustomResult. Each click handler stores its button's
' Result value and then closes the form. If the form closes some other way, CustomResult keeps the
' enum default of zero, which matches no Result member.
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

Public Class frmCustomMessage

    Private holdSelected As Result

    Enum Result
        Button1 = 1
        Button2 = 2
        Button3 = 3
    End Enum

    Public Property CustomResult() As Result
        Get
            Return holdSelected
        End Get
        Set(ByVal value As Result)
            holdSelected = value
        End Set
    End Property


    ''' <summary>
    ''' Each handler stores the result before calling Close, so the value is already set when the
    ''' form finishes closing and the caller reads it.
    ''' </summary>
    Private Sub btnCustom1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustom1.Click
        CustomResult = Result.Button1

        Me.Close()
    End Sub

    Private Sub btnCustom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustom2.Click
        CustomResult = result.Button2

        Me.Close()
    End Sub

    Private Sub btnCustom3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustom3.Click
        CustomResult = Result.Button3

        Me.Close()
    End Sub

    Public Sub New(ByVal strFormName As String, ByVal strMessage As String, _
                ByVal strButton1 As String, ByVal strButton2 As String, _
                    ByVal strButton3 As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'get the icon
        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")
        Me.Text = strFormName
        lblMessage.Text = strMessage
        btnCustom1.Text = strButton1
        btnCustom2.Text = strButton2
        btnCustom3.Text = strButton3

    End Sub
End Class
