Module acore
    '-------------------------------------------------------------------------------------
    '   Modul - acore
    '   Die Hauptprozeduren befinden sich in diesem Modul.
    '-------------------------------------------------------------------------------------

#Region " Public Declarations "
    Public Const Version As String = "7.7.0"
    Public Const VersionBuild As Integer = 7700

    Public Const IsVoid As Integer = -1

    Public Const SoundFilenameExtensions As String = "WAV|MP3|OGG|WMA|MID|S3M|RAW|MOD"
    Public Const PlaylistFilenameExtensions As String = "M3U|PLS|WPL|XSPF|TXT"

    Public Const PlaylistDialogFilter As String = "Alle Playlisten | *.M3U;*.PLS;*.WPL;*.XSPF;*.TXT;*.m3u;*.pls;*.wpl;*.xspf;*.txt"
    Public Const MediaDialogFilter As String = "Alle Dateien | *.*"
#End Region

#Region " Public Variables "
    Public UserVolume As Single = 50.0F
    Public DefaultQuickplayURL As String = "http://scfire-ntc-aa07.stream.aol.com:80/stream/1003"

    Public Media As List(Of sMedium)
    Public Playlist As sPlaylist
    Public Favorits As List(Of sFavorit)
    Public Portables As List(Of sPortable)
    Public AppPath As String

    Public Const DefaultPlaylistName As String = "last.m3u"
    Public Const SettingsFile As String = "settings.ini"
    Public Const LogFile As String = "Log.txt"
    Public Const MaxLogFileSize As Integer = 100000

    Public Const LibraryFilename As String = "MediaLibrary.lib"
    Public Const FavoritsFilename As String = "Favorits.lib"

    Public Const VolumeStep As Integer = 10
    Public Const PosStep As Integer = 10

    Public RepeatPlaylist As Boolean = False
    Public RepeatMedium As Boolean = False

    Public LogServiceStarted As Boolean = False

    Public Const PortableSettingsFilename As String = "audia_portable_settings.aps"

    Public Const MaxItemCountInGotoMediumMenu As Integer = 50

    Public Const LinkMusicDownload As String = "http://www.musicload.de/"
    Public Const LinkLYRDB As String = "http://www.lyrdb.com/"

    Public RandomMode As Boolean = False
    Public LockMainTimer As Boolean = False

    Public IntroModeDuration As Single = 10.0F
    Public IntroMode As Boolean = False

    Public Rnd As Random
    Public EnableConsole As Boolean = False

    Public WindowOpacity As Single = 1.0F
    Public AlwaysTopMost As Boolean

    Public GlobalTicks As Long = 0

    Public Const DefaultLanguage As String = "German"
    Public Language As String
    Public Const LangDir As String = "localized"
    Public Const HelpDir As String = "help"

    Public Const AppUpdateURL As String = "http://updates.example/data/audia/update.auf"
    Public RealAppUpdateURL As String = ""
    Public AllowAppUpdateCheck As Boolean = True
#End Region

#Region " Structures "
    Public Structure sMedium
        Dim FModSound As FMOD.Sound
        Dim Filename As String
        Dim FileTitle As String

        Dim Title As String
        Dim Artist As String

        Dim MediumID As Integer
        Dim MediumType As eMediumTypes

        Dim Stars As Integer
        Dim PlayLen As Single
        Dim HasPlayLen As Boolean
        Dim IsPlayLenTested As Boolean

        Function GetBestTitle() As String
            If Title = "" Then Return FileTitle
            If Artist = "" Then Return Title
            Return Artist & " - " & Title
        End Function
    End Structure
    Public Enum eMediumTypes
        eUndefined = 0
        eError = 1
        eSoundfile = 2
        eNetstream = 3
        eVideo = 4 'In Arbeit
    End Enum

    Public Structure sFavorit
        Dim Title As String
        Dim Target As String
    End Structure

    Public Structure sPlaylist
        Dim colMediaIDs As List(Of Integer)
        Dim CurMediumIndex As Integer
        Dim CurMediumID As Integer

        Dim IsForwarding As Boolean
    End Structure

    Public Structure sPortable
        Dim Drive As String
        Dim Name As String
        Dim Enabled As Boolean
        Dim Use As Boolean
    End Structure

#End Region

#Region " Public Subs and Functions "

    Public frmAudiaStartupLocation As Point
    Private WithEvents MainTimer As Timer
    Private WithEvents LowLevelTimer As Timer
    Public Sub Start()
        'Programm startvorgang ausfürhen
        AppPath = Application.StartupPath
        Log("Start", Loc("Beginn des Startvorgangs."))

        'Komponenten inizialisiern
        afi.Start()
        Media = New List(Of sMedium)
        Portables = New List(Of sPortable)
        Favorits = New List(Of sFavorit)
        Playlist = Nothing
        Playlist.CurMediumIndex = IsVoid
        Playlist.CurMediumID = IsVoid
        Playlist.colMediaIDs = New List(Of Integer)
        Rnd = New Random(Now.Millisecond)

        'Einstellungen laden
        Call LoadLibrary()
        Call LoadPlaylist(AppPath & "\" & DefaultPlaylistName)
        Log("Start", Loc("Lade Einstellungen"))
        Call LoadSettings()
        Call LoadFavorits()

        'Gui aktuallisieren
        askin.UpdateFavoritsMenu()
        askin.UpdateGUI(True, False, False)

        'Maintimer steartn
        MainTimer = New Timer
        MainTimer.Interval = 10
        MainTimer.Enabled = True

        LowLevelTimer = New Timer
        LowLevelTimer.Interval = 999
        LowLevelTimer.Enabled = True

        'Globale Tasten registrieren
        Call SetGlobalKeys()

        'Kommandozeilenoptionen auswerten
        If My.Application.CommandLineArgs.Count > 0 Then
            Dim tMList(0 To My.Application.CommandLineArgs.Count - 1) As String
            For i As Integer = 0 To My.Application.CommandLineArgs.Count - 1
                tMList(i) = My.Application.CommandLineArgs(i)
            Next
            Call QuickplayFilelist(tMList)
        End If

        'Start-Funktionen
        Log("Start", Loc("Ende des Startvorgangs"))
        Call AppUpdateCheck()
    End Sub

    Public Sub Shutdown()
        MainTimer.Enabled = False

        Call SaveLibrary()
        Call SaveFavorits()
        Call SaveSettings()
        Call SavePlaylist(AppPath & "\" & DefaultPlaylistName)

        afi.Shutdown()
        Log("Shutdown", Loc("Programm beendet."))
        End 'Anwendung terminieren
    End Sub

    'Nach dem erfolgreichen Auslesen einer Medienbibliothek wird true zurückgegeben.
    Public Function LoadLibrary() As Boolean
        Log("LoadLibrary", Loc("Lade Medienbibliothek (Beginn)"))
        Media.Clear()

        Try
            Dim s As New System.IO.StreamReader(AppPath & "\" & LibraryFilename)
            Dim myLine As String = ""

            Dim CurMedium As sMedium = Nothing
            Do
                myLine = s.ReadLine()
                If IsNothing(myLine) Then Exit Do
                If myLine.StartsWith("'") = False Or myLine = "" Then

                    If myLine.StartsWith("file=") Then
                        If IsNothing(CurMedium.FileName) = False Then
                            Media.Add(CurMedium)
                        End If

                        CurMedium = Nothing
                        CurMedium.MediumID = Media.Count
                        CurMedium.FileName = Mid(myLine, 6)
                        CurMedium.FileTitle = GetFileTitle(CurMedium.FileName)
                        CurMedium.HasPlayLen = True
                    End If
                    If myLine.StartsWith("len=") Then
                        CurMedium.PlayLen = Val(Mid(myLine, 5))
                    End If
                    If myLine.StartsWith("type=") Then
                        CurMedium.MediumType = Val(Mid(myLine, 6))
                    End If
                    If myLine.StartsWith("title=") Then
                        CurMedium.Title = Mid(myLine, 7)
                    End If
                    If myLine.StartsWith("artist=") Then
                        CurMedium.Artist = Mid(myLine, 8)
                    End If
                    If myLine.StartsWith("stars=") Then
                        CurMedium.Stars = Val(Mid(myLine, 7))
                    End If
                End If
            Loop

            If IsNothing(CurMedium.FileName) = False Then
                Media.Add(CurMedium)
            End If
            s.Close()

        Catch ex As Exception
            Log("LoadLibrary", Loc("Medienbibliothk konnte nicht korrekt ausgelesen werden."))
        End Try

        Log("LoadLibrary", Loc("Lade Medienbibliothek (Abgeschlossen)"))
    End Function

    Public Function SaveLibrary() As Boolean
        Log("SaveLibrary", Loc("Speichere Medienbibliothek (Beginn)"))
        Try
            Dim s As New System.IO.StreamWriter(AppPath & "\" & LibraryFilename & ".tmp")
            s.WriteLine("' " & Application.ProductName & " Media Librabry")
            s.WriteLine("'")

            For Each tMedium In Media
                If tMedium.MediumType = eMediumTypes.eNetstream Or _
                    tMedium.MediumType = eMediumTypes.eUndefined Or _
                    tMedium.MediumType = eMediumTypes.eError Then Continue For
                If IsPermanent(tMedium.Filename) Then
                    Dim FileExists As Boolean

                    Try
                        FileExists = My.Computer.FileSystem.FileExists(tMedium.Filename)
                    Catch ex As Exception
                        Log("SaveLibrary", Loc("Fehler bei Existenzüberprüfung einer Datei. Der Fehler wird ignoriert."))
                        FileExists = False
                    End Try

                    If FileExists Then

                        s.WriteLine("file=" & tMedium.Filename)
                        s.WriteLine("type=" & Val(tMedium.MediumType).ToString)
                        s.WriteLine("len=" & tMedium.PlayLen.ToString)
                        s.WriteLine("stars=" & tMedium.Stars.ToString)

                        s.WriteLine("title=" & tMedium.Title)
                        s.WriteLine("artist=" & tMedium.Artist)

                    End If
                End If
            Next

            s.Close()

            My.Computer.FileSystem.CopyFile(AppPath & "\" & LibraryFilename & ".tmp", AppPath & "\" & LibraryFilename, True)
            My.Computer.FileSystem.DeleteFile(AppPath & "\" & LibraryFilename & ".tmp")
        Catch ex As Exception
            Log("SaveLibrary", Loc("Medienbibliothk konnte nicht gesichert werden."))
        End Try
        Log("SaveLibrary", Loc("Speichere Medienbibliothek (Abgeschlossen)"))
    End Function

    'Nach dem erfolgreichen Auslesen einer Favoritenliste wird true zurückgegeben.
    Public Function LoadFavorits() As Boolean
        Log("LoadFavorits", Loc("Lade Favoriten (Beginn)"))
        Favorits.Clear()

        Try
            Dim s As New System.IO.StreamReader(AppPath & "\" & FavoritsFilename)
            Dim myLine As String = ""

            Dim CurFav As sFavorit = Nothing
            Do
                myLine = s.ReadLine()
                If IsNothing(myLine) Then Exit Do
                If myLine.StartsWith("'") = False Or myLine = "" Then

                    If myLine.StartsWith("target=") Then
                        If IsNothing(CurFav.Target) = False Then
                            Favorits.Add(CurFav)
                        End If

                        CurFav = Nothing
                        CurFav.Target = Mid(myLine, 8)
                    End If

                    If myLine.StartsWith("title=") Then
                        CurFav.Title = Mid(myLine, 7)
                    End If
                End If
            Loop

            If IsNothing(CurFav.Target) = False Then
                Favorits.Add(CurFav)
            End If
            s.Close()

        Catch ex As Exception
            Log("LoadFavorits", Loc("Favoriten konnten nicht korrekt ausgelesen werden."))
        End Try

        Log("LoadFavorits", Loc("Lade Favoriten (Abgeschlossen)"))
    End Function

    Public Function SaveFavorits() As Boolean
        Log("SaveFavorits", Loc("Speichere Favoriten (Beginn)"))
        Try
            Dim s As New System.IO.StreamWriter(AppPath & "\" & FavoritsFilename & ".tmp")
            s.WriteLine("' " & Application.ProductName & " Favorits Librabry")
            s.WriteLine("'")

            For Each CurFav In Favorits
                s.WriteLine("target=" & CurFav.Target)
                s.WriteLine("title=" & CurFav.Title)
            Next

            s.Close()

            My.Computer.FileSystem.CopyFile(AppPath & "\" & FavoritsFilename & ".tmp", AppPath & "\" & FavoritsFilename, True)
            My.Computer.FileSystem.DeleteFile(AppPath & "\" & FavoritsFilename & ".tmp")
        Catch ex As Exception
            Log("SaveFavorits", Loc("Favoriten konnten nicht gesichert werden."))
        End Try
        Log("SaveFavorits", Loc("Speichere Favoriten (Abgeschlossen)"))
    End Function

    Public Function LoadMedium(ByVal Filename As String) As Long
        Dim UpFilename As String = Filename.ToUpper
        For Each CurMedium In Media
            If CurMedium.Filename.ToUpper = UpFilename Then Return CurMedium.MediumID
        Next

        'Neuen Eintrag erstellen und zurückgeben
        Dim Medium As sMedium
        Medium.Filename = Filename
        Medium.FileTitle = GetFileTitle(Filename)
        Medium.Title = ""
        Medium.Artist = ""
        Medium.Stars = -1
        Medium.PlayLen = -1
        Medium.HasPlayLen = True

        Dim tFileExtension As String = GetFilenameExtension(Filename)
        If IsInStringList(SoundFilenameExtensions, tFileExtension, StandardSeparator, CompareMethod.Text) Then
            Medium.MediumType = eMediumTypes.eSoundfile
        End If

        If IsURL(Filename) Then
            Medium.MediumType = eMediumTypes.eNetstream
        End If

        Medium.MediumID = Media.Count
        Media.Add(Medium)
        Return Medium.MediumID
    End Function

    Public Function Quickplay() As Boolean
        Dim myOpenFileDialog As New OpenFileDialog
        myOpenFileDialog.Filter = MediaDialogFilter
        myOpenFileDialog.Multiselect = True
        myOpenFileDialog.CheckFileExists = True
        myOpenFileDialog.AddExtension = True
        myOpenFileDialog.ShowDialog()
        If myOpenFileDialog.FileNames.Length = 0 Then Return False
        Dim tMedID As Integer
        Dim tCount As Integer = Playlist.colMediaIDs.Count

        For Each CurFile In myOpenFileDialog.FileNames
            If IsPlaylist(CurFile) Then
                Call LoadPlaylist(CurFile)
            Else
                tMedID = LoadMedium(CurFile)
                Call AddToPlaylist(tMedID)
            End If
        Next

        If Playlist.colMediaIDs.Count > tCount Then
            Call PlaylistGoTo(tCount + 1, True)
        End If

        Return True
    End Function

    Public Function QuickplayURL() As Boolean
        Dim myURL As String
        myURL = InputBox(Loc("Bitte geben Sie eine gültige URL ein, um einen Net-Stream oder eine Datei wiederzugeben.") & _
                         vbCr & vbCr & Loc("Hinweis: Playlisten können hiermit nicht abgespielt werden!"), _
                         Loc("URL angeben"), _
                         DefaultQuickplayURL)

        If myURL = "" Then Return False
        If Not PlayMedium(LoadMedium(myURL)) Then
            Log("Quickplay Netstream", Loc("Fehler beim Laden eines Netstreams: ") & myURL)
            MsgBox(Loc("Ein Fehler ist aufgetreten.") & vbCr & vbCr & Loc("Überprüfen Sie, ob die eingegebene URL korrekt ist und erreicht werden kann. Möglicherweise besteht auch keine Verbindung zum Internert."), MsgBoxStyle.Critical, Loc("Fehler"))
            Return False
        End If

        DefaultQuickplayURL = myURL
        Return True
    End Function

    Public Function QuickplayDir(Optional ByVal DirPath As String = "", Optional ByVal DontPlay As Boolean = False, Optional ByVal SilentMode As Boolean = False) As Boolean
        If DirPath = "" Then
            Dim tFBD As New FolderBrowserDialog
            tFBD.ShowNewFolderButton = False
            tFBD.Description = Loc("Bitte wählen Sie einen Ordner aus. Unterordner werden berücksichtigt; Playlisten nur nach Bestätigung.")
            tFBD.ShowDialog()
            If tFBD.SelectedPath = "" Then Return False

            DirPath = tFBD.SelectedPath
        End If

        Try
            Dim AddPlaylists As Boolean = False
            Dim AskedForPlaylists As Boolean = False

            Dim tCount As Integer = Playlist.colMediaIDs.Count
            If SilentMode Then
                AskedForPlaylists = True
                AddPlaylists = True
            End If

            If Not SilentMode Then
                ShowNotify(Loc("Analysiere Ordner..."))
            End If
            Debug.Print("start searching directory: " & Now.ToString & ":" & Now.Millisecond.ToString)
            For Each CurFile In My.Computer.FileSystem.GetFiles(DirPath, FileIO.SearchOption.SearchAllSubDirectories)
                If IsPlaylist(CurFile) Then
                    If AskedForPlaylists = False Then
                        AddPlaylists = (MsgBox(Loc("Es wurde eine Playliste gefunden. Sollen Playlisten berücksichtigt werden?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Loc("Frage")) = MsgBoxResult.Yes)
                        AskedForPlaylists = True
                    End If

                    If AddPlaylists Then
                        LoadPlaylist(CurFile)
                    End If

                ElseIf IsMediaFile(CurFile) Then
                    Call AddToPlaylist(LoadMedium(CurFile))
                End If

            Next
            Debug.Print("end searching directory: " & Now.ToString & ":" & Now.Millisecond.ToString)

            If DontPlay = False And Playlist.colMediaIDs.Count > tCount Then
                Call PlaylistGoTo(tCount + 1, True)
            End If

            Return True
        Catch ex As Exception
            Log("QuickplayDir()", Loc("Fehler beim Abspielen eines Ordners.") & " (" & DirPath & ")", True)
            Return False
        End Try
    End Function

    Public Sub QuickplayFilelist(ByVal FileList() As String)
        '   Of each Element in Parameter-String-Array "FileList"
        '       Prüfe ob es eine Datei oder Ordner gibt.
        '           Ist es eine Datei, so füge sie der Playliste hinzu bzw. Lade die Playliste, ab der Pfad in der app-Form gespeichert ist.
        '           Ist es ein Ordner, so führte eine Schnellwiedergabe für den Pfad des Ordners aus.

        Dim tCount As Integer = Playlist.colMediaIDs.Count
        For Each CurElement As String In FileList
            Debug.Print(CurElement)

            Try
                If My.Computer.FileSystem.GetFileInfo(CurElement).Exists = False Then
                    If My.Computer.FileSystem.GetDirectoryInfo(CurElement).Exists Then
                        Debug.Print("Ordner: " & CurElement)
                        QuickplayDir(CurElement, True, True)
                    Else

                    End If

                Else
                    Debug.Print("Datei: " & CurElement)
                    If IsPlaylist(CurElement) Then
                        LoadPlaylist(CurElement, False)
                    Else
                        If IsMediaFile(CurElement) Or IsURL(CurElement) Then AddToPlaylist(LoadMedium(CurElement))
                    End If
                End If
            Catch ex As Exception
                Debug.Print(ex.Message)
            End Try

        Next
        If Playlist.colMediaIDs.Count > tCount Then PlaylistGoTo(tCount + 1, True)
    End Sub
    '-------------------------------------------------------------------------------
    '   Subs und Functions für das abspielen von Medien
    '   Es wird unterschieden zwischen abspielen des aktullen Mediums und dem 
    '   Auswählen und zwischen dem Auswählen und abspielen eines Mediums aus der
    '   Medienbibliothek.

    'Spielt ein Medium aus der Medienbibliothek ab.
    'Wird true zurückgegeben, wenn das Abspielen erfolgreich war. Ansonsten versucht 
    'die Funktion das nächste zu spielen. Ist das Ende der Playliste erreicht, wird 
    'false zurückgegeben, wobei das Missglücken des Abspielvorganges keine Rolle spielt.
    Public Function PlayMedium(ByVal MediumID As Integer) As Boolean
        If MediumID < 0 Or MediumID >= Media.Count Or Media.Count = 0 Then
            Err.Raise(514, , "Invalid MediumID: " & MediumID.ToString)
        Else
            Dim tMedium As sMedium = Media(MediumID)

            Select Case tMedium.MediumType
                Case eMediumTypes.eNetstream, eMediumTypes.eSoundfile
                    PlayMedium = afi.PlaySound(MediumID, False)
                    tMedium = Media(MediumID)
                    If tMedium.PlayLen = -1 And Not (tMedium.MediumType = eMediumTypes.eNetstream Or tMedium.MediumType = eMediumTypes.eError) Then
                        tMedium.PlayLen = afi.GetSoundPlayLen(MediumID)
                        Media(MediumID) = tMedium
                    End If

                Case eMediumTypes.eVideo
                'In Arbeit

                Case eMediumTypes.eUndefined
                    Log("PlayMedium", Loc("Versuche, Medium unbekannten Typs abzuspielen.") & "( " & tMedium.Filename & " )")
                    PlayMedium = afi.PlaySound(MediumID, False)
            End Select

            If PlayMedium Then
                'Prüfen, ob das Medium in der Playliste vorkommt.
                '   Ja: GoTo Play
                '   Nein: Hinzufügen + GoTo + Play
                If Not (Playlist.CurMediumID = MediumID) Then
                    Dim tPlaylistIndex As Integer = GetPlaylistIndex(MediumID)

                    If tPlaylistIndex = IsVoid Then
                        Call PlaylistGoTo(AddToPlaylist(MediumID) + 1, False, True)
                    Else
                        Call PlaylistGoTo(tPlaylistIndex + 1, False, True)
                    End If
                End If
                Playlist.IsForwarding = True
                Call ShowNotify(tMedium.GetBestTitle)
            Else
                Call ShowNotify(Loc("Kann Medium nicht abspielen."))
            End If

            Call UpdateGUI(True, False, False)
            Return PlayMedium
        End If
    End Function

    'Wählt zunächst das Medium an der angegebenen Playlistposition aus und spielt 
    'dieses anschließend ab.
    Public Function PlayMedium_ByPlaylistPosition(ByVal PlaylistPosition As Integer)
        If PlaylistPosition < 1 Or PlaylistPosition > Playlist.colMediaIDs.Count Then
            Err.Raise(514, , "Invalid command / invalid value, Sub PlaylistGoTo()")
            Return False
        End If

        Dim tPlaylistIndex As Integer = PlaylistPosition - 1

        If Not (tPlaylistIndex = Playlist.CurMediumIndex) Then
            StopPlaying()
            PlaylistGoTo(PlaylistPosition, False, True)
        End If

        Return PlayMedium(Playlist.CurMediumID)
    End Function

    'Spielt einen Favoriten ab
    Public Sub PlayFavorit(ByVal FavoritID As Integer)
        Dim Target As String = Favorits(FavoritID).Target

        Dim tCount As Integer = Playlist.colMediaIDs.Count
        If IsPlaylist(Target) Then
            LoadPlaylist(Target)
        Else
            AddToPlaylist(LoadMedium(Target))
        End If

        If Playlist.colMediaIDs.Count > tCount Then PlaylistGoTo(tCount + 1, True)
    End Sub


    '-------------------------------------------------------------------------------
    '   Subs und Functions für das Steuern der Media
    '   Lautstärke, abspielen, pausieren etc.
    '   Wird process...() als Prozedurname verwendet, so bedeutet dies, dass sich 
    '   die Prozedur auf die aktuell angewählte (process) Wiedergabe bezieht.

    'Stop für alle aktuell laufende Medien. Die Lautstärke wird nicht verändert.
    Public Sub StopPlaying()
        If Playlist.CurMediumID = IsVoid Then Exit Sub

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                Call afi.StopSound()

            Case eMediumTypes.eVideo
            'In Arbeit

            Case eMediumTypes.eUndefined

        End Select
        Playlist.IsForwarding = False
    End Sub

    'Setzt den Stummschalten-Status für alle Medien, die laufen und das unterstützen
    Public Sub SetMuteMode(ByVal Mute As Boolean)
        If Playlist.CurMediumID = IsVoid Then Exit Sub

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                afi.SetSoundMuteMode(Mute)

            Case eMediumTypes.eVideo
            'In Arbeit

            Case eMediumTypes.eUndefined

        End Select
    End Sub

    'Ließt den Stummschalten-Status des aktuell aktiven Mediums aus. Wird kein Medium
    'aktiv wiedergegeben, wird false zurückgeliefert.
    Public Function GetMuteMode() As Boolean
        If Playlist.CurMediumID = IsVoid Then Exit Function

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                Return afi.GetSoundMuteMode

            Case eMediumTypes.eVideo
            'In Arbeit

            Case eMediumTypes.eUndefined

        End Select
    End Function

    'Setzt die Lautstärke der aktuell abspielenden Datei. 
    'Gibt true zurück, wenn die Prozedur erfolgreich war. Wird die Lautstärke selbst
    'während der Prozedurenausführung geändert, wird ein negativer Wert zurückgegeben.
    'Der absolute Betrag der Differenz zwischen alter und neuer Lautstärke muss in 
    'diesem Fall aufgefangen werden.
    Public Function SetVolume(ByVal Volume As Single) As Boolean
        UserVolume = Volume

        If Playlist.CurMediumID = IsVoid Then Return False

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                Return afi.SetSoundVolume(Volume)

            Case eMediumTypes.eVideo
                Return True
            'In Arbeit

            Case Else
                Return True
        End Select

    End Function

    'Ließt die Lautstärke des aktuell aktiven Mediums aus.
    Public Function GetVolume() As Single
        'Ab dieser Stelle kann eine Funktion eingebaut werden, die die Lautstärke
        'aus irgendeinem Grund verändert (bsp Bandbreitenmessung/-ersparnis)

        Return UserVolume
    End Function

    'Erhöht die Lautstärke um 10%.
    Public Function IncreaseVolume() As Boolean
        Dim tNewVolume As Single = GetVolume() + VolumeStep
        If tNewVolume > 100.0F Then tNewVolume = 100.0F

        Return SetVolume(tNewVolume)
    End Function

    'Verringert die Lautstärke um 10%.
    Public Function DecreaseVolume() As Boolean
        Dim tNewVolume As Single = GetVolume() - VolumeStep
        If tNewVolume < 0.0F Then tNewVolume = 0.0F

        Return SetVolume(tNewVolume)
    End Function

    '-------------------------------------------------------------------------------
    '   Subs und Functions für das bearbeiten der Playliste.
    Public Function AddToPlaylist(ByVal MediumID As Integer, Optional ByVal UpdateGUI As Boolean = False) As Integer
        'Kontrolle, ob ID gültig ist
        If MediumID < 0 Or MediumID >= Media.Count Or Media.Count = 0 Then
            Err.Raise(514, , "Invalid MediumID: " & MediumID.ToString)
            Return IsVoid
        End If

        Playlist.colMediaIDs.Add(MediumID)

        If UpdateGUI Then
            askin.UpdateGUI(False, False, True)
        End If

        Return Playlist.colMediaIDs.Count - 1
    End Function

    Public Function GetPlaylistIndex(ByVal MediumID) As Integer
        If MediumID < 0 Or MediumID >= Media.Count Or Media.Count = 0 Then
            Err.Raise(514, , "Invalid MediumID: " & MediumID.ToString)
            Return IsVoid
        End If

        For i = 0 To Playlist.colMediaIDs.Count - 1
            If Playlist.colMediaIDs(i) = MediumID Then
                Return i
            End If
        Next

        Return IsVoid
    End Function

    Public Sub ClearPlaylist()
        StopPlaying()
        Playlist.colMediaIDs.Clear()
        Playlist.CurMediumID = IsVoid
        Playlist.CurMediumIndex = IsVoid

        askin.UpdateGUI(True, False, False)
    End Sub

    '-------------------------------------------------------------------------------
    '   Subs und Functions für Playlistenformate
    Public Function SavePlaylist(Optional ByVal Filename As String = "") As Boolean
        If Filename = "" Then
            Dim tSFD As New SaveFileDialog
            tSFD.Filter = PlaylistDialogFilter
            tSFD.ShowDialog()

            If tSFD.FileName = "" Then Return False
            Filename = tSFD.FileName
        End If

        Select Case GetFilenameExtension(Filename).ToUpper
            Case "M3U"
                Return Playlist_M3U_Export(Filename)

            Case "PLS"
                Return Playlist_PLS_Export(Filename)

            Case "WPL"
                Return Playlist_WPL_Export(Filename)

            Case "XSPF"
                Return Playlist_XSPF_Export(Filename)

            Case "TXT"
                Return Playlist_TXT_Export(Filename)

            Case Else

        End Select
    End Function

    Public Function LoadPlaylist(Optional ByVal Filename As String = "", Optional ByVal ClearCurrentPlaylist As Boolean = False) As Boolean
        If Filename = "" Then
            Dim tOFD As New OpenFileDialog
            tOFD.Filter = PlaylistDialogFilter
            tOFD.CheckFileExists = True
            tOFD.AddExtension = True
            tOFD.ShowDialog()

            If tOFD.FileName = "" Then Return False
            Filename = tOFD.FileName
        End If

        Dim Result As Boolean = False
        If ClearCurrentPlaylist Then ClearPlaylist()

        Select Case GetFilenameExtension(Filename).ToUpper
            Case "M3U"
                Result = Playlist_M3U_Import(Filename)

            Case "PLS"
                Result = Playlist_PLS_Import(Filename)

            Case "WPL"
                Result = Playlist_WPL_Import(Filename)

            Case "XSPF"
                Result = Playlist_XSPF_Import(Filename)

            Case "TXT"
                Result = Playlist_TXT_Import(Filename)

            Case Else


        End Select

        If Result Then
            If Playlist.CurMediumID = IsVoid Or ClearCurrentPlaylist Then
                If Playlist.colMediaIDs.Count > 0 Then
                    PlaylistGoTo(1, False, True)
                Else
                    Playlist.CurMediumIndex = IsVoid
                    Playlist.CurMediumID = IsVoid
                End If
            End If

            'Aktuallisieren der Funktionen
            If ClearCurrentPlaylist Then
                UpdateGUI(True, False, False)
            Else
                UpdateGUI(False, False, True)
            End If
        End If

        Return Result
    End Function

    Public Function Playlist_M3U_Import(ByVal Filename As String) As Boolean
        Dim myLine, Caption As String, Res As Integer

        Dim tPath As String = ""
        Caption = ""
        tPath = GetPath(Filename, False)
        Dim s As System.IO.StreamReader = Nothing

        Try
            s = New System.IO.StreamReader(Filename)
            Do
                myLine = s.ReadLine()
                If IsNothing(myLine) Then Exit Do

                If Not myLine.StartsWith("#") And strContains(myLine, "/", CompareMethod.Text) And Not strContains(myLine, "//", CompareMethod.Text) And IO.Path.DirectorySeparatorChar <> "/" Then
                    s.Close()
                    Return False
                End If

                If myLine.StartsWith("#") Then
                    'Liedtitel auslesen
                    Res = InStr(myLine, ",")
                    If Res > 0 Then Caption = Mid(myLine, Res + 1)
                End If

                If (myLine.StartsWith("#") = False) And (Trim(myLine) <> "") Then
                    'Wert auslesen
                    myLine = GetAbsolutFilename(tPath, myLine)
                    Res = -1
                    If Not strContains(myLine, "/", CompareMethod.Text) Or (IO.Path.DirectorySeparatorChar = "/" And Not IsURL(myLine)) Then
                        If System.IO.File.Exists(myLine) Then
                            Res = AddToPlaylist(LoadMedium(myLine))
                        End If
                    Else
                        Res = AddToPlaylist(LoadMedium(myLine))
                    End If

                    If Not (Caption = "") Then
                        If Res >= 0 AndAlso Media(Playlist.colMediaIDs(Res)).Title = "" Then
                            Dim tmpMedium As sMedium = Media(Playlist.colMediaIDs(Res))
                            tmpMedium.Title = Caption
                            Media(Playlist.colMediaIDs(Res)) = tmpMedium
                        End If
                        Caption = ""
                    End If
                End If
            Loop
            s.Close()
            Return True
        Catch ex As Exception
            If s IsNot Nothing Then s.Close()
            Log("Playlist_M3U_Import", Loc("Fehler beim Laden einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_M3U_Export(ByVal Filename As String) As Boolean
        Try
            Dim s As New System.IO.StreamWriter(Filename)
            s.WriteLine("#EXTM3U")

            For i = 0 To Playlist.colMediaIDs.Count - 1
                s.WriteLine("#EXTINF:0," & Media(Playlist.colMediaIDs(i)).GetBestTitle)
                s.WriteLine(Media(Playlist.colMediaIDs(i)).Filename)
                s.WriteLine("")
            Next

            s.Close()
            Return True
        Catch ex As Exception
            Log("Playlist_M3U_Export", Loc("Fehler beim Speichern einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_PLS_Import(ByVal Filename As String) As Boolean
        Dim tLength As Integer, myLine, tPath As String
        Dim Caption As String = ""
        Dim LastIndex As Integer = -1 ' Playlist index of the last File line, -1 when its file was not added

        tPath = GetPath(Filename, False)

        Try
            Dim s As New System.IO.StreamReader(Filename)
            Do
                myLine = s.ReadLine()
                If IsNothing(myLine) Then Exit Do

                If myLine.StartsWith("File") Then
                    myLine = Mid(myLine, InStr(myLine, "=") + 1)
                    myLine = GetAbsolutFilename(tPath, myLine)
                    LastIndex = -1

                    If Not strContains(myLine, "/", CompareMethod.Text) Or (IO.Path.DirectorySeparatorChar = "/" And Not IsURL(myLine)) Then
                        If System.IO.File.Exists(myLine) Then
                            LastIndex = AddToPlaylist(LoadMedium(myLine))
                        End If
                    Else
                        LastIndex = AddToPlaylist(LoadMedium(myLine))
                    End If
                End If

                If myLine.StartsWith("Length") Then
                    tLength = Val(Mid(myLine, InStr(myLine, "=") + 1))
                    If tLength > 0 And LastIndex >= 0 Then
                        Dim tmpMedium As sMedium = Media(Playlist.colMediaIDs(Playlist.colMediaIDs.Count - 1))
                        If tmpMedium.PlayLen = -1 Then
                            tmpMedium.PlayLen = tLength
                            Media(Playlist.colMediaIDs(Playlist.colMediaIDs.Count - 1)) = tmpMedium
                        End If
                    End If
                End If

                If myLine.StartsWith("Title") Then
                    Caption = Mid(myLine, InStr(myLine, "=") + 1)

                    If Not (Caption = "") And LastIndex >= 0 Then
                        Dim tmpMedium As sMedium = Media(Playlist.colMediaIDs(Playlist.colMediaIDs.Count - 1))
                        If tmpMedium.Title = "" Then
                            tmpMedium.Title = Caption
                            Media(Playlist.colMediaIDs(Playlist.colMediaIDs.Count - 1)) = tmpMedium
                        End If
                    End If
                End If
            Loop
            s.Close()

            Return True
        Catch ex As Exception
            Log("Playlist_PLS_Import", Loc("Fehler beim Laden einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_PLS_Export(ByVal Filename As String) As Boolean
        Try
            Dim s As New System.IO.StreamWriter(Filename)
            s.WriteLine("[playlist]")
            s.WriteLine("NumberOfEntries=" & Playlist.colMediaIDs.Count.ToString)
            s.WriteLine("")

            For i = 0 To Playlist.colMediaIDs.Count - 1
                s.WriteLine("File" & (i + 1).ToString & "=" & Media(Playlist.colMediaIDs(i)).Filename)
                s.WriteLine("Title" & (i + 1).ToString & "=" & Media(Playlist.colMediaIDs(i)).GetBestTitle)
                s.WriteLine("Length" & (i + 1).ToString & "=" & CInt(Media(Playlist.colMediaIDs(i)).PlayLen).ToString)
                s.WriteLine("")
            Next
            s.Write("Version=2")
            s.Close()
            Return True
        Catch ex As Exception
            Log("Playlist_PLS_Export", Loc("Fehler beim Speichern einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_WPL_Import(ByVal Filename As String) As Boolean
        Try
            Dim tNodeName As String
            Dim FilePath As String = GetPath(Filename, False)

            Dim xmlRead As Xml.XmlReader = Xml.XmlReader.Create(Filename)
            Do While xmlRead.Read()
                If xmlRead.NodeType = Xml.XmlNodeType.Element Then
                    tNodeName = xmlRead.Name.ToLower
                    If xmlRead.HasAttributes And tNodeName = "media" Then
                        xmlRead.MoveToFirstAttribute()

                        Do
                            If xmlRead.Name.ToLower = "src" Then
                                Dim tmpFilename As String = GetAbsolutFilename(FilePath, xmlRead.Value)
                                If Not strContains(tmpFilename, "/", CompareMethod.Text) Or (IO.Path.DirectorySeparatorChar = "/" And Not IsURL(tmpFilename)) Then
                                    If System.IO.File.Exists(tmpFilename) Then
                                        AddToPlaylist(LoadMedium(tmpFilename))
                                    End If
                                Else
                                    AddToPlaylist(LoadMedium(tmpFilename))
                                End If

                            End If
                        Loop While xmlRead.MoveToNextAttribute

                    End If
                End If
            Loop
            xmlRead.Close()
            Return True

        Catch ex As Exception
            Log("Playlist_WPL_Import", Loc("Fehler beim Laden einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_WPL_Export(ByVal Filename As String) As Boolean
        Try
            Dim xmlSettings As New Xml.XmlWriterSettings
            xmlSettings.Indent = True
            Dim xmlWrite As Xml.XmlWriter = Xml.XmlWriter.Create(Filename, xmlSettings)

            xmlWrite.WriteStartDocument()
            xmlWrite.WriteStartElement("smil")
                xmlWrite.WriteStartElement("head")

                    xmlWrite.WriteStartElement("meta")
                        xmlWrite.WriteAttributeString("name", "Generator")
                        xmlWrite.WriteAttributeString("content", Application.ProductName)
                    xmlWrite.WriteEndElement()

                    xmlWrite.WriteStartElement("meta")
                        xmlWrite.WriteAttributeString("name", "ItemCount")
                        xmlWrite.WriteAttributeString("content", Playlist.colMediaIDs.Count.ToString)
                    xmlWrite.WriteEndElement()

                    xmlWrite.WriteStartElement("title")
                        xmlWrite.WriteValue(GetFileTitle(Filename))
                    xmlWrite.WriteEndElement()

                xmlWrite.WriteEndElement()
                xmlWrite.WriteStartElement("body")
                    xmlWrite.WriteStartElement("seq")

                        For Each Medium In Playlist.colMediaIDs
                            xmlWrite.WriteStartElement("media")
                            xmlWrite.WriteAttributeString("src", Media(Medium).Filename)
                            xmlWrite.WriteEndElement()
                        Next

                    xmlWrite.WriteEndElement()
                xmlWrite.WriteEndElement()
            xmlWrite.WriteEndElement()
            xmlWrite.WriteEndDocument()
            xmlWrite.Close()

            Return True
        Catch ex As Exception
            Log("Playlist_WPL_Export", Loc("Fehler beim Speichern einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_XSPF_Import(ByVal Filename As String) As Boolean
        Dim xmlRead As Xml.XmlReader = Nothing
        Try
            Dim tNodeName, tLocation, tTitle, tPath As String, tRes As Integer
            tNodeName = ""
            tTitle = ""
            tPath = GetPath(Filename, False)

            xmlRead = Xml.XmlReader.Create(Filename)
            Do While xmlRead.Read()
                If xmlRead.NodeType = Xml.XmlNodeType.Element Then tNodeName = xmlRead.Name.ToLower

                If xmlRead.NodeType = Xml.XmlNodeType.Text And tNodeName = "location" Then
                    'Wert auslesen
                    tLocation = xmlRead.Value
                    If tLocation.ToLower.StartsWith("file:///") Then
                        'Windows Kodierte Adresse konvertieren
                        ' Where "/" is the separator, the path keeps its leading "/".
                        tLocation = Mid(tLocation, If(IO.Path.DirectorySeparatorChar = "/", 8, 9))
                        tLocation = Replace(tLocation, "/", IO.Path.DirectorySeparatorChar)
                        tLocation = Replace(tLocation, "%20", " ")
                    End If

                    tLocation = GetAbsolutFilename(tPath, tLocation)
                    tRes = -1
                    If Not strContains(tLocation, "/", CompareMethod.Text) Or (IO.Path.DirectorySeparatorChar = "/" And Not IsURL(tLocation)) Then
                        If System.IO.File.Exists(tLocation) Then
                            tRes = AddToPlaylist(LoadMedium(tLocation))
                        End If
                    Else
                        tRes = AddToPlaylist(LoadMedium(tLocation))
                    End If

                    If Not (tTitle = "") Then
                        If tRes >= 0 AndAlso Media(Playlist.colMediaIDs(tRes)).Title = "" Then
                            Dim tmpMedium As sMedium = Media(Playlist.colMediaIDs(tRes))
                            tmpMedium.Title = tTitle
                            Media(Playlist.colMediaIDs(tRes)) = tmpMedium
                        End If
                        tTitle = ""
                    End If
                End If

                If xmlRead.NodeType = Xml.XmlNodeType.Text And tNodeName = "title" Then
                    'Titel auslesen
                    tTitle = xmlRead.Value
                End If
            Loop
            xmlRead.Close()
            Return True

        Catch ex As Exception
            If xmlRead IsNot Nothing Then xmlRead.Close()
            Log("Playlist_XSPF_Import", Loc("Fehler beim Laden einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_XSPF_Export(ByVal Filename As String) As Boolean
        Try
            Dim xmlSettings As New Xml.XmlWriterSettings
            xmlSettings.Indent = True
            Dim xmlWrite As Xml.XmlWriter = Xml.XmlWriter.Create(Filename, xmlSettings)

            Dim tLocation As String
            xmlWrite.WriteStartDocument()
            xmlWrite.WriteStartElement("playlist", "http://xspf.org/ns/0/")
            xmlWrite.WriteAttributeString("version", "1")
            xmlWrite.WriteAttributeString("xmlns", "http://xspf.org/ns/0/")
            xmlWrite.WriteStartElement("trackList")

            For Each Medium In Playlist.colMediaIDs
                xmlWrite.WriteStartElement("track")

                xmlWrite.WriteStartElement("title")
                xmlWrite.WriteValue(Media(Medium).GetBestTitle)
                xmlWrite.WriteEndElement()

                xmlWrite.WriteStartElement("location")
                tLocation = Media(Medium).Filename
                If Not IsURL(Media(Medium).Filename) Then
                    'Dateiadresse windowsischer Ordnerstruktur in eine UNIX-Ähnliche umwandeln
                    tLocation = Replace(tLocation, "\", "/")
                    tLocation = Replace(tLocation, " ", "%20")
                    tLocation = "file:///" & If(IO.Path.DirectorySeparatorChar = "/", Mid(tLocation, 2), tLocation)
                End If
                xmlWrite.WriteValue(tLocation)

                xmlWrite.WriteEndElement()
                xmlWrite.WriteEndElement()
            Next

            xmlWrite.WriteEndElement()
            xmlWrite.WriteEndElement()
            xmlWrite.WriteEndDocument()
            xmlWrite.Close()

            Return True
        Catch ex As Exception
            Log("Playlist_XSPF_Export", Loc("Fehler beim Speichern einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_TXT_Import(ByVal Filename As String) As Boolean
        Dim myLine As String, tPath As String
        tPath = GetPath(Filename, False)

        Try
            Dim s As New System.IO.StreamReader(Filename)
            Do
                myLine = s.ReadLine()
                If IsNothing(myLine) Then Exit Do
                myLine = GetAbsolutFilename(tPath, myLine)

                If Not strContains(myLine, "/", CompareMethod.Text) Or (IO.Path.DirectorySeparatorChar = "/" And Not IsURL(myLine)) Then
                    If System.IO.File.Exists(myLine) Then
                        AddToPlaylist(LoadMedium(myLine))
                    End If
                Else
                    AddToPlaylist(LoadMedium(myLine))
                End If
            Loop
            s.Close()
            Return True

        Catch ex As Exception
            Log("Playlist_TXT_Import", Loc("Fehler beim Laden einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

    Public Function Playlist_TXT_Export(ByVal Filename As String) As Boolean
        Try
            Dim s As New System.IO.StreamWriter(Filename)

            For i = 0 To Playlist.colMediaIDs.Count - 1
                s.WriteLine(Media(Playlist.colMediaIDs(i)).Filename)
            Next

            s.Close()
            Return True
        Catch ex As Exception
            Log("Playlist_TXT_Export", Loc("Fehler beim Speichern einer Playliste: ") & Filename, True)
            Return False
        End Try
    End Function

#End Region


    'In dieser Zeitroutine werden in fest definierten Zeitintervallen Prozeduren 
    'aufgerufen. So werden beispielsweise Ereignisse von Media, wie das Ende des 
    'Streams interpretiert.
    Private Sub MainTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainTimer.Tick
        Dim UpdateRequired As Boolean = False

        If LockMainTimer Then
            Log("Maintenance", Loc("Warnung: Zugriffversuch auf gesperrte Hauptkontrollprozedur."))
            Exit Sub
        End If

        LockMainTimer = True

        'FMOD:ENDEN eines Titels kontrollieren, bzw. Meldung weiterleiten
        If Playlist.IsForwarding Then
            Dim tForceNext As Boolean = False
            Dim tCheckEnd As Boolean = True

            'Bei akuten Netstreams kann nicht anhand der Spieldauer die Weiterschaltung
            'zum nächsten Lied eingeleitet werden, da diese unbekannt ist. Netstreams 
            'werden entweder endlos gespielt oder enden aufgrund eines Fehlers
            If Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream Then
                Dim tOpenState As FMOD.OPENSTATE
                Dim tPercentBuffered As UInt32 = 0
                Dim tStarving As Boolean


                Media(Playlist.CurMediumID).FModSound.getOpenState(tOpenState, tPercentBuffered, tStarving)
                If tOpenState = FMOD.OPENSTATE.ERROR Then
                    Log("Maintenance", Loc("Fehlerhafte Verbindung zum Stream"))
                    ShowNotify(Loc("Fehlerhafte Verbindung zum Stream."))
                    tForceNext = True
                ElseIf tStarving Then
                    ShowNotify(Loc("Verbindung zum Stream verloren."))
                    StopPlaying()
                    tCheckEnd = False
                ElseIf Not (Media(Playlist.CurMediumID).IsPlayLenTested And Media(Playlist.CurMediumID).HasPlayLen) Then
                    tCheckEnd = False
                End If
            End If

            If tForceNext OrElse (tCheckEnd AndAlso (GetPlayPos() = GetMediumPlayLen(Playlist.CurMediumID) Or _
                    ((IntroMode) And (GetPlayPos > IntroModeDuration)))) Then

                If RepeatMedium Then
                    PlayMedium(Playlist.CurMediumID)

                ElseIf RandomMode Then
                    'Eine zufällige Playlistposition wählen, die nicht der aktuellen entspricht.

                    If Playlist.colMediaIDs.Count = 1 Then
                        PlayMedium_ByPlaylistPosition(1)
                    Else
                        Dim tNextItemIndex As Integer

                        Do
                            tNextItemIndex = Rnd.Next(0, Playlist.colMediaIDs.Count)
                        Loop While tNextItemIndex = Playlist.CurMediumIndex

                        PlayMedium_ByPlaylistPosition(tNextItemIndex + 1)
                    End If

                Else
                    If Playlist.CurMediumIndex < Playlist.colMediaIDs.Count - 1 Or RepeatPlaylist Then
                        'Titel nicht loopen; nicht randomisieren -> einfach abspielen.

                        Playlist.CurMediumIndex += 1
                        If Playlist.CurMediumIndex = (Playlist.colMediaIDs.Count) Then
                            Playlist.CurMediumIndex = 0
                        End If
                        Playlist.CurMediumID = Playlist.colMediaIDs(Playlist.CurMediumIndex)
                        PlayMedium(Playlist.CurMediumID)

                        UpdateRequired = True
                    Else
                        'Ende der Playliste erreicht
                        StopPlaying()
                    End If
                End If
            End If
        End If

        CheckGlobalKeys()

        GlobalTicks += 1
        LockMainTimer = False


        'GUI aktuallisieren
        Call UpdateGUI(UpdateRequired, True, False)
    End Sub

    'Auf angeschlossene portable Datenträger überprüfen
    Public Sub PortablesDetection()
        Static PortablesUpdate As Boolean = False
        Static GUIReady As Boolean = False

        Dim DriveFound As Boolean = False
        Dim NewDrive As Boolean = False

        If PortablesUpdate Then Exit Sub

        'Entfernte Laufwerke abmelden
        Do
            For Each Portable In Portables
                DriveFound = False
                For Each CurDrive In IO.DriveInfo.GetDrives()
                    If CurDrive.Name.ToUpper = Portable.Drive.ToUpper Then
                        DriveFound = True
                        Exit For
                    End If
                Next

                If DriveFound = False Then
                    ShowNotify(Portable.Name & " " & Loc("entfernt."))
                    Portables.Remove(Portable)
                    NewDrive = True
                    Continue Do
                End If
            Next
            Exit Do
        Loop

        'Neu angeschlossene Laufwerke registrieren
        For Each CurDrive In IO.DriveInfo.GetDrives()
            If CurDrive.DriveType = IO.DriveType.Removable Then
                DriveFound = False

                'Kontrollieren, ob das Laufwerk bekannt ist
                For Each Portable In Portables
                    If Portable.Drive.ToUpper = CurDrive.Name.ToUpper Then
                        DriveFound = True
                        Exit For
                    End If
                Next

                If DriveFound = False Then
                    PortablesUpdate = True
                    Dim tPortable As New sPortable
                    tPortable.Drive = CurDrive.Name

                    If My.Computer.FileSystem.FileExists(IO.Path.Combine(CurDrive.Name, PortableSettingsFilename)) = False Then
                        'Portablen Datenträger bisher unbekannt, nachfragen ob Deteckt werden soll
                        tPortable.Name = CurDrive.VolumeLabel
                        If MsgBox(Loc("Soll der folgende portable Datenträger von Audia verwaltet werden?") & vbCr & vbCr & CurDrive.Name & vbCr & "(" & CurDrive.VolumeLabel & ")", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Loc("Portabler Datenträger entdeckt")) = MsgBoxResult.Yes Then
                            'Einverstanden -> Verwaltung aktivieren
                            tPortable.Enabled = True
                            NewDrive = True
                        Else
                            tPortable.Enabled = False
                        End If

                        SetPortableSettings(IO.Path.Combine(CurDrive.Name, PortableSettingsFilename), tPortable.Name, tPortable.Enabled)
                    Else
                        'Portablen Datenträger kennen -> Einstellungen auslesen
                        GetPortableSettings(IO.Path.Combine(CurDrive.Name, PortableSettingsFilename), tPortable.Name, tPortable.Enabled)
                        NewDrive = True
                        If GUIReady Then ShowNotify(tPortable.Name & " " & Loc("angeschlossen."))
                    End If

                    tPortable.Use = tPortable.Enabled

                    Portables.Add(tPortable)
                    PortablesUpdate = False
                End If
            End If
        Next

        'Menü auflisten, wenn ein neuen Laufwerk gefunden wurde
        If NewDrive Then
            Dim ItemCollected As Boolean = False

            For i As Integer = frmMenu.menMenuPortables.DropDownItems.Count - 1 To 0 Step -1
                If Not (frmMenu.menMenuPortables.DropDownItems(i).Tag = "") Then
                    frmMenu.menMenuPortables.DropDownItems.Remove(frmMenu.menMenuPortables.DropDownItems(i))
                End If
            Next

            For i As Integer = 0 To Portables.Count - 1
                Dim tNewItem As New ToolStripMenuItem
                tNewItem.Text = Portables(i).Name
                tNewItem.Tag = i.ToString
                tNewItem.Checked = Portables(i).Use

                frmMenu.menMenuPortables.DropDownItems.Insert(0, tNewItem)
                AddHandler tNewItem.Click, AddressOf askin.menUsePortable_Click

                ItemCollected = True
            Next

            frmMenu.menMenuPortables.Enabled = ItemCollected
        End If

        GUIReady = True
    End Sub

    Public Function GetPortableSettings(ByVal PortableSettingsFile As String, ByRef PortableName As String, ByRef PortableEnabled As Boolean) As Boolean
        'Auslesen der Einstellungen; gibt true zurück wenn erfolgreich
        Try
            Dim myLine As String, s As New System.IO.StreamReader(PortableSettingsFile)

            Do
                myLine = s.ReadLine()
                If IsNothing(myLine) Then Exit Do

                If myLine.ToLower.StartsWith("portablename=") Then
                    PortableName = Mid(myLine, 14)
                End If

                If myLine.ToLower.StartsWith("portableenabled=") Then
                    PortableEnabled = Mid(myLine, 17)
                End If
            Loop
            s.Close()
            Return True

        Catch ex As Exception
            Log("GetPortableSettings()", Loc("Fehler beim Auslesen der Einstellungen eines portablen Datenträgers: ") & PortableSettingsFile, True)
            Return False
        End Try
    End Function

    Public Function SetPortableSettings(ByVal PortableSettingsFile As String, ByRef PortableName As String, ByRef PortableEnabled As Boolean) As Boolean
        'Speichern der Einstellungen; gibt true zurück wenn erfolgreich
        Try
            Dim s As New System.IO.StreamWriter(PortableSettingsFile)
            s.WriteLine("' Audia Portable Settings File")
            s.WriteLine("' Please do not remove nor edit this file!")

            s.WriteLine("PortableName=" & PortableName)
            s.WriteLine("PortableEnabled=" & PortableEnabled.ToString)
            s.Close()

            Return True

        Catch ex As Exception
            Log("SetPortableSettings()", Loc("Fehler beim Speichern der Einstellungen eines portablen Datenträgers: ") & PortableSettingsFile, True)
            Return False
        End Try
    End Function

#Region " Erweiterte Funkionen und Prozeduren "
    Public Sub PlaylistForward()
        If Playlist.CurMediumID = IsVoid Then Exit Sub
        Dim tPlaylistIndex As Integer = Playlist.CurMediumIndex
        tPlaylistIndex += 1
        If tPlaylistIndex > Playlist.colMediaIDs.Count - 1 Then tPlaylistIndex = 0

        PlaylistGoTo(tPlaylistIndex + 1)
    End Sub

    Public Sub PlaylistBack()
        If Playlist.CurMediumID = IsVoid Then Exit Sub
        Dim tPlaylistIndex As Integer = Playlist.CurMediumIndex
        tPlaylistIndex -= 1
        If tPlaylistIndex < 0 Then tPlaylistIndex = Playlist.colMediaIDs.Count - 1

        PlaylistGoTo(tPlaylistIndex + 1)
    End Sub

    Public Sub PlaylistGoTo(ByVal PlaylistPosition As Integer, Optional ByVal ForcePlay As Boolean = False, Optional ByVal ForceDontPlay As Boolean = False)
        If PlaylistPosition < 1 Or PlaylistPosition > Playlist.colMediaIDs.Count Then
            Err.Raise(514, , "Invalid command / invalid value, Sub PlaylistGoTo()")
        End If

        If ForceDontPlay Or (Not ForcePlay And Not IsPlaying()) Then
            Playlist.CurMediumIndex = PlaylistPosition - 1
            Playlist.CurMediumID = Playlist.colMediaIDs(Playlist.CurMediumIndex)
        Else
            PlayMedium_ByPlaylistPosition(PlaylistPosition)
        End If
    End Sub

    Public Sub RemoveFromPlaylist_ByPosition(ByVal PlaylistPosition As Integer, Optional ByVal DontUpdate As Boolean = False)
        If Playlist.CurMediumID = IsVoid Or PlaylistPosition < 1 Or PlaylistPosition > Playlist.colMediaIDs.Count Then
            Err.Raise(514, , "Invalid command / invalid value, Sub RemoveFromPlaylist")
        End If
        Dim PlayCur As Boolean = False

        If Playlist.CurMediumIndex = (PlaylistPosition - 1) Then
            PlayCur = True
        End If
        Dim tIsPlaying As Boolean = IsPlaying()

        If tIsPlaying And PlayCur Then StopPlaying()

        Playlist.colMediaIDs.RemoveAt(PlaylistPosition - 1)
        If Playlist.CurMediumIndex > (PlaylistPosition - 1) Or Playlist.CurMediumIndex > (Playlist.colMediaIDs.Count - 1) Then
            Playlist.CurMediumIndex -= 1
        End If

        If Playlist.colMediaIDs.Count = 0 Then
            Playlist.CurMediumIndex = IsVoid
            Playlist.CurMediumID = IsVoid
        Else
            Playlist.CurMediumID = Playlist.colMediaIDs(Playlist.CurMediumIndex)
        End If

        If tIsPlaying Then
            If Not (Playlist.CurMediumIndex = IsVoid) And (Playlist.colMediaIDs.Count > PlaylistPosition - 1) And PlayCur Then
                PlayMedium_ByPlaylistPosition(Playlist.CurMediumIndex + 1)
            Else
                Playlist.IsForwarding = False
            End If
        End If

        If Not DontUpdate Then
            UpdateGUI(True, False, False)
        End If
    End Sub

    'Ließt die aktuelle Position des laufenden Mediums aus.
    Public Function GetPlayPos() As Single
        If Playlist.CurMediumID = IsVoid Then Return -1

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                Return afi.GetSoundPlayPos()

            Case eMediumTypes.eVideo
                'In Arbeit
                Return -1

            Case Else
                Return -1
        End Select
    End Function

    'Setzt die aktuelle Position für das laufende Medium.
    Public Function SetPlayPos(ByVal Position As Single) As Single
        If Playlist.CurMediumID = IsVoid Then Return -1

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                Return afi.SetSoundPlayPos(Position)

            Case eMediumTypes.eVideo
                'In Arbeit
                Return -1

            Case Else
                Return -1
        End Select
    End Function

    Public Function StepBack() As Boolean
        If Playlist.CurMediumID = IsVoid Then Return False
        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)

        If tCurMedium.MediumType = eMediumTypes.eNetstream Then Return False

        Dim CurPos As Single = GetPlayPos()
        If CurPos = -1 Then Return False

        Dim CurLen As Single = GetMediumPlayLen(Playlist.CurMediumID)

        If CurLen = -1 Or CurLen = 0 Then Return False

        CurPos -= PosStep
        If CurPos < 0 Then CurPos = 0

        Return Not (SetPlayPos(CurPos) = False)
    End Function

    Public Function StepForward() As Boolean
        If Playlist.CurMediumID = IsVoid Then Return False
        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)

        If tCurMedium.MediumType = eMediumTypes.eNetstream Then Return False

        Dim CurPos As Single = GetPlayPos()
        If CurPos = -1 Then Return False

        Dim CurLen As Single = GetMediumPlayLen(Playlist.CurMediumID)

        If CurLen = -1 Or CurLen = 0 Then Return False

        CurPos += PosStep
        If CurPos > CurLen Then CurPos = CurLen

        Return Not (SetPlayPos(CurPos) = False)
    End Function

    Public Function GetMediumPlayLen(ByVal MediumID As Integer) As Single
        If MediumID < 0 Or MediumID >= Media.Count Or Media.Count = 0 Then
            Err.Raise(514, , "Invalid MediumID: " & MediumID.ToString)
        Else
            Dim tCurMedium As sMedium = Media(MediumID)
            Select Case tCurMedium.MediumType
                Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                    Return afi.GetSoundPlayLen(MediumID)

                Case eMediumTypes.eVideo
                    'In Arbeit
                    Return -1

                Case Else
                    Return -1
            End Select
        End If
    End Function

    Public Function GetPlayLen() As Single
        If Playlist.CurMediumID = IsVoid Then Return -1

        Return GetMediumPlayLen(Playlist.CurMediumID)
    End Function

    'Pausiert das laufende Medium; Wurde es pausiert, wird es fortgesetzt.
    Public Sub PausePlaying()
        If Playlist.CurMediumID = IsVoid Then Exit Sub

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                afi.PauseSound(True)

            Case eMediumTypes.eVideo
            'In Arbeit

            Case eMediumTypes.eUndefined

        End Select
    End Sub

    'Ist das aktuelle Medium anghalten?
    Public Function IsPaused() As Boolean
        If Playlist.CurMediumID = IsVoid Then Return False

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                Return afi.IsSoundPaused()

            Case eMediumTypes.eVideo
            'In Arbeit
                Return False

            Case Else
                Return False
        End Select
    End Function

    'Gibt true zurück, wenn das gerade aktive Medium spielt.
    Public Function IsPlaying() As Boolean
        If Playlist.CurMediumID = IsVoid Then Exit Function

        Dim tCurMedium As sMedium = Media(Playlist.CurMediumID)
        Select Case tCurMedium.MediumType
            Case eMediumTypes.eSoundfile, eMediumTypes.eNetstream
                Return afi.IsSoundPlaying()

            Case eMediumTypes.eVideo
            'In Arbeit
                Return False

            Case Else
                Return False
        End Select
    End Function

    'Gibt an, ob ein Lied wirklich abgespielt wird: IsPlaying = true und IsPaused = false
    Public Function IsReallyPlaying() As Boolean
        Return IsPlaying() Xor IsPaused()
    End Function

    Public Function IsMediaFile(ByVal Filename As String) As Boolean
        If IsInStringList(SoundFilenameExtensions, GetFilenameExtension(Filename), StandardSeparator, CompareMethod.Text) Then Return True
        Return False
    End Function

    'Auslesen der Einstellungen; gibt true zurück wenn erfolgreich
    Public Function LoadSettings() As Boolean
        Try
            Dim myLine As String, s As New System.IO.StreamReader(AppPath & "\" & SettingsFile)
            Dim tParameter As String, tResult As String

            Do
                myLine = s.ReadLine()
                If IsNothing(myLine) Then Exit Do
                myLine = Trim(myLine)
                If (myLine.StartsWith("'") Or myLine.StartsWith("[") Or myLine = "") Then Continue Do

                Dim tEqualPos As Integer = InStr(myLine, "=")

                If tEqualPos > 0 Then
                    
                    tParameter = Left(myLine, tEqualPos - 1).ToUpper
                    tResult = Mid(myLine, tEqualPos + 1)
                    Try
                        Select Case tParameter
                            Case "USERVOLUME"
                                If Val(tResult) >= 0 And Val(tResult) <= 100 Then
                                    UserVolume = Val(tResult)
                                End If

                            Case "XPOS"
                                If Val(tResult) < 0 Then tResult = "0"
                                If Val(tResult) > Screen.PrimaryScreen.Bounds.Width Then tResult = Screen.PrimaryScreen.Bounds.Width.ToString
                                frmAudiaStartupLocation.X = Val(tResult)

                            Case "YPOS"
                                If Val(tResult) < 0 Then tResult = "0"
                                If Val(tResult) > (Screen.PrimaryScreen.Bounds.Height - 1) Then tResult = (Screen.PrimaryScreen.Bounds.Height - 1).ToString
                                frmAudiaStartupLocation.Y = Val(tResult)

                            Case "DEFAULTQUICKPLAYURL"
                                DefaultQuickplayURL = tResult

                            Case "REPEATPLAYLIST"
                                RepeatPlaylist = CBool(tResult)
                                
                            Case "SKINNAME"
                                If IO.Directory.Exists(AppPath & "\skins\" & tResult) Then
                                    askin.Skinname = tResult
                                End If

                            Case "CURPLAYLISTINDEX"
                                If Not _
                                    (Val(tResult) = -1 Or Val(tResult) < 0 Or _
                                        Val(tResult) > (Playlist.colMediaIDs.Count - 1) Or _
                                            Playlist.colMediaIDs.Count = 0) Then
                                    Playlist.CurMediumIndex = Val(tResult)
                                    Playlist.CurMediumID = Playlist.colMediaIDs(Playlist.CurMediumIndex)
                                End If

                            Case "ENABLECONSOLE"
                                EnableConsole = CBool(tResult)
                                frmMenu.menConsole.Visible = EnableConsole

                            Case "WINDOWOPACITY"
                                WindowOpacity = Val(tResult)

                            Case "TOPMOST"
                                AlwaysTopMost = CBool(tResult)

                            Case "LANGUAGE"
                                Language = tResult

                            Case "ALLOWAPPUPDATECHECK"
                                AllowAppUpdateCheck = CBool(tResult)

                            Case ""
                                Log("LoadSettings", Loc("Fehler: Fehlerhafte Zeile beim Auslesen der Programmeinstellungen.") & " (" & myLine & ")", True)

                            Case Else
                                Log("LoadSettings", Loc("Warnung: Unbekannte Bezeichnung einer Programmeinstellung.") & " (" & tParameter & ")")

                        End Select
                    Catch ex As Exception
                        Log("LoadSettings", Loc("Fehler: Eine Programmeinstellung konnte nicht korrekt ausgelesen werden.") & " (" & tParameter & ")", True)
                    End Try
                End If
            Loop

            s.Close()
            Return True
        Catch ex As Exception
            Log("LoadSettings", Loc("Fehler: Programmeinstellungen konnten nicht korrekt geladen werden.") & " (settings.ini)", True)
            MsgBox(Loc("Fehler: Die Programmeinstellungen konnten nicht korrekt ausgelesen werden. Möglicherweise wurden Einstellungen nicht (richtig) geladen."), MsgBoxStyle.Exclamation, Loc("Fehler"))
            Return False
        End Try

    End Function

    Public Function SaveSettings() As Boolean
        Try
            Dim s As New System.IO.StreamWriter(AppPath & "\" & SettingsFile)

            s.WriteLine("' Setting file.")
            s.WriteLine("'  ")
            s.WriteLine("' Please do not change any settings!")
            s.WriteLine("' Please do not edit this file!")
            s.WriteLine("'  ")

            s.WriteLine("[Global]")
            s.WriteLine("UserVolume=" & UserVolume.ToString)
            s.WriteLine("XPos=" & My.Forms.frmAudia.Location.X.ToString)
            s.WriteLine("YPos=" & My.Forms.frmAudia.Location.Y.ToString)
            s.WriteLine("DefaultQuickplayURL=" & DefaultQuickplayURL)
            s.WriteLine("Skinname=" & askin.Skinname)
            s.WriteLine("RepeatPlaylist=" & RepeatPlaylist.ToString)

            s.WriteLine("CurPlaylistIndex=" & Playlist.CurMediumIndex.ToString)
            s.WriteLine("EnableConsole=" & EnableConsole.ToString)
            s.WriteLine("WindowOpacity=" & Str(WindowOpacity))
            s.WriteLine("TopMost=" & AlwaysTopMost.ToString)
            s.WriteLine("Language=" & Language)
            s.WriteLine("AllowAppUpdateCheck=" & AllowAppUpdateCheck.ToString)

            s.Close()

            Return True
        Catch ex As Exception
            Log("SaveSettings", Loc("Fehler: Programmeisntellungen konnten nicht korrekt gespeichert werden.") & " (settings.ini)", True)
            MsgBox(Loc("Fehler: Die Programmeinstellungen konnten nicht korrekt ausgelesen werden. Möglicherweise wurden Einstellungen nicht (richtig) geladen."), MsgBoxStyle.Exclamation, Loc("Fehler"))
            Return False
        End Try

    End Function
#End Region

    'Zeigt eine Benachrichtigung an.
    Public Sub ShowNotify(ByVal TitleText As String, Optional ByVal NotifyTime As Single = 5.0F)
        frmNotifier.Notify(TitleText, NotifyTime)
    End Sub

    'Gibt den lokalisierten Text zurück.
    Public Function Loc(ByVal NativeString As String, Optional ByVal ID As Integer = -1) As String
        Return NativeString
    End Function

    'Schreibt eine Meldung in die Logdatei.
    Public Sub Log(Optional ByVal Sender As String = "Global", Optional ByVal LogMessage As String = "", Optional ByVal IsErrorMsg As Boolean = False)
        Dim tPrefix As String = ""
        Dim tFirstEntry As Boolean = False

        If Not LogServiceStarted Then
            Try
                Dim tFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(AppPath & "\" & LogFile)
                If tFileInfo.Length > MaxLogFileSize Then My.Computer.FileSystem.DeleteFile(AppPath & "\" & LogFile)
            Catch ex As Exception
            End Try

            LogServiceStarted = True
            tFirstEntry = True
        End If

        Try
            Dim s As New System.IO.StreamWriter(AppPath & "\" & LogFile, True)
            If IsErrorMsg Then
                tPrefix = "!! "
            Else
                tPrefix = "   "
            End If

            If tFirstEntry Then
                s.WriteLine("")
                s.WriteLine("")
                s.WriteLine("____________________________________________________________________________________")
                s.WriteLine("")
            End If

            Dim tLine As String = tPrefix & FormatDateTime(CDate(Now.Date.ToString), DateFormat.ShortDate) & " " & _
                FormatDateTime(CDate(Now.TimeOfDay.ToString), DateFormat.ShortTime) & ":" & _
                (Now.Second + Now.Millisecond / 1000).ToString & " [" & Sender & "]: " & LogMessage
            s.WriteLine(tLine)
            If EnableConsole Then frmConsole.txtGlobalLog.AppendText(tLine & vbCrLf)
            Debug.Print(tLine)
            s.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LowLevelTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowLevelTimer.Tick
        PortablesDetection()
    End Sub

    Public Function ShowMediumStoragePlace(Optional ByVal MediumID As Integer = IsVoid) As Boolean
        If MediumID = IsVoid Then MediumID = Playlist.CurMediumID
        If MediumID <> IsVoid Then
            Dim tMedium As sMedium = Media(MediumID)
            If IsURL(tMedium.Filename) = False Then
                If IO.Path.DirectorySeparatorChar = "/" Then Process.Start("xdg-open", """" & GetPath(Media(MediumID).Filename, False) & """") Else Process.Start(GetPath(Media(MediumID).Filename, False))
                Threading.Thread.Sleep(350)
                SendKeys.Send(Text.RegularExpressions.Regex.Replace(Media(MediumID).FileTitle, "[+^%~(){}\[\]]", "{$0}")) ' SendKeys' special characters typed as themselves
                Return True
            End If
        End If
        Return False
    End Function

    Public Function SearchLibrary(ByVal SearchString As String) As Integer
        If SearchString = "" Then Return -1
        Dim Founds As Integer = 0

        For i As Integer = 0 To Media.Count - 1
            If strContains(Media(i).FileTitle, SearchString, CompareMethod.Text) Or strContains(Media(i).Title, SearchString, CompareMethod.Text) Or strContains(Media(i).Artist, SearchString, CompareMethod.Text) Then
                AddToPlaylist(i)
                Founds += 1
            End If
        Next
        If Playlist.CurMediumID = IsVoid And Founds > 0 Then PlaylistGoTo(1, False, True)
        UpdateGUI(False, False, True)

        Return Founds
    End Function
#Region " Globale Tasten "
    Public Sub CheckGlobalKeys()
        For i As Integer = 0 To KeyStates.Count - 1
            Dim CurKey As sKeyState = KeyStates(i)

            If GetKeyState(CurKey.KeyCode) = -127 Or GetKeyState(CurKey.KeyCode) = -128 Then
                If (Now - CurKey.TimeWhenPressed).TotalMilliseconds >= 300 Then
                    CurKey.TimeWhenPressed = Now
                    KeyStates(i) = CurKey

                    Select Case CurKey.KeyCode
                        Case System.Windows.Forms.Keys.MediaNextTrack
                            PlaylistForward()

                        Case System.Windows.Forms.Keys.MediaPreviousTrack
                            PlaylistBack()

                        Case System.Windows.Forms.Keys.MediaStop
                            StopPlaying()

                        Case System.Windows.Forms.Keys.MediaPlayPause
                            If Playlist.CurMediumIndex <> IsVoid Then
                                If IsReallyPlaying() Then
                                    PausePlaying()
                                Else
                                    PlayMedium_ByPlaylistPosition(Playlist.CurMediumIndex + 1)
                                End If
                            End If

                    End Select
                End If
            End If
        Next
    End Sub

    Public Sub SetGlobalKeys()
        AddGlobalKey(Keys.MediaNextTrack)
        AddGlobalKey(Keys.MediaPreviousTrack)
        AddGlobalKey(Keys.MediaStop)
        AddGlobalKey(Keys.MediaPlayPause)
    End Sub

    Public Sub AddGlobalKey(ByVal Keycode As Int64)
        Dim tState As sKeyState = Nothing
        tState.KeyCode = Keycode
        tState.TimeWhenPressed = Now
        KeyStates.Add(tState)
    End Sub
#End Region

    Public Sub AddCurToFavorits()
        If Playlist.CurMediumID = IsVoid Then Exit Sub

        Dim Title As String = Trim( _
            InputBox(Loc("Bitte geben sie den gewünschten Titel an." & vbCr & vbCr & Loc("Es muss ein Titel angegeben werden.")), _
                Loc("Titel"), _
                Media(Playlist.CurMediumID).GetBestTitle) _
        )
        If Title = "" Then Exit Sub

        Dim tFav As New sFavorit
        tFav.Title = Title
        tFav.Target = Media(Playlist.CurMediumID).Filename
        Favorits.Add(tFav)
        UpdateFavoritsMenu()
        frmFavorits.Update_lvFavorits(-1)
    End Sub


    Public Sub AppUpdateCheck()
        If Not AllowAppUpdateCheck Then Return
        Dim UpdateCheckWorker As New System.ComponentModel.BackgroundWorker
        AddHandler UpdateCheckWorker.DoWork, AddressOf DownloadAppUpdateInfo

        UpdateCheckWorker.RunWorkerAsync()
    End Sub

    Public Sub DownloadAppUpdateInfo()
        Try
            If My.Computer.FileSystem.FileExists(AppPath & "\updateinfo.tmp") Then My.Computer.FileSystem.DeleteFile(AppPath & "\updateinfo.tmp")
            My.Computer.Network.DownloadFile(AppUpdateURL, AppPath & "\updateinfo.tmp")

            Dim s As System.IO.StreamReader, NewVersion As Integer, NewVersionName As String, DownloadUpdateURL As String

            Try
                s = New System.IO.StreamReader(AppPath & "\updateinfo.tmp")
                NewVersion = Val(s.ReadLine)
                NewVersionName = s.ReadLine
                DownloadUpdateURL = s.ReadLine
                s.Close()
                My.Computer.FileSystem.DeleteFile(AppPath & "\updateinfo.tmp")

                If NewVersion > 0 Then
                    If NewVersion > VersionBuild Then
                        Call Log("Global", Loc("Update-Überprüfung: Es ist ein neues Update verfügbar.") & " (" & Version & " -> " & NewVersionName & ")")
                        If MsgBox(Loc("Es ist ein Update auf eine neue Version verfügbar.") & _
                                    vbCr & vbCr & _
                                    Loc("Ihre Version: ") & Version & vbCr & _
                                    Loc("Verfügbare Version: ") & NewVersionName & vbCr & vbCr & _
                                    Loc("Soll das Update heruntergeladen werden?"), _
                                    MsgBoxStyle.Information Or MsgBoxStyle.YesNo, _
                                    Loc("Update verfügbar")) = MsgBoxResult.Yes _
                        Then
                            Call Log("Global", Loc("Update-Überprüfung: Versuche, Update herunter zu laden.") & " (" & NewVersionName & ")")

                            Dim UpdateDownloadWorker As New System.ComponentModel.BackgroundWorker
                            AddHandler UpdateDownloadWorker.DoWork, AddressOf DownloadAppUpdate
                            RealAppUpdateURL = DownloadUpdateURL

                            UpdateDownloadWorker.RunWorkerAsync()
                        End If
                    Else
                        Call Log("Global", Loc("Update-Überprüfung: Programm ist auf dem neuesten Stand.") & " (" & Version & ")")
                    End If
                End If

            Catch ex As Exception
                Exit Sub
            End Try

        Catch ex As Exception
            'Ignore Error / Unable to download updatecheck file
            Exit Sub
        End Try
    End Sub

    Public Sub DownloadAppUpdate()
        Try
            Dim UpdateFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), NamePos As Integer

            ' The name after the last / or \ keeps the saved file inside the desktop folder.
            NamePos = Math.Max(InStrRev(RealAppUpdateURL, "/"), InStrRev(RealAppUpdateURL, "\"))
            If NamePos = 0 Then Exit Sub

            UpdateFilePath &= "\" & Mid(RealAppUpdateURL, NamePos + 1)
            If My.Computer.FileSystem.FileExists(UpdateFilePath) Then My.Computer.FileSystem.DeleteFile(UpdateFilePath)

            My.Computer.Network.DownloadFile(RealAppUpdateURL, UpdateFilePath)
            MsgBox(Loc("Das Update wurde erfolgreich heruntergeladen und unter folgendem Ziel gespeichert:") & vbCr & vbCr & _
                   UpdateFilePath & vbCr & vbCr & _
                   Loc("Bitte beenden Sie") & " " & Application.ProductName & " " & Loc("und führen Sie das Update aus."), _
                   MsgBoxStyle.Information, _
                   Loc("Update herunter geladen"))

            Call Log("Global", Loc("Update wurde erfolgreich herunter geladen"))

        Catch ex As Exception
            'Ignore Error / Unable to download update file
            Exit Sub
        End Try
    End Sub

End Module
