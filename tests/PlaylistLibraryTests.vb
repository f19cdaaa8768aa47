Imports System.Linq

' Playlists, media library and skin switching on this host's paths: acore set up as acore.Start does
' (TestSupport.NewCore), with WAV files, playlists and skins in a temp folder with absolute paths.
Public Class PlaylistLibraryTests

    ''' <summary>
    ''' Each test gets a fresh core and temp folder from NewCore, two 10 ms WAV files and a playlist
    ''' holding both. The tests then round-trip that state through playlist files, the library file
    ''' and the skins dialog, and compare filenames, tags and skin names with what went in.
    ''' </summary>
    Private ReadOnly Dir As String = NewCore()
    ' Nicht alphabetisch, damit die Reihenfolge zählt; Leerzeichen für die %20 der XSPF
    Private ReadOnly Files As String() = {MakeWav(IO.Path.Combine(Dir, "b - Zwei.wav"), 10), MakeWav(IO.Path.Combine(Dir, "a - Eins.wav"), 10)}

    ''' <summary>
    ''' xUnit builds a new instance per test, so Dir and Files already exist when this runs; loading
    ''' in array order makes Media(1) the file "a - Eins.wav".
    ''' </summary>
    Public Sub New()
        For Each F In Files
            AddToPlaylist(LoadMedium(F))
        Next
    End Sub

    <Theory, InlineData("m3u"), InlineData("pls"), InlineData("wpl"), InlineData("xspf"), InlineData("txt")>
    Public Sub SavedPlaylistLoadsAgain(ByVal Ext As String)
        Dim Name As String = IO.Path.Combine(Dir, "liste." & Ext)
        Assert.True(SavePlaylist(Name))
        If Ext = "xspf" Then ' im XSPF-Namensraum, mit trackList
            Dim Doc As New Xml.XmlDocument()
            Doc.Load(Name)
            Assert.Equal("http://xspf.org/ns/0/", Doc.DocumentElement.NamespaceURI)
            Assert.Equal(2, Doc.GetElementsByTagName("trackList")(0).ChildNodes.Count)
        End If
        ' Clearing first means only entries read back from the file can pass, and only in the
        ' saved order b then a, not sorted.
        ClearPlaylist()
        Assert.True(LoadPlaylist(Name))
        Assert.Equal(Files, Playlist.colMediaIDs.Select(Function(ID) Media(ID).Filename))
    End Sub

    ' Ein Eintrag, dessen Datei fehlt, wird mit seinem Titel und seiner Länge übergangen.
    <Fact>
    Public Sub PlaylistEntryWithMissingFileIsSkippedWithItsTitleAndLength()
        Dim Eins As String = Files(1), Fehlt As String = IO.Path.Combine(Dir, "fehlt.wav")
        ' The missing file comes first in m3u and xspf but second in pls, where Length2 and Title2
        ' belong to it.
        Dim Lists As New Dictionary(Of String, String) From {
            {"m3u", "#EXTM3U" & vbCrLf & "#EXTINF:0,Fehlt" & vbCrLf & Fehlt & vbCrLf & Eins},
            {"pls", "[playlist]" & vbCrLf & "File1=" & Eins & vbCrLf & "File2=" & Fehlt & vbCrLf & "Length2=99" & vbCrLf & "Title2=Fehlt"},
            {"xspf", "<playlist><trackList><track><title>Fehlt</title><location>file://" & Fehlt & "</location></track>" &
                     "<track><location>file://" & Eins & "</location></track></trackList></playlist>"}}
        For Each L In Lists
            ClearPlaylist()
            Dim Name As String = IO.Path.Combine(Dir, "fehlt." & L.Key)
            IO.File.WriteAllText(Name, L.Value)
            Assert.True(LoadPlaylist(Name), L.Key)
            Assert.Equal({Eins}, Playlist.colMediaIDs.Select(Function(ID) Media(ID).Filename))
            ' Eins has no tags, so an empty title and a PlayLen of -1 show that the skipped
            ' entry's title and length did not pass to it.
            Assert.Equal({"", "-1"}, {Media(1).Title, Media(1).PlayLen.ToString()})
        Next
    End Sub

    <Fact>
    Public Sub LibraryKeepsMediumWithTitleArtistStars()
        Dim M As acore.sMedium = Media(1)
        M.Title = "Eins" : M.Artist = "A" : M.Stars = 4
        Media(1) = M
        SaveLibrary()
        LoadLibrary()
        ' A count of 2, not 4, shows that loading replaced the existing media rather than
        ' appending to them.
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
            ' The list shows the skin.xml title "Zweiter", yet the applied Skinname must be the
            ' folder name "zweiter".
            F.lstSkinnames.SelectedItem = "Zweiter"
            Assert.Equal(4, F.picPreview.Image.Width)
            F.butApply.PerformClick()
        End Using
        Dim Chosen As String = askin.Skinname
        ' The default is restored before asserting, so a failure does not leave the second skin
        ' set for later tests.
        askin.Skinname = DefaultSkin
        Assert.Equal("zweiter", Chosen)
    End Sub
End Class
