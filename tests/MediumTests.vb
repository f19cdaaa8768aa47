' frmMedium: the properties window of the current medium (menu Medium > properties).
Public Class MediumTests

    <Fact>
    Public Sub LoadMediumProperties_ShowsCurrentMedium()
        ' The media and playlist lists are fresh, and the loaded file becomes the current medium
        ' with a title and a length of 185 seconds.
        Media = New List(Of acore.sMedium)
        Playlist.colMediaIDs = New List(Of Integer)
        Dim ID As Integer = LoadMedium("/music/Song.mp3")
        Dim M = Media(ID)
        M.Title = "Lied" : M.PlayLen = 185
        Media(ID) = M
        Playlist.CurMediumIndex = AddToPlaylist(ID)
        Playlist.CurMediumID = ID

        Using F As New frmMedium
            ' -1 shows the current medium, and 185 seconds is shown as 3:05.
            F.LoadMediumProperties(-1)
            Assert.Equal("/music/Song.mp3", F.txtFilename.Text)
            Assert.Equal("Lied", F.txtTitle.Text)
            Assert.Equal("3:05", F.txtPlayLen.Text)
        End Using
    End Sub
End Class
