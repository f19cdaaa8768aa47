Imports System.IO
Imports System.Threading

''' <summary>Quickplay, the playback commands of skin and menu, and the volume, as the player joins them.</summary>
Public Class PlaybackCommandsTests

    ''' <summary>
    ''' Default form instances shared with the player's code.
    ''' </summary>
    Private Shared ReadOnly Forms As Global.audia7.My.MyProject.MyForms = Global.audia7.My.MyProject.Forms

    Private Function Wav(ByVal Dir As String, ByVal Name As String, Optional ByVal LengthMs As Integer = 5000) As String
        ' Writes a WAV under Dir, 5 seconds long by default, and returns its path.
        Return MakeWav(Path.Combine(Dir, Name), LengthMs)
    End Function

    <Fact>
    Public Sub FilesAPlaylistAndAFolderFromCommandLineOrDropAreQueuedAndTheFirstPlays()
        Dim tDir As String = NewCore()
        Directory.CreateDirectory(Path.Combine(tDir, "d", "u"))
        Dim tA As String = Wav(tDir, "a.wav")
        File.WriteAllText(Path.Combine(tDir, "p.m3u"), Wav(tDir, "p.wav") & vbLf)
        Wav(tDir, "d/b.wav") : Wav(tDir, "d/u/c.wav")
        File.WriteAllText(Path.Combine(tDir, "d", "u", "l.m3u"), tA & vbLf)
        File.WriteAllText(Path.Combine(tDir, "notes.doc"), "")

        ' There are five sources: a file, a playlist holding p.wav, a folder searched into its
        ' subfolder (whose l.m3u adds a.wav again), a missing file and a .doc. The last two are
        ' left out.
        acore.QuickplayFilelist({tA, Path.Combine(tDir, "p.m3u"), Path.Combine(tDir, "d"), Path.Combine(tDir, "fehlt.wav"), Path.Combine(tDir, "notes.doc")})
        Assert.Equal(5, acore.Playlist.colMediaIDs.Count) 'a, p, b, c und a aus l.m3u (ohne Frage)
        Assert.Equal(0, acore.Playlist.CurMediumIndex)
        Assert.True(acore.IsReallyPlaying())
        ' A missing folder is refused.
        Assert.False(acore.QuickplayDir(Path.Combine(tDir, "fehlt"), True, True))
    End Sub

    <Fact>
    Public Sub AWavServedOverHttpPlaysAsNetStreamAndKeepsPlaying()
        Dim tDir As String = NewCore()
        ' Port 0 lets the system pick a free port. The listener is stopped at once, and its port
        ' is reused for the HTTP server.
        Dim tFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tFree.Start() : Dim tPort As Integer = CType(tFree.LocalEndpoint, Net.IPEndPoint).Port : tFree.Stop()
        Dim tData() As Byte = File.ReadAllBytes(Wav(tDir, "s.wav"))
        Dim tServer As New Net.HttpListener()
        tServer.Prefixes.Add("http://localhost:" & tPort & "/")
        tServer.Start()
        ' Answers a single request with the WAV bytes on a pool thread.
        Dim tAnswer As Tasks.Task = Tasks.Task.Run(Sub()
                                                       Dim c As Net.HttpListenerContext = tServer.GetContext()
                                                       Try 'der Stand-in schließt nach den Kopfzeilen
                                                           c.Response.OutputStream.Write(tData, 0, tData.Length)
                                                           c.Response.Close()
                                                       Catch
                                                       End Try
                                                   End Sub)
        Try
            Dim tID As Integer = acore.LoadMedium("http://localhost:" & tPort & "/s.wav")
            Assert.True(acore.PlayMedium(tID))
            ' The player must fetch the file within 5 seconds. After a short pause, one main timer
            ' tick must keep the stream current, typed as a net stream, and playing.
            Assert.True(tAnswer.Wait(5000))
            Thread.Sleep(300)
            MainTimerTick()
            Assert.Equal(tID, acore.Playlist.CurMediumID)
            Assert.Equal(acore.eMediumTypes.eNetstream, acore.Media(tID).MediumType)
            Assert.True(acore.IsReallyPlaying())
        Finally
            tServer.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheSkinAndMenuCommandsDriveThePlaylist()
        Dim tDir As String = NewCore()
        acore.QuickplayFilelist({Wav(tDir, "1.wav"), Wav(tDir, "2.wav"), Wav(tDir, "3.wav")})

        askin.ExecScriptCommand("Pause()")
        Assert.True(acore.IsPaused())
        askin.ExecScriptCommand("Play()")
        Assert.True(acore.IsReallyPlaying())
        askin.ExecScriptCommand("PlaylistForward()")
        Assert.Equal(1, acore.Playlist.CurMediumIndex)
        Assert.True(acore.IsReallyPlaying())
        askin.ExecScriptCommand("Stop()")
        Assert.False(acore.IsPlaying())
        ' Going back while stopped moves to the first title without starting it.
        askin.ExecScriptCommand("PlaylistBack()")
        Assert.Equal(0, acore.Playlist.CurMediumIndex)
        Assert.False(acore.IsPlaying())

        ' Play(n) counts from 1, so 3 is index 2. Both 0 and 4 lie outside the three titles and
        ' leave the index at 2.
        askin.ExecScriptCommand("Play(3)")
        Assert.Equal(2, acore.Playlist.CurMediumIndex)
        Assert.True(acore.IsReallyPlaying())
        askin.ExecScriptCommand("Play(0)") 'Positionen zählen ab 1
        askin.ExecScriptCommand("Play(4)")
        Assert.Equal(2, acore.Playlist.CurMediumIndex)

        ' Minimize and ShowPlayer switch the main window between minimized and normal.
        askin.ExecScriptCommand("Minimize()")
        Assert.Equal(FormWindowState.Minimized, Forms.frmAudia.WindowState)
        askin.ExecScriptCommand("ShowPlayer()")
        Assert.Equal(FormWindowState.Normal, Forms.frmAudia.WindowState)
    End Sub

    <Fact>
    Public Sub AtTheEndRepeatTitleReplaysRandomPicksAnotherAndIntroModeMovesOnEarly()
        Dim tDir As String = NewCore()
        ' Each title lasts 150 ms, so one tick after 300 ms sees it ended.
        acore.QuickplayFilelist({Wav(tDir, "1.wav", 150), Wav(tDir, "2.wav", 150), Wav(tDir, "3.wav", 150)})

        ' Repeat medium replays title 0 instead of moving on.
        Forms.frmMenu.menRepeatMedium.PerformClick()
        Thread.Sleep(300) : MainTimerTick()
        Assert.Equal(0, acore.Playlist.CurMediumIndex)
        Assert.True(acore.IsReallyPlaying())

        ' With repeat off and random on, the ended title is followed by some other index.
        Forms.frmMenu.menRepeatMedium.PerformClick()
        Forms.frmMenu.menRandomize.PerformClick()
        Thread.Sleep(300) : MainTimerTick()
        Assert.NotEqual(0, acore.Playlist.CurMediumIndex)
        Assert.True(acore.IsReallyPlaying())
        Forms.frmMenu.menRandomize.PerformClick()

        ' Quickplay appends the two 5-second titles and starts the first of them, at index 3.
        acore.QuickplayFilelist({Wav(tDir, "4.wav"), Wav(tDir, "5.wav")})
        Assert.Equal(3, acore.Playlist.CurMediumIndex)
        Forms.frmMenu.menIntromode.PerformClick()
        ' With a 0.1-second intro, the tick after 300 ms moves on to index 4 long before the
        ' 5-second title ends. The value goes back to 10 even on failure.
        acore.IntroModeDuration = 0.1F
        Try
            Thread.Sleep(300) : MainTimerTick()
            Assert.Equal(4, acore.Playlist.CurMediumIndex)
        Finally
            acore.IntroModeDuration = 10.0F
        End Try
    End Sub

    <Fact>
    Public Sub TheVolumeMenuItemsMuteAndTheVolumeBarSetTheVolume()
        Dim tDir As String = NewCore()
        acore.QuickplayFilelist({Wav(tDir, "v.wav")})

        Forms.frmMenu.Volume3ToolStripMenuItem.PerformClick()
        ' The player's volume and the one afi reports match, compared to 3 decimals.
        Assert.Equal(30.0F, acore.GetVolume())
        Assert.Equal(30.0F, afi.GetSoundVolume(), 3)
        ' An out-of-range value and a missing argument are both ignored, which leaves 30.
        askin.ExecScriptCommand("SetVolume(150)")
        askin.ExecScriptCommand("SetVolume()")
        Assert.Equal(30.0F, acore.GetVolume())
        ' Increasing after the top preset stays at 100, and decreasing after the bottom preset
        ' stays at 0.
        Forms.frmMenu.Volume10ToolStripMenuItem.PerformClick() : Forms.frmMenu.menIncreaseVol.PerformClick()
        Assert.Equal(100.0F, acore.GetVolume())
        Forms.frmMenu.Volume0StripMenuItem.PerformClick() : Forms.frmMenu.menDecreaseVol.PerformClick()
        Assert.Equal(0.0F, acore.GetVolume())

        Forms.frmMenu.menMuteToggle.PerformClick()
        Assert.True(afi.GetSoundMuteMode())
        Forms.frmMenu.menMuteToggle.PerformClick()
        Assert.False(afi.GetSoundMuteMode())

        ' Builds a bare skin with one progress bar on the Player window, linked to the volume. The
        ' Finally resets the skin and the volume for later tests.
        askin.ResetSkin()
        Try
            askin.ExecScriptCommand("SetWindow(Player)")
            askin.ExecScriptCommand("CreateObject(SkinProgressBar)")
            askin.ExecScriptCommand("SetProperty(SkinProgressBar[0].GUILink,""VOLUME"")")
            Dim tBar As SkinProgressBar.SkinProgressBar = askin.SkinProgressBars(0)
            tBar.Value = 40 'wie ein Klick auf den Balken: Change -> SkinEvent_Click
            askin.SkinEvent_Click(tBar, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
            Assert.Equal(40.0F, afi.GetSoundVolume(), 3)
            askin.ExecScriptCommand("SetVolume(70)")
            ' The GUI update writes the current volume back into the linked bar.
            askin.UpdateGUI(True, False, False)
            Assert.Equal(70.0F, tBar.Value)
        Finally
            askin.ResetSkin()
            acore.UserVolume = 50.0F
        End Try
    End Sub

End Class
