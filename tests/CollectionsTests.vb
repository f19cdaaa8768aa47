Imports System.IO
Imports System.Linq

' Playlist-Editor, Medienbibliothek und Favoriten: acore wie acore.Start es aufbaut, die Dialoge
' über ihre Knöpfe und Handler. InputBox und MsgBox beantwortet Answer (TestSupport), sobald sie offen sind.
Public Class CollectionsTests

    Private Shared ReadOnly Forms As Global.audia7.My.MyProject.MyForms = Global.audia7.My.MyProject.Forms
    ''' <summary>
    ''' Dir is the folder the test's WAV files and its Desktop folder are created under.
    ''' </summary>
    Private ReadOnly Dir As String = NewCore()

    ''' <summary>
    ''' Each name becomes a .wav path under Dir passed to MakeWav with 1000, and the results keep
    ''' the order of the names.
    ''' </summary>
    Private Function Wavs(ByVal ParamArray Names() As String) As String()
        Return Names.Select(Function(N) MakeWav(Path.Combine(Dir, N & ".wav"), 1000)).ToArray()
    End Function

    Private Function Current() As String
        ' The current medium's file name without folder or extension, so a path ending in c.wav
        ' gives "c".
        Return Path.GetFileNameWithoutExtension(Media(Playlist.CurMediumID).Filename)
    End Function

    Private Shared Sub Key(ByVal C As Control, ByVal K As Keys)
        ' OnKeyDown is protected, so it is called through reflection; it raises KeyDown just as a
        ' real key press would.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C, {New KeyEventArgs(K)})
    End Sub

    <Fact>
    Public Sub PlaylistEditor_PlaysTheFocusedRow_RemovesByButtonAndDel_Clears()
        QuickplayFilelist(Wavs("a", "b", "c", "d"))
        Dim P As frmPlaylist = Forms.frmPlaylist
        Try
            P.Show()
            ' Row index 2 is playlist position 3, the file c.
            Assert.Equal("3. c", P.lvPlaylist.Items(2).Text)
            P.lvPlaylist.Items(2).Focused = True
            ' With row 2 focused, the play button sends Play(3).
            P.butPlay.PerformClick()
            Assert.Equal("c", Current())
            Assert.True(IsReallyPlaying())

            ' Eine Zeile über der laufenden geht; die laufende bleibt die aktuelle.
            P.lvPlaylist.Items(0).Selected = True
            P.butRemoveMedium.PerformClick()
            Assert.Equal({"1. b", "2. c", "3. d"}, P.lvPlaylist.Items.Cast(Of ListViewItem)().Select(Function(I) I.Text))
            Assert.Equal("c", Current())
            P.lvPlaylist.Items(2).Selected = True
            ' Delete on the focused list removes the selected "3. d", leaving b and c.
            Key(P.lvPlaylist, Keys.Delete)
            Assert.Equal(2, P.lvPlaylist.Items.Count)

            ' Auch ab 24 Minuten Länge zeigt die Liste die Länge.
            Dim M As sMedium = Media(Playlist.CurMediumID) : M.PlayLen = 1500 : Media(Playlist.CurMediumID) = M
            P.UpdatePlaylist()
            ' Row 1 is c, the current medium, and PlayLen 1500 is taken as minutes, which is 25
            ' whole hours, shown as 25:00.
            Assert.Equal("25:00", P.lvPlaylist.Items(1).SubItems(1).Text)

            P.butClear.PerformClick()
            Assert.Equal(0, P.lvPlaylist.Items.Count)
            Assert.Equal(-1, Playlist.CurMediumID)
            P.butPlay.PerformClick()
            ' With the list empty no row is focused, so the play button sends no command.
            Assert.False(IsPlaying())
        Finally
            P.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Library_MenuSearchAddsHits_EmptySearchNothing_ScanCountsNewFilesOnce()
        For Each F In Wavs("Rock 1", "Pop", "Rock 2") : LoadMedium(F) : Next
        Dim Menu As frmMenu = Forms.frmMenu
        Dim Search = Sub(Text As String)
                         Menu.mentxtSearch.Text = Text
                         ' The private KeyPress handler is called with character 13 (Enter), as if
                         ' the search text had been confirmed.
                         GetType(frmMenu).GetMethod("mentxtSearch_KeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Menu, {Nothing, New KeyPressEventArgs(ChrW(13))})
                     End Sub
        Search("")
        Assert.Empty(Playlist.colMediaIDs)
        Search("rock")
        ' The ids follow load order, so both Rock files match "rock" and Pop (id 1) is left out.
        Assert.Equal({0, 2}, Playlist.colMediaIDs)
        ' Der erste Treffer wird aktuell, so dass Entfernen danach keinen Fehler 514 wirft.
        Assert.Equal("Rock 1", Current())
        ' Position 2 holds id 2 ("Rock 2"), so only id 0 stays.
        RemoveFromPlaylist_ByPosition(2)
        Assert.Equal({0}, Playlist.colMediaIDs)
        Forms.frmPlaylist.Close()

        ' Bibliothek aktualisieren: der Ordnerdialog wird auf seinem ersten Ordner (Desktop) mit OK beantwortet.
        Dim tDesktop As String = Directory.CreateDirectory(Path.Combine(Dir, "Desktop", "x")).Parent.FullName
        Dim tOld As String = Environment.GetEnvironmentVariable("XDG_DESKTOP_DIR")
        ' The desktop folder is pointed at the test folder and restored in Finally, so later code
        ' sees the old value.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", tDesktop)
        Try
            MakeWav(Path.Combine(tDesktop, "x", "neu.wav"), 100)
            File.WriteAllText(Path.Combine(tDesktop, "liesmich.txt"), "")
            ' The first scan finds neu.wav in the subfolder, and the second finds nothing new; the
            ' count of 4 shows the .txt file never becomes a medium.
            For Each tNew In {1, 0}
                Answer("")
                Menu.FestplatteNachMedienDurchsuchenToolStripMenuItem.PerformClick()
                Assert.Equal(4, Media.Count)
                Assert.Equal("Analyse abgeschlossen." & vbCr & tNew & " neue Medien", Forms.frmNotifier.lblTitle.Text)
            Next
        Finally
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", tOld)
        End Try
    End Sub

    <Fact>
    Public Sub Favourites_AddCurrent_ManageAddEditUpDownDeletePlay_KeptInFavoritsLib()
        QuickplayFilelist(Wavs("a", "b"))
        ' A title of only spaces adds no favourite.
        Answer("   ")
        AddCurToFavorits()
        Assert.Empty(Favorits)
        Answer("Erster")
        AddCurToFavorits()
        ' The favourite points at Media(0), file a, the current medium after QuickplayFilelist.
        Assert.Equal(Media(0).Filename, Favorits.Single().Target)

        Dim F As frmFavorits = Forms.frmFavorits
        Try
            F.Show()
            ' The two answers go to the add dialog's prompts in order: first the target file, then
            ' the title.
            Answer(Media(1).Filename, "Zweiter")
            F.butAdd.PerformClick()
            F.lvFavorits.Items(1).Selected = True
            F.butUp.PerformClick()
            Assert.Equal({"Zweiter", "Erster"}, Favorits.Select(Function(X) X.Title))
            ' Down moves "Zweiter" back below "Erster", and it stays selected, so the edit that
            ' follows renames it to "Neu".
            F.butDown.PerformClick()
            Answer(Media(1).Filename, "Neu")
            F.butEdit.PerformClick()
            Assert.Equal({"Erster", "Neu"}, F.lvFavorits.Items.Cast(Of ListViewItem)().Select(Function(I) I.Text))
            F.lvFavorits.Items(1).Focused = True
            ' The focused row 1 is "Neu", whose target is file b.
            F.butPlay.PerformClick()
            Assert.Equal("b", Current())

            ' Das Favoritenmenü spielt den ersten.
            Forms.frmMenu.menMenuFavorits.DropDownItems.Cast(Of ToolStripItem)().Single(Function(I) I.Text = "Erster").PerformClick()
            Assert.Equal("a", Current())

            ' Saving, clearing and loading again must keep both titles and their order.
            SaveFavorits()
            Favorits.Clear()
            LoadFavorits()
            Assert.Equal({"Erster", "Neu"}, Favorits.Select(Function(X) X.Title))

            ' Nach dem Löschen aller Favoriten bleibt keiner ihrer Menüeinträge stehen.
            F.Update_lvFavorits()
            F.lvFavorits.Items(0).Selected = True : F.lvFavorits.Items(1).Selected = True
            Answer("")
            F.butDelete.PerformClick()
            Assert.Empty(Favorits)
            Assert.DoesNotContain(Forms.frmMenu.menMenuFavorits.DropDownItems.Cast(Of ToolStripItem)(), Function(I) I.Text = "Erster")
        Finally
            F.Close()
        End Try
    End Sub

End Class
