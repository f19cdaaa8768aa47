Imports System.Linq

' Playlists, media library and skin switching on this host's paths (issue 8): acore set up as acore.Start does
' (TestSupport.NewCore), with WAV files, playlists and skins in a temp folder with absolute paths.
Public Class PlaylistLibraryTests

    Private ReadOnly Dir As String = NewCore()
    ' Nicht alphabetisch, damit die Reihenfolge zählt; Leerzeichen für die %20 der XSPF
    Private ReadOnly Files As String() = {MakeWav(IO.Path.Combine(Dir, "b - Zwei.wav"), 10), MakeWav(IO.Path.Combine(Dir, "a - Eins.wav"), 10)}

    Public Sub New()
        For Each F In Files
            AddToPlaylist(LoadMedium(F))
        Next
    End Sub

    <Theory, InlineData("m3u"), InlineData("pls"), InlineData("wpl"), InlineData("xspf"), InlineData("txt")>
    Public Sub SavedPlaylistLoadsAgain(ByVal Ext As String)
        Dim Name As String = IO.Path.Combine(Dir, "liste." & Ext)
        Assert.True(SavePlaylist(Name))
        ClearPlaylist()
        Assert.True(LoadPlaylist(Name))
        Assert.Equal(Files, Playlist.colMediaIDs.Select(Function(ID) Media(ID).Filename))
    End Sub

    <Fact>
    Public Sub LibraryKeepsMediumWithTitleArtistStars()
        Dim M As acore.sMedium = Media(1)
        M.Title = "Eins" : M.Artist = "A" : M.Stars = 4
        Media(1) = M
        SaveLibrary()
        LoadLibrary()
        Assert.Equal(2, Media.Count)
        Assert.Equal({Files(1), "Eins", "A", "4"}, {Media(1).Filename, Media(1).Title, Media(1).Artist, Media(1).Stars.ToString()})
    End Sub

    <Fact>
    Public Sub SkinsDialogShowsPreviewAndLoadsChosenSkin()
        For Each S In {DefaultSkin, "zweiter"}
            IO.File.WriteAllText(IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "skins", S)).FullName & "/startup.as", "[STARTUP]" & vbCrLf & "SetWindow(Player)")
        Next
        IO.File.WriteAllText(IO.Path.Combine(Dir, "skins", "zweiter", "skin.xml"), "<skin><title>Zweiter</title><previewpicture>p.png</previewpicture></skin>")
        Using B As New Bitmap(4, 3)
            B.Save(IO.Path.Combine(Dir, "skins", "zweiter", "p.png"), Imaging.ImageFormat.Png)
        End Using
        askin.Skinname = DefaultSkin
        Using F As New frmSkins
            F.Show()
            F.lstSkinnames.SelectedItem = "Zweiter"
            Assert.Equal(4, F.picPreview.Image.Width)
            F.butApply.PerformClick()
        End Using
        Dim Chosen As String = askin.Skinname
        askin.Skinname = DefaultSkin
        Assert.Equal("zweiter", Chosen)
    End Sub
End Class
