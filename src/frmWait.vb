' Shows a wait dialog whose centred text comes from a shared message that any code can set, with
' repaints pushed through the form's default instance. Closing by the user only hides the form, so
' showing it again raises VisibleChanged, which starts the background worker unless a run is still
' busy. When the worker completes, a picture box copying picIcon's image is laid over it, and only
' on the first completion.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase


Public Class frmWait
    Private Shared _waitMessage As String = Nothing
    Private WithEvents BW As New BackgroundWorker
    Private OverlayGraphic As PictureBox = Nothing

    ''' <summary>
    ''' The message is shared, so every instance paints the same text, but the setter only repaints
    ''' the default form instance reached through the class name.
    ''' </summary>
    Public Shared Property WaitMessage() As String
        Get
            Return _waitMessage
        End Get
        Set(ByVal Value As String)
            _waitMessage = Value
            Application.DoEvents()
            ' Invalidating the form raises its Paint handler, which in turn invalidates
            ' picMessage, so the new text is drawn.
            frmWait.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When the user closes the form, closing is cancelled and the form is only hidden, so the same instance can be shown again.
    ''' </summary>
    Private Sub frmWait_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Return
        Me.Visible = False
        e.Cancel = True
    End Sub

    Private Sub frmWait_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The child boxes are invalidated on every form repaint so the message redraws whenever
        ' the form does.
        picMessage.Invalidate()
        picIcon.Invalidate()
        Application.DoEvents()
    End Sub

    Private Sub picMessage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picMessage.Paint
        If _waitMessage Is Nothing Then Return
        Dim sb As New SolidBrush(System.Drawing.Color.BlueViolet)

        Dim sf As StringFormat
        Dim gp As GraphicsPath

        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        gp = New GraphicsPath
        ' The size 14 is an em height in path units rather than points, and the text is centred
        ' inside picMessage's client area.
        gp.AddString(_waitMessage, _
              Me.Font.FontFamily, _
              FontStyle.Bold, _
              14, _
              picMessage.ClientRectangle, _
              sf)

        Application.DoEvents()
        e.Graphics.FillPath(sb, gp)
        gp.Dispose()
        sf.Dispose()
        sb.Dispose()
    End Sub

    Private Sub frmWait_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub BW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        LoadGif()
    End Sub

    Private Sub LoadGif()
        ' The worker runs each time the form is shown, so this guard keeps a single overlay across
        ' repeated shows.
        If OverlayGraphic IsNot Nothing Then Return
        OverlayGraphic = New PictureBox

        OverlayGraphic.Image = picIcon.Image
        OverlayGraphic.Location = picIcon.Location

        Me.Controls.Add(OverlayGraphic)
        OverlayGraphic.BringToFront()
    End Sub

    Private Sub frmWait_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' A previous run that is still busy is left to finish rather than started again.
            If Not BW.IsBusy Then BW.RunWorkerAsync()
        End If
    End Sub


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub
End Class
