''' <summary>
''' A context menu form that turns each item click into a text script command for
''' askin.ExecScriptCommand, so menu clicks take the same path as commands entered elsewhere. A few
''' handlers skip the script layer and work on acore directly: toggling playback modes, removing the
''' current medium, copying the playlist to portable drives and scanning a folder for new media.
''' Toggle handlers read the current mode from acore and write the new state back, so the check mark
''' follows the core setting. The portable-drive items are shown or hidden whenever menMenuPortables
''' is enabled or disabled.
''' </summary>
Public Class frmMenu

#Region "Methods"
    'Private Methods
    Private Sub ExecMyScriptCommand(ByVal ScriptCommand As String)
        ' All script-based handlers pass their command here together with this form, so the
        ' command text is the only thing that differs between them.
        askin.ExecScriptCommand(ScriptCommand, Me)
    End Sub
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menEnd.Click
        ExecMyScriptCommand("End()")
    End Sub
    Private Sub InfoStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menInfo.Click
        ExecMyScriptCommand("ShowInfo()")
    End Sub
    Private Sub AbspielenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menPlay.Click
        ExecMyScriptCommand("Play()")
    End Sub
    Private Sub StoppenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menStop.Click
        ExecMyScriptCommand("Stop()")
    End Sub
    Private Sub QuickplayStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menQuickplay.Click
        ExecMyScriptCommand("Quickplay()")
    End Sub
    Private Sub LeerenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menClearPlaylist.Click
        ExecMyScriptCommand("ClearPlaylist()")
    End Sub
    Private Sub MuteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menMuteToggle.Click
        ExecMyScriptCommand("Mute()")
    End Sub
    Private Sub Volume0StripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume0StripMenuItem.Click
        ' The eleven volume items map evenly onto 0 to 100 in steps of 10; item n sends
        ' SetVolume(n*10).
        ExecMyScriptCommand("SetVolume(0)")
    End Sub
    Private Sub Volume1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume1ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(10)")
    End Sub
    Private Sub Volume2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume2ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(20)")
    End Sub
    Private Sub Volume3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume3ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(30)")
    End Sub
    Private Sub Volume4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume4ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(40)")
    End Sub
    Private Sub Volume5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume5ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(50)")
    End Sub
    Private Sub Volume6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume6ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(60)")
    End Sub
    Private Sub Volume7ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume7ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(70)")
    End Sub
    Private Sub Volume8ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume8ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(80)")
    End Sub
    Private Sub Volume9ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume9ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(90)")
    End Sub
    Private Sub Volume10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volume10ToolStripMenuItem.Click
        ExecMyScriptCommand("SetVolume(100)")
    End Sub
    Private Sub QuickplayURLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menQuickplayURL.Click
        ExecMyScriptCommand("QuickplayURL()")
    End Sub
    Private Sub ShowPlaylistToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menShowPlaylist.Click
        ExecMyScriptCommand("ShowPlaylistEditor()")
    End Sub
    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menLoadPlaylist.Click
        ExecMyScriptCommand("LoadPlaylist()")
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menSavePlaylist.Click
        ExecMyScriptCommand("SavePlaylist()")
    End Sub
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menSettings.Click
        ExecMyScriptCommand("ShowSettings()")
    End Sub
    Private Sub PauseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menPause.Click
        ExecMyScriptCommand("Pause()")
    End Sub
    Private Sub RepeatPlaylistToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menRepeatPlaylist.Click
        ' Xor True negates the value read from acore, not the menu's own Checked state, so a check
        ' mark that has drifted from the core is corrected on the next click. Example:
        ' RepeatPlaylist False gives Checked True, which is then stored back.
        menRepeatPlaylist.Checked = acore.RepeatPlaylist Xor True
        acore.RepeatPlaylist = menRepeatPlaylist.Checked
    End Sub
    Private Sub RandomizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menRandomize.Click
        ' Same toggle pattern as repeat playlist: acore.RandomMode is flipped, shown and written
        ' back.
        menRandomize.Checked = acore.RandomMode Xor True
        acore.RandomMode = menRandomize.Checked
    End Sub
    Private Sub IntromodeStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menIntromode.Click
        ' Same toggle pattern, applied to acore.IntroMode.
        menIntromode.Checked = acore.IntroMode Xor True
        acore.IntroMode = menIntromode.Checked
    End Sub
    Private Sub menPlayDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menPlayDir.Click
        ExecMyScriptCommand("QuickplayDir()")
    End Sub
    Private Sub menIncreaseVol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menIncreaseVol.Click
        ExecMyScriptCommand("IncreaseVolume()")
    End Sub
    Private Sub menDecreaseVol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menDecreaseVol.Click
        ExecMyScriptCommand("DecreaseVolume()")
    End Sub
    Private Sub menRepeatMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menRepeatMedium.Click
        ' Same toggle pattern, applied to acore.RepeatMedium.
        menRepeatMedium.Checked = acore.RepeatMedium Xor True
        acore.RepeatMedium = menRepeatMedium.Checked
    End Sub
    Private Sub menSkins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menSkins.Click
        ExecMyScriptCommand("ShowSkins()")
    End Sub
    Private Sub menConsole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menConsole.Click
        ExecMyScriptCommand("ShowConsole()")
    End Sub
    Private Sub Menu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Menu.Opening
        ' Runs each time the menu opens, so the show-player item appears only while the main
        ' window is minimized and is hidden in every other window state.
        menShowPlayer.Visible = (frmAudia.WindowState = FormWindowState.Minimized)
    End Sub
    Private Sub menShowPlayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menShowPlayer.Click
        ExecMyScriptCommand("ShowPlayer()")
    End Sub
    Private Sub menShowArtistInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menShowArtistInfo.Click
        ExecMyScriptCommand("ShowInfoToCurrentArtist()")
    End Sub
    Private Sub menOpenPortable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menOpenPortable.Click
        ' Every portable entry with Use set is opened, so several drives can open from one click.
        For Each Portable As acore.sPortable In acore.Portables
            With Portable
                If .Use Then
                    ' A "/" separator marks a Unix-like system, where the drive path is quoted and
                    ' handed to xdg-open. Otherwise the path itself is passed to Process.Start,
                    ' which lets the shell open it.
                    If IO.Path.DirectorySeparatorChar = "/" Then System.Diagnostics.Process.Start("xdg-open", """" & .Drive & """") Else System.Diagnostics.Process.Start(.Drive)
                End If
            End With
        Next

    End Sub
    Private Sub menCopyPlaylisteToPortable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menCopyPlaylisteToPortable.Click
        For Each Portable As acore.sPortable In acore.Portables
            With Portable
                If .Use Then
                    ' Free space is read once per drive before any copying. Each sound file's size
                    ' is then added to size and compared against this figure.
                    Dim FreeSpace As Long = ahelp.GetFreeDriveSpace(.Drive)
                    Dim size As Long = 0
                    ' LastCopyIndex holds the last playlist index to copy. It starts at the last
                    ' entry, so everything is copied when it all fits; an empty playlist gives -1
                    ' and nothing is copied.
                    Dim LastCopyIndex As Integer = acore.Playlist.colMediaIDs.Count - 1
                    For i As Integer = 0 To acore.Playlist.colMediaIDs.Count - 1
                        ' Entries of any other medium type add nothing to size and are skipped
                        ' again in the copy loop below.
                        If acore.Media(acore.Playlist.colMediaIDs(i)).MediumType = acore.eMediumTypes.eSoundfile Then
                            Dim information As New System.IO.FileInfo(acore.Media(acore.Playlist.colMediaIDs(i)).Filename)
                            size += information.Length
                            ' size sums only sound files, while i counts every playlist position.
                            ' When the running total first passes the free space at position i,
                            ' only positions 0 to i-1 fit. Example: 10 MB free and files of 4, 4
                            ' and 4 MB give 12 MB > 10 at i = 2, so LastCopyIndex = 1 and two files
                            ' are copied.
                            If size > FreeSpace Then
                                ' An overflow at the first position means not even the first entry
                                ' fits, so the drive is skipped after a warning.
                                If i = 0 Then
                                    MsgBox(acore.Loc("Der folgende portable Datenträger bietet keinen freien Speicherplatz mehr. Es werden keine Mediendateien kopiert.") & vbCr & vbCr & .Drive & vbCr & "(" & .Name & ")", MsgBoxStyle.Exclamation, acore.Loc("Fehler"))
                                    LastCopyIndex = -1
                                    Exit For
                                Else
                                    ' The message reports i as the number of media that fit. A No
                                    ' answer leads to a second prompt, and Yes keeps the partial
                                    ' copy.
                                    If MsgBox(acore.Loc("Der folgende portable Datenträger bietet nur genug freien Speicherplatz für die ersten ") & " " & i.ToString & " " & acore.Loc("Mediendateien") & "." & vbCr & vbCr & .Drive & vbCr & "(" & .Name & ")" & vbCr & vbCr & acore.Loc("Sollen diese Mediendateien kopiert werden?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, acore.Loc("Fehler")) = MsgBoxResult.No Then
                                        ' OK skips only this drive and moves on to the next
                                        ' portable. Cancel leaves the handler, so no later drive
                                        ' is processed either.
                                        If MsgBox(acore.Loc("Der Kopiervorgang für diesen portablen Datenträger wird abgebrochen und stattdessen ggf. mit dem nächsten Datenträger fortgefahren."), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information) = MsgBoxResult.Cancel Then
                                            Exit Sub
                                        End If
                                        LastCopyIndex = -1
                                        Exit For
                                    Else
                                        ' Positions 0 to i-1 are copied, leaving out the entry
                                        ' that caused the overflow.
                                        LastCopyIndex = i - 1
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' With LastCopyIndex = -1 this loop runs zero times.
                    For i As Integer = 0 To LastCopyIndex
                        If acore.Media(acore.Playlist.colMediaIDs(i)).MediumType = acore.eMediumTypes.eSoundfile Then
                            Try
                                ' The target is the drive root combined with what ahelp.GetPath
                                ' returns for the source file. AllDialogs shows the standard copy
                                ' dialogs. ThrowException turns a cancel in those dialogs into an
                                ' OperationCanceledException.
                                Microsoft.VisualBasic.FileIO.FileSystem.CopyFile(acore.Media(acore.Playlist.colMediaIDs(i)).Filename, IO.Path.Combine(.Drive, ahelp.GetPath(acore.Media(acore.Playlist.colMediaIDs(i)).Filename, True)), Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
                            Catch OfTheUser As OperationCanceledException
                                ' A cancel in a copy dialog stops the whole operation, including
                                ' any remaining files and drives.
                                Exit Sub
                            Catch ex As Exception
                                ' Any other copy failure is logged, and the loop continues with
                                ' the next file.
                                acore.Log("Global", acore.Loc("Fehler beim Kopieren einer Mediendatei auf einen portablen Datenträger."), True)
                            End Try
                        End If
                    Next
                End If
            End With
        Next
    End Sub
    Private Sub menBuyMusicOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menBuyMusicOnline.Click
        ' The link text is passed through acore.Loc before being placed inside the quoted
        ' GoToWeblink argument.
        ExecMyScriptCommand("GoToWeblink(""" & acore.Loc(acore.LinkMusicDownload) & """)")
    End Sub
    Private Sub mentxtSearch_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mentxtSearch.GotFocus
        ' Clears the placeholder text set on lost focus so typing starts in an empty box.
        mentxtSearch.Text = ""
    End Sub
    Private Sub mentxtSearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mentxtSearch.KeyPress
        If e.KeyChar = vbCr Then
            ' Double quotes are removed because the search text sits inside a quoted script
            ' argument, where a quote would end the string early. Example: ab"c is sent as
            ' SearchLibrary("abc").
            ExecMyScriptCommand("SearchLibrary(""" & mentxtSearch.Text.Replace("""", "") & """)")
            ' Selecting all after the search lets the next query overwrite the old one. The
            ' playlist form is then shown.
            mentxtSearch.SelectAll()
            frmPlaylist.Show()
        End If
    End Sub
    Private Sub mentxtSearch_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mentxtSearch.LostFocus
        ' On leaving the box, any typed text is replaced by the localized placeholder in
        ' parentheses.
        mentxtSearch.Text = "(" & acore.Loc("Suchtext") & ")"
    End Sub
    'Medienmenü
    Private Sub MediumInOrdnerAnzeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menShowMediumStoragePlace.Click
        ' acore.IsVoid is passed as the argument instead of a specific medium.
        acore.ShowMediumStoragePlace(acore.IsVoid)
    End Sub
    Private Sub AusPlaylisteEntfernenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menRemoveMedium.Click
        ' Nothing is removed when the current index equals IsVoid.
        If Not acore.Playlist.CurMediumIndex = IsVoid Then
            ' The position passed is the current index plus one, so index 0 is passed as position
            ' 1.
            acore.RemoveFromPlaylist_ByPosition(acore.Playlist.CurMediumIndex + 1, False)
        End If
    End Sub
    Private Sub menMediumProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menMediumProperties.Click
        ExecMyScriptCommand("ShowMediumProperties()")
    End Sub
    Private Sub menForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menForward.Click
        ExecMyScriptCommand("PlaylistForward()")
    End Sub
    Private Sub menBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menBack.Click
        ExecMyScriptCommand("PlaylistBack()")
    End Sub
    Private Sub menHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menHelp.Click
        ExecMyScriptCommand("ShowHelp()")
    End Sub
    Private Sub menShowSongtext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menShowSongtext.Click
        ExecMyScriptCommand("ShowSongtext()")
    End Sub
    Private Sub menStepBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menStepBack.Click
        ExecMyScriptCommand("StepBack()")
    End Sub
    Private Sub menStepForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menStepForward.Click
        ExecMyScriptCommand("StepForward()")
    End Sub
    Private Sub menAddFavorit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAddFavorit.Click
        ExecMyScriptCommand("AddCurToFavorits()")
    End Sub
    Private Sub menManageFavorits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menManageFavorits.Click
        ExecMyScriptCommand("ShowFavorits()")
    End Sub
    Private Sub menMenuPortables_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menMenuPortables.EnabledChanged
        ' The separator and both portable items follow the enabled state of menMenuPortables, so
        ' they are visible only while that menu is enabled.
        SeperatorPortables.Visible = menMenuPortables.Enabled
        menCopyPlaylisteToPortable.Visible = menMenuPortables.Enabled
        menOpenPortable.Visible = menMenuPortables.Enabled
    End Sub
#End Region

    Private Sub FestplatteNachMedienDurchsuchenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FestplatteNachMedienDurchsuchenToolStripMenuItem.Click
        ' The folder dialog has no new-folder button, and its text tells the user that subfolders
        ' are scanned as well.
        Dim d As New FolderBrowserDialog
        Dim path As String

        With d
            .ShowNewFolderButton = False
            .Description = acore.Loc("Bitte wählen Sie einen Ordner aus, der nach neuen Medien durchsucht werden soll. Unterordner werden berücksichtigt.")
            ' The dialog result is not checked; the handler relies on SelectedPath instead.
            .ShowDialog()
        End With

        ' An empty SelectedPath ends the handler before any file is read or any notice is shown.
        If d.SelectedPath = "" Then Exit Sub

        path = d.SelectedPath
        Try
            Dim newIDcount = 0

            ' The notification, and the one after the loop, are given the value 5 as their second
            ' argument.
            acore.ShowNotify(acore.Loc("Analysiere Ordner..."), 5)
            Debug.Print("start searching directory: " & Now.ToString & ":" & Now.Millisecond.ToString)

            ' The recursive search returns every file under the chosen folder. An exception here
            ' or inside the loop jumps to the Catch, which ends the scan and logs the folder path.
            For Each CurFile As String In My.Computer.FileSystem.GetFiles(path, Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories)
                ' Only files accepted by acore.IsMediaFile are loaded.
                If acore.IsMediaFile(CurFile) Then
                    ' New media are counted by comparing acore.Media.Count before and after
                    ' LoadMedium, so a file that adds no entry is not counted. Example: loading
                    ' three files where one adds nothing gives newIDcount = 2.
                    Dim oldCount As Integer = acore.Media.Count
                    acore.LoadMedium(CurFile)
                    If acore.Media.Count > oldCount Then
                        newIDcount += 1
                    End If
                End If
            Next

            ' The summary joins the localized heading, the count and the localized suffix.
            ' Example: five new entries show the heading followed by "5 neue Medien" in the
            ' current language.
            acore.ShowNotify(acore.Loc("Analyse abgeschlossen." & vbCr) & newIDcount.ToString & " " & acore.Loc("neue Medien"), 5)
            Debug.Print("end searching directory: " & Now.ToString & ":" & Now.Millisecond.ToString)
        Catch ex As Exception
            acore.Log("Global", acore.Loc("Fehler beim Durchsuchen eines Ordners.") & " (" & path & ")", True)
        End Try

    End Sub
End Class
