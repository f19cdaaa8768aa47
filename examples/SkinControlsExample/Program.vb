' The four skin controls on one form; the label at the bottom names the event each one raised.
Module Program

    ''' <summary>
    ''' Each of the four handlers overwrites this label's text, so it always names the last event
    ''' raised.
    ''' </summary>
    Private Shown As New Label With {.Location = New Point(10, 130), .AutoSize = True, .Text = "Click a control"}

    Private Function Pic(ByVal Name As String) As String
        ' Images are looked up in a pics folder beside the executable, so Pic("bar.png") gives the
        ' startup path followed by pics and bar.png.
        Return IO.Path.Combine(Application.StartupPath, "pics", Name)
    End Function

    Sub Main()
        Dim Button As New SkinButton.SkinButton With {.Location = New Point(10, 10), .Size = New Size(80, 24), .ButtonText = "SkinButton"}
        Button.SkinPictureFile = Pic("button.png")
        AddHandler Button.ButtonClick, Sub(s, e) Shown.Text = "ButtonClick"

        Dim Label As New SkinLabel.SkinLabel With {.Location = New Point(100, 10)}
        Label.ContainerImage = Pic("label.png")
        Label.Text = "SkinLabel"
        AddHandler Label.TextClick, Sub(s, e) Shown.Text = "TextClick"

        Dim Picture As New SkinPicture.SkinPicture With {.Location = New Point(10, 50), .Size = New Size(40, 40)}
        Picture.SkinPictureFile = Pic("picture.png")
        AddHandler Picture.PictureClick, Sub(s, e) Shown.Text = "PictureClick"

        Dim Bar As New SkinProgressBar.SkinProgressBar With {.Location = New Point(10, 105), .Mode = SkinProgressBar.SkinProgressBar.eMode.eHorizontal}
        Bar.PictureBackground = Pic("barback.png")
        Bar.PictureBar = Pic("bar.png")
        Bar.PictureButtonNormal = Pic("knob.png")
        Bar.MinPosition = New Point(0, 6) : Bar.MaxPosition = New Point(200, 6)
        Bar.ShowButton = True : Bar.Value = 50
        AddHandler Bar.Change, Sub(s, e, NewValue) Shown.Text = "Change"

        Dim F As New Form With {.Text = "Skin controls", .ClientSize = New Size(260, 160)}
        ' The form gets all five controls, and Application.Run shows it and returns only once it
        ' is closed.
        F.Controls.AddRange({Button, Label, Picture, Bar, Shown})
        Application.Run(F)
    End Sub

End Module
