''' <summary>
''' Shows a small popup in the bottom-right corner of the primary screen that is sized to its
''' background image, shows a title for a set time and then fades out. Notify sets full opacity,
''' shows the form, and stores the start time and duration. It then enables ControlTimer, whose
''' ticks compare elapsed seconds against those two fields to fade the form and finally hide it. A
''' left click on the form or its title label hides the popup, and a right click opens frmMenu.Menu
''' at the click point.
''' </summary>
Public Class frmNotifier
    Public StartTime As Date
    Public NotifyTime As Single = 5
    Public Const NotifyFadeOutTime As Integer = 1
    Public Const MaxOpacity As Integer = 1
    Private Sub frmNotifier_BackgroundImageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackgroundImageChanged
        ' The form takes the image's size, so the corner position computed on Load depends on the
        ' image set before then.
        Me.Width = Me.BackgroundImage.Width
        Me.Height = Me.BackgroundImage.Height
    End Sub
    Private Sub frmNotifier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - Me.Width, Screen.PrimaryScreen.Bounds.Height - Me.Height)
    End Sub
    Public Sub Notify(ByVal TitleText As String, ByVal myNotifyTime As Single)
        ' A previous fade may have left Opacity lowered, so it is reset before showing again.
        Me.Opacity = MaxOpacity
        Me.Show()
        lblTitle.Text = TitleText
        lblTitle.Refresh()
        StartTime = Now
        NotifyTime = myNotifyTime
        ControlTimer.Enabled = True
    End Sub
    Private Sub ControlTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlTimer.Tick
        If (Now - StartTime).TotalSeconds >= NotifyTime Then
            ' With NotifyTime 5 and a 1-second fade, at 5.4 s FadeProgress is 0.4 and Opacity
            ' becomes 0.6; from 6 s on, the Else branch hides the form.
            If (Now - StartTime).TotalSeconds - NotifyFadeOutTime < NotifyTime Then
                Dim FadeProgress As Single = ((Now - StartTime).TotalSeconds - NotifyTime) / NotifyFadeOutTime
                Me.Opacity = MaxOpacity - FadeProgress
            Else
                ControlTimer.Enabled = False
                Me.Hide()
            End If
        End If
    End Sub
    Private Sub frmNotifier_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The timer keeps running after this hide and hides the form again once the fade ends.
            Me.Hide()
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            frmMenu.Menu.Show(sender, New Point(e.X, e.Y))
        End If
    End Sub
    Private Sub lblTitle_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseClick
        ' Sender stays the label, so the menu point is taken in the label's coordinates.
        frmNotifier_MouseClick(sender, e)
    End Sub
End Class
