' Global media keys: acore.CheckGlobalKeys asks GetKeyState, which reads the keyboard of the
' test's X display (xvfb-run); xdotool holds the key. The X server lets go of a key xdotool pressed as soon
' as xdotool ends, so the press, the wait and the release run in one xdotool call.
Public Class GlobalKeysTests

    Public Sub New()
        Media = New List(Of acore.sMedium) From {New acore.sMedium, New acore.sMedium, New acore.sMedium}
        Playlist.colMediaIDs = New List(Of Integer) From {0, 1, 2}
        Playlist.CurMediumIndex = 0
        Playlist.CurMediumID = 0
        Playlist.IsForwarding = True
        KeyStates.Clear()
        SetGlobalKeys()
    End Sub

    ' Holds Key (or none) for a while and lets CheckGlobalKeys look once, past the 300 ms a key waits.
    Private Shared Sub CheckWhileHeld(ByVal Key As String)
        Using P As Diagnostics.Process = Diagnostics.Process.Start("xdotool", If(Key = "", "sleep 1", "keydown " & Key & " sleep 1 keyup " & Key))
            Threading.Thread.Sleep(400)
            CheckGlobalKeys()
            P.WaitForExit()
        End Using
    End Sub

    <Fact>
    Public Sub NextKeyMovesPlaylistForward()
        CheckWhileHeld("XF86AudioNext")
        Assert.Equal(1, Playlist.CurMediumIndex)
        Assert.Equal(1, Playlist.CurMediumID)
    End Sub

    <Fact>
    Public Sub StopKeyStops()
        CheckWhileHeld("XF86AudioStop")
        Assert.False(Playlist.IsForwarding)
        Assert.Equal(0, Playlist.CurMediumIndex)
    End Sub

    <Fact>
    Public Sub NoKeyChangesNothing()
        CheckWhileHeld("")
        Assert.Equal(0, Playlist.CurMediumIndex)
        Assert.True(Playlist.IsForwarding)
    End Sub
End Class
