Imports System.Linq

' Playlists, media library and skin switching on this host's paths (issue 8): acore set up as acore.Start does,
' with WAV files, playlists and skins in a temp folder with absolute paths.
Public Class PlaylistLibraryTests

    Private ReadOnly Dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Private ReadOnly Files As String()

    Public Sub New()
        AppPath = Dir
        afi.Start()
        Media = New List(Of acore.sMedium)
        Portables = New List(Of acore.sPortable)
        Favorits = New List(Of acore.sFavorit)
        Playlist = Nothing
        Playlist.CurMediumIndex = -1
        Playlist.CurMediumID = -1
        Playlist.colMediaIDs = New List(Of Integer)
        ' Nicht alphabetisch, damit die Reihenfolge zählt; Leerzeichen für die %20 der XSPF
        Files = {"b - Zwei.wav", "a - Eins.wav"}.Select(Function(N) WriteWav(IO.Path.Combine(Dir, N))).ToArray()
        For Each F In Files
            AddToPlaylist(LoadMedium(F))
        Next
    End Sub

    ' RIFF/WAVE, PCM mono 16 bit 8000 Hz, 4 Samples
    Private Shared Function WriteWav(ByVal Name As String) As String
        Using W As New IO.BinaryWriter(IO.File.Create(Name))
            W.Write("RIFF".ToCharArray()) : W.Write(44) : W.Write("WAVEfmt ".ToCharArray()) : W.Write(16)
            W.Write(CShort(1)) : W.Write(CShort(1)) : W.Write(8000) : W.Write(16000) : W.Write(CShort(2)) : W.Write(CShort(16))
            W.Write("data".ToCharArray()) : W.Write(8) : W.Write(New Byte(7) {})
        End Using
        Return Name
    End Function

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
    Public Sub SkinsDialogLoadsChosenSkin()
        For Each S In {DefaultSkin, "zweiter"}
            IO.File.WriteAllText(IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "skins", S)).FullName & "/startup.as", "[STARTUP]" & vbCrLf & "SetWindow(Player)")
        Next
        askin.Skinname = DefaultSkin
        Using F As New frmSkins
            F.Show()
            F.lstSkinnames.SelectedItem = "zweiter"
            F.butApply.PerformClick()
        End Using
        Assert.Equal("zweiter", askin.Skinname)
    End Sub
End Class
