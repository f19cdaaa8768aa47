''' <summary>
''' Shows the playlist as numbered rows with each medium's best title and a length column, and
''' passes the button actions on as script commands. UpdatePlaylist rebuilds the list by looking up
''' each ID in Playlist.colMediaIDs in Media, so row i always matches playlist entry i. Save, load,
''' clear and play go through ExecScriptCommand with this form, and play uses the focused row as a
''' 1-based position. Deleting removes selected rows by their 1-based position through
''' RemoveFromPlaylist_ByPosition and then calls UpdateGUI once.
''' </summary>
Public Class frmPlaylist
    Private Sub frmPlaylist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        UpdatePlaylist()
    End Sub
    Public Sub UpdatePlaylist()
        ' The list is fully rebuilt, which keeps row indexes in step with playlist positions after
        ' any change.
        lvPlaylist.Items.Clear()
        For i = 0 To Playlist.colMediaIDs.Count - 1
            lvPlaylist.Items.Add((i + 1).ToString & ". " & Media(Playlist.colMediaIDs(i)).GetBestTitle)

            ' A PlayLen of -1 means the length is unknown and shows as "??:??".
            If Not Media(Playlist.colMediaIDs(i)).PlayLen = -1 Then
                ' PlayLen is rounded and used as minutes, so 3 gives 00:03:00, shown as hours and
                ' minutes as 00:03; 1500 gives 25:00.
                Dim PlayLenSpan As New TimeSpan(0, CInt(Media(Playlist.colMediaIDs(i)).PlayLen), 0)
                ' Int(TotalHours) is used instead of Hours so lengths of a day or more do not wrap
                ' back to zero.
                lvPlaylist.Items(lvPlaylist.Items.Count - 1).SubItems.Add(Format(Int(PlayLenSpan.TotalHours), "00") & ":" & Format(PlayLenSpan.Minutes, "00"))
            Else
                lvPlaylist.Items(lvPlaylist.Items.Count - 1).SubItems.Add("??:??")
            End If

        Next
    End Sub
    Private Sub ExecMyScriptCommand(ByVal ScriptCommand As String)
        ExecScriptCommand(ScriptCommand, Me)
    End Sub
    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        ExecMyScriptCommand("SavePlaylist()")
    End Sub
    Private Sub butLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLaden.Click
        ExecMyScriptCommand("LoadPlaylist()")
    End Sub
    Private Sub butClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClear.Click
        ExecMyScriptCommand("ClearPlaylist()")
    End Sub
    Private Sub butPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlay.Click
        If Not IsNothing(lvPlaylist.FocusedItem) Then
            ' The row index is 0-based and the Play command takes a 1-based position, so the first
            ' row sends Play(1).
            ExecMyScriptCommand("Play(" & (lvPlaylist.FocusedItem.Index + 1).ToString & ")")
        End If
    End Sub
    Private Sub lvPlaylist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPlaylist.DoubleClick
        butPlay_Click(sender, e)
    End Sub
    Private Sub butRemoveMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemoveMedium.Click
        DeleteItems()
    End Sub
    Private Sub lvPlaylist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvPlaylist.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteItems()
        End If
    End Sub
    Private Sub DeleteItems()
        If lvPlaylist.SelectedIndices.Count > 0 Then
            ' Positions are removed from last to first because each removal shifts later
            ' positions. With rows 1 and 4 selected, position 5 goes first, so position 2 still
            ' points at the right entry.
            For i = lvPlaylist.SelectedIndices.Count - 1 To 0 Step -1
                RemoveFromPlaylist_ByPosition(lvPlaylist.SelectedIndices(i) + 1, True)
            Next
            ' The GUI is refreshed once after all removals, not after each one.
            UpdateGUI(True, False, False)
        End If
    End Sub
End Class
