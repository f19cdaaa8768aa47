' Looks up lyrics for the playlist's current medium through a clsLYRDB object, lists the hits as
' "artist - track" entries in a combo box and shows the chosen hit's text as HTML in a web browser
' control. Load creates the lookup object before the first UpdateSongtext, and the update button
' reruns it. Picking a combo entry passes its index straight to the lookup object's result
' accessors, so combo order must match result order. Saving writes the browser's current document
' to an .htm file.
Option Strict On
Option Explicit On

Public Class frmSongtext

    Private LYRDB As clsLYRDB

    Private Sub frmSongtext_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LYRDB = New clsLYRDB
        UpdateSongtext()
    End Sub

    Public Sub UpdateSongtext()
        ' Save starts disabled and is re-enabled only when the combo holds entries, so a skipped
        ' lookup leaves it off.
        Me.butSaveAs.Enabled = False

        ' With no current medium this exits before the results check, so the combo and browser
        ' keep what they showed before.
        If Playlist.CurMediumID = IsVoid Then Exit Sub

        If LYRDB.ServiceAvailable Then
            Dim status As String = ""
            Dim medium As sMedium = Media(Playlist.CurMediumID)

            Dim SongTitle As String = medium.Title
            Dim ArtistName As String = medium.Artist

            'Search for title and artist
            If SongTitle = "" Then SongTitle = GetSongtitleFromFileTitle(medium.FileTitle)
            If ArtistName = "" Then ArtistName = GetArtistFromFileTitle(medium.FileTitle)

            'Suchtyp bestimmen, je nachdem ob im Dateinamen ein trenner (-) vorhanden ist
            If SongTitle = ArtistName Then
                GetLYRDBItems(SongTitle, 1, status)
            Else
                GetLYRDBItems(ArtistName & "|" & SongTitle, 4, status)
            End If
            If status <> "" Then MsgBox(status, MsgBoxStyle.Critical, "Error")
        End If

        ' The combo is cleared only after a successful lookup, so a failed lookup leaves earlier
        ' hits listed. After that clear, setting index 0 raises SelectedIndexChanged, which
        ' displays the first hit.
        If Me.cbResults.Items.Count > 0 Then
            Me.cbResults.SelectedIndex = 0
            Me.butSaveAs.Enabled = True
        Else
            Me.WebBrowser.Navigate(AppPath & "\localized\" & Language & "\songtext_info.htm")
        End If


    End Sub

    ''' <summary>
    ''' ErrorMsg is written only when the lookup reports an error, and it is reset to Nothing when
    ''' the lookup succeeds.
    ''' </summary>
    Private Sub GetLYRDBItems(ByVal SearchString As String, ByVal SearchType As Byte, ByRef ErrorMsg As String)
        'SearchType:
        '1=Titel
        '2=Künstler
        '4=Suche in Artist und Song

        Dim SearchTypeString As String = ""
        Dim LookupError As String = ""

        ' Any other SearchType leaves the string empty.
        If SearchType = 1 Then SearchTypeString = LYRDB_TRACKNAME
        If SearchType = 2 Then SearchTypeString = LYRDB_ARTIST
        If SearchType = 3 Then SearchTypeString = LYRDB_MATCH_FLEX
        If SearchType = 4 Then SearchTypeString = LYRDB_MATCH

        With LYRDB

            If Not .ServiceAvailable Then
                MsgBox(Loc("Dieser Webservice ist zurzeit nicht verfügbar. Bitte überprüfen Sie, ob eine Verbindung zum Internet besteht.", -1), MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
            .Agent = "audia7"
            Dim HasHits As Boolean = CBool(.LyrdbLookup(SearchTypeString, SearchString, LookupError))

            ' The list is rebuilt only when the lookup finds hits and LookupError stays empty; a
            ' non-empty LookupError is passed back as the error message.
            If Not HasHits Or (LookupError > "") Then
                If LookupError > "" Then ErrorMsg = LookupError
            Else
                ErrorMsg = Nothing
                Me.cbResults.Items.Clear()

                ' Entries are added in result order, so combo index i later maps to LyrdbID(i).
                For i As Integer = 0 To .Count - 1
                    Me.cbResults.Items.Add(.LyrdbArtist(i) & " - " & .LyrdbTrackname(i))
                Next
            End If
        End With
    End Sub

    Private Sub cbResults_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbResults.SelectedIndexChanged
        If Me.cbResults.SelectedIndex > -1 Then
            Me.ShowLyrics_ByID(Me.cbResults.SelectedIndex)
        End If
    End Sub

    Private Sub ShowLyrics_ByID(ByVal ID As Integer)
        Dim LyrDbStr As String = Me.LYRDB.LyrdbID(ID)
        Dim LyricText As String = Me.LYRDB.GetLyrdbItem(LyrDbStr)

        ' Encoding first makes markup characters in the lyrics display literally. CRLF pairs,
        ' which encoding leaves intact, then become <br> tags.
        Me.WebBrowser.DocumentText = "<font face=""Arial, Verdana"" size=""2"">" & Replace(System.Net.WebUtility.HtmlEncode(LyricText), vbCrLf, "<br>") & "</font>"

    End Sub

    Private Sub butMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMore.Click
        ' Wraps the localized link in a GoToWeblink script call and runs it against this form.
        Me.ExecMyScriptCommand("GoToWeblink(""" & Loc(LinkLYRDB, -1) & """)")
    End Sub

    Private Sub ExecMyScriptCommand(ByVal ScriptCommand As String)
        ExecScriptCommand(ScriptCommand, Me)
    End Sub

    Private Sub butSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSaveAs.Click
        Dim SaveFD As New SaveFileDialog
        ' The default file name is the selected "artist - track" entry.
        SaveFD.FileName = CStr(Me.cbResults.SelectedItem)
        SaveFD.Filter = "HTML | *.htm"
        If SaveFD.ShowDialog() <> DialogResult.OK Then Exit Sub

        If SaveFD.FileName = "" Then
            Exit Sub
        End If

        Try
            ' Writes the whole HTML wrapper, font tag included, and replaces any existing file
            ' instead of appending to it.
            My.Computer.FileSystem.WriteAllText(SaveFD.FileName, Me.WebBrowser.DocumentText, False)
        Catch ex As Exception
            MsgBox(Loc("Fehler beim Speichern. Das Speichern ist fehlgeschlagen.", -1) & vbCr & vbCr & ex.Message, MsgBoxStyle.Critical, Loc("Fehler", -1))
            Exit Sub
        End Try
    End Sub

    Private Sub butUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUpdate.Click
        UpdateSongtext()
    End Sub
End Class
