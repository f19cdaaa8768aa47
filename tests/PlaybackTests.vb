Imports System.IO
Imports System.Threading

''' <summary>Playback through acore and afi as the player joins them (FMOD stand-in under stubs/).</summary>
Public Class PlaybackTests

    <Fact>
    Public Sub PlayingAWavSetsLengthAndTagsAndPauseKeepsThePosition()
        Dim tDir As String = NewCore()
        ' For a 30-second tagged WAV, playing reads the length in seconds and the tags, and the
        ' best title joins artist and title with a dash.
        Dim tID As Integer = acore.LoadMedium(MakeWav(Path.Combine(tDir, "a.wav"), 30000, "Mein Titel", "Mein Artist"))
        Assert.True(acore.PlayMedium(tID))
        Assert.Equal(30.0F, acore.Media(tID).PlayLen)
        Assert.Equal("Mein Artist - Mein Titel", acore.Media(tID).GetBestTitle())

        acore.PausePlaying()
        Dim tPos As Single = acore.GetPlayPos()
        ' While paused, the position must not move in 200 ms; after playing again, it must.
        Thread.Sleep(200)
        Assert.True(acore.IsPaused())
        Assert.Equal(tPos, acore.GetPlayPos())
        acore.PlayMedium(tID)
        Assert.False(acore.IsPaused())
        Thread.Sleep(200)
        Assert.True(acore.GetPlayPos() > tPos)

        ' StepForward jumps about 10 seconds from the current position. Two more steps stop at the
        ' 30-second end, and four steps back stop at 0.
        Assert.True(acore.StepForward())
        Assert.InRange(acore.GetPlayPos(), 10.0F, 11.0F)
        acore.StepForward() : acore.StepForward()
        Assert.Equal(30.0F, acore.GetPlayPos())
        acore.StepBack() : acore.StepBack() : acore.StepBack() : acore.StepBack()
        Assert.InRange(acore.GetPlayPos(), 0.0F, 1.0F)
    End Sub

    <Fact>
    Public Sub GoingForwardWhilePausedStartsTheNextTitleFromTheStart()
        Dim tDir As String = NewCore()
        acore.QuickplayFilelist({MakeWav(Path.Combine(tDir, "1.wav"), 20000), MakeWav(Path.Combine(tDir, "2.wav"), 8000)})
        ' Steps into the 20-second title and pauses. Going forward must then start the next title
        ' unpaused, near its start.
        acore.StepForward()
        acore.PausePlaying()
        acore.PlaylistForward()
        Assert.Equal(1, acore.Playlist.CurMediumIndex)
        Assert.False(acore.IsPaused())
        Assert.InRange(100 * acore.GetPlayPos() / acore.GetPlayLen(), 0.0F, 100.0F)
        Assert.InRange(acore.GetPlayPos(), 0.0F, 1.0F)
    End Sub

    <Fact>
    Public Sub AMissingOrUnsupportedFileIsMarkedAsError()
        Dim tDir As String = NewCore()
        ' A missing file and a file that only has an audio extension both fail to play and are
        ' typed eError.
        Dim tMissing As Integer = acore.LoadMedium(Path.Combine(tDir, "fehlt.wav"))
        Assert.False(acore.PlayMedium(tMissing))
        Assert.Equal(acore.eMediumTypes.eError, acore.Media(tMissing).MediumType)

        File.WriteAllText(Path.Combine(tDir, "b.mp3"), "kein Klang")
        Dim tOther As Integer = acore.LoadMedium(Path.Combine(tDir, "b.mp3"))
        Assert.False(acore.PlayMedium(tOther))
        Assert.Equal(acore.eMediumTypes.eError, acore.Media(tOther).MediumType)
    End Sub

    <Fact>
    Public Sub AtTheEndOfATitleTheNextOneAndWithRepeatPlaylistTheFirstPlays()
        Dim tDir As String = NewCore()
        acore.QuickplayFilelist({MakeWav(Path.Combine(tDir, "1.wav"), 150), MakeWav(Path.Combine(tDir, "2.wav"), 150)})
        Assert.Equal(0, acore.Playlist.CurMediumIndex)
        ' Each title lasts 150 ms, so after 300 ms one tick finds it ended and moves on.
        Thread.Sleep(300)
        MainTimerTick()
        Assert.Equal(1, acore.Playlist.CurMediumIndex)
        Assert.True(acore.IsReallyPlaying())

        ' At the end of the last title without repeat, forwarding stops and the index stays on
        ' that title.
        Thread.Sleep(300)
        MainTimerTick()
        Assert.False(acore.Playlist.IsForwarding)
        Assert.Equal(1, acore.Playlist.CurMediumIndex)

        ' With RepeatPlaylist, the end of the last title wraps to index 0.
        acore.RepeatPlaylist = True
        acore.PlayMedium(acore.Playlist.CurMediumID)
        Thread.Sleep(300)
        MainTimerTick()
        Assert.Equal(0, acore.Playlist.CurMediumIndex)
    End Sub

    <Fact>
    Public Sub BackAfterThePlaylistEndedSelectsTheShorterTitleAtItsStart()
        Dim tDir As String = NewCore()
        ' Forwards to the 300 ms title, which has ended after 500 ms, so nothing plays. Back then
        ' selects the 100 ms title at a position within its length.
        acore.QuickplayFilelist({MakeWav(Path.Combine(tDir, "1.wav"), 100), MakeWav(Path.Combine(tDir, "2.wav"), 300)})
        acore.PlaylistForward()
        Thread.Sleep(500)
        MainTimerTick()
        Assert.False(acore.IsPlaying())
        acore.PlaylistBack()
        Assert.Equal(0, acore.Playlist.CurMediumIndex)
        Assert.InRange(100 * acore.GetPlayPos() / acore.GetPlayLen(), 0.0F, 100.0F)
    End Sub

    <Fact>
    Public Sub ANetStreamNobodyAnswersEndsInErrorAndThePlayerMovesOn()
        Dim tDir As String = NewCore()
        ' Nobody answers at this address. Within a second the stream fails, and the next tick
        ' moves the player on to the WAV at index 1.
        Dim tStream As Integer = acore.LoadMedium("http://127.0.0.1:9/stream")
        acore.AddToPlaylist(tStream)
        acore.AddToPlaylist(acore.LoadMedium(MakeWav(Path.Combine(tDir, "n.wav"), 5000)))
        Assert.True(acore.PlayMedium(tStream))
        Assert.Equal(acore.eMediumTypes.eNetstream, acore.Media(acore.Playlist.CurMediumID).MediumType)
        Thread.Sleep(1000)
        MainTimerTick()
        Assert.Equal(1, acore.Playlist.CurMediumIndex)
    End Sub

End Class
