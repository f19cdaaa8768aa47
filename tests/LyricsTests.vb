Imports System.Linq

' Song lyrics (frmSongtext, clsLYRDB) and the update check (acore), against the stand-in web server
' stubs/WebServer, which the test run starts (its host names point at this machine through /etc/hosts).
Public Class LyricsTests

    <Fact>
    Public Sub LookupMatchFindsItemAndGetsItsText()
        Dim L As New clsLYRDB, LastError As String = ""
        ' A "match" lookup takes artist and title joined by a bar and returns the hit count. L(0)
        ' is the hit's item id, which GetLyrdbItem turns into the text with CRLF line breaks.
        Assert.Equal(1, L.LyrdbLookup("match", "Paper Lanterns|Harbour Lights", LastError))
        Assert.Equal("1001", L(0))
        Assert.Equal("Paper Lanterns", L.LyrdbArtist(0))
        Assert.StartsWith("Gulls are counting boats at dawn," & vbCrLf & "the kettle sings", L.GetLyrdbItem(L(0)))
    End Sub

    <Fact>
    Public Sub UnknownSongClearsEarlierHits()
        Dim L As New clsLYRDB, LastError As String = ""
        L.LyrdbLookup("trackname", "harbour lights", LastError)
        Assert.Equal(2, L.Count)
        ' After two hits by track name, a lookup with no hits empties the list and leaves
        ' LastError empty.
        Assert.Equal(0, L.LyrdbLookup("match", "Nobody|No Song", LastError))
        Assert.Equal(0, L.Count)
        Assert.Equal("", LastError)
    End Sub

    <Fact>
    Public Sub UpdateSongtextListsHitsForArtistDashTitle()
        NewCore()
        Media.Add(New acore.sMedium With {.FileTitle = "Paper Lanterns - Quiet Engine"})
        Playlist.CurMediumID = 0
        Using F As New frmSongtext
            F.Show() ' Load legt LYRDB an und ruft UpdateSongtext
            ' A FileTitle of the form artist, dash, title yields one result, which is selected and
            ' enables saving.
            Assert.Equal({"Paper Lanterns - Quiet Engine"}, F.cbResults.Items.Cast(Of String)())
            Assert.Equal(0, F.cbResults.SelectedIndex)
            Assert.True(F.butSaveAs.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateInfoSeesNewerBuild()
        NewCore()
        ' Runs on its own thread because it asks through a modal box. The loop polls up to 100
        ' times at 100 ms each and answers every box with the update title with No, using Invoke
        ' on the box's own thread.
        Dim Worker As New Threading.Thread(AddressOf DownloadAppUpdateInfo)
        Worker.Start()
        ' Die Frage (MsgBox) mit Nein beantworten, bis DownloadAppUpdateInfo zurückkehrt
        Dim Asked As Boolean
        For i As Integer = 1 To 100
            If Worker.Join(100) Then Exit For
            For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(B) B.Text = "Update verfügbar").ToList()
                Box.Invoke(Sub() Box.DialogResult = DialogResult.No)
                Asked = True
            Next
        Next
        Assert.True(Asked And Not Worker.IsAlive)
        ' After No, the newer version is only logged, the temporary info file is gone and no
        ' update address is kept.
        Assert.Contains("Es ist ein neues Update verfügbar. (7.7.0 -> 7.7.1)", IO.File.ReadAllText(AppPath & "\" & LogFile))
        Assert.False(IO.File.Exists(AppPath & "\updateinfo.tmp"))
        Assert.Equal("", RealAppUpdateURL)
    End Sub
End Class
