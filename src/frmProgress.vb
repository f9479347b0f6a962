Imports TELTANORSystem.TELTANORNetBase

''' <summary>
''' Small progress window shown while a file is downloaded from the server (GlobalServerCalls.RetrievePDF,
''' frmViewFiles, frmViewFilesQuick). The caller creates a new one for each download, sets its caption,
''' shows it, centres it on the calling form and feeds it the percentage as the records arrive.
''' </summary>
Public Class frmProgress

    Public Sub SetFormCaption(ByVal pCaption As String)
        Me.Text = pCaption
    End Sub

    ''' <summary>
    ''' Places the window in the middle of pForm (in the middle of the screen when there is no form).
    ''' </summary>
    Public Sub CenterForm(ByVal pForm As Form)
        If pForm Is Nothing Then
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Me.Location = New Point(area.Left + (area.Width - Me.Width) \ 2, area.Top + (area.Height - Me.Height) \ 2)
        Else
            Me.Location = New Point(pForm.Left + (pForm.Width - Me.Width) \ 2, pForm.Top + (pForm.Height - Me.Height) \ 2)
        End If
    End Sub

    ''' <summary>
    ''' The callers' percentages count the header record too, so they can pass 100; the bar stops at its ends.
    ''' </summary>
    Public Sub UpdateStatusPercent(ByVal pPercent As Integer)
        Dim holdPercent As Integer = Math.Max(pbStatus.Minimum, Math.Min(pbStatus.Maximum, pPercent))
        pbStatus.Value = holdPercent
        lblPercent.Text = holdPercent.ToString & "%"
        If Me.Visible Then
            Me.Refresh()
        End If
    End Sub

    Public Sub CloseForm()
        Me.Close()
        Me.Dispose()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub
End Class
