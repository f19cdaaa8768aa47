<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menQuickplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.menQuickplayURL = New System.Windows.Forms.ToolStripMenuItem()
        Me.menPlayDir = New System.Windows.Forms.ToolStripMenuItem()
        Me.menMenuFavorits = New System.Windows.Forms.ToolStripMenuItem()
        Me.menManageFavorits = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddFavorit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSeparatorFavorits = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.menMenuPlaying = New System.Windows.Forms.ToolStripMenuItem()
        Me.menPlay = New System.Windows.Forms.ToolStripMenuItem()
        Me.menPause = New System.Windows.Forms.ToolStripMenuItem()
        Me.menStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.menStepBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.menStepForward = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menRandomize = New System.Windows.Forms.ToolStripMenuItem()
        Me.menIntromode = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRepeatMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.menMenuVolume = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume0StripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Volume10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menIncreaseVol = New System.Windows.Forms.ToolStripMenuItem()
        Me.menDecreaseVol = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.menMuteToggle = New System.Windows.Forms.ToolStripMenuItem()
        Me.menMenuMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.menShowMediumStoragePlace = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRemoveMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.menMediumProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.menLblSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mentxtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.menMenuVirtualPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.menGotoMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.menShowPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.menBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.menForward = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menClearPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.menLoadPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSavePlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.menRepeatPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.menMenuPortables = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeperatorPortables = New System.Windows.Forms.ToolStripSeparator()
        Me.menCopyPlaylisteToPortable = New System.Windows.Forms.ToolStripMenuItem()
        Me.menOpenPortable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menShowSongtext = New System.Windows.Forms.ToolStripMenuItem()
        Me.menShowArtistInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menBuyMusicOnline = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.menConsole = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSkins = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.menHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.menShowPlayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.FestplatteNachMedienDurchsuchenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menu
        '
        Me.Menu.BackColor = System.Drawing.SystemColors.Control
        Me.Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menQuickplay, Me.menQuickplayURL, Me.menPlayDir, Me.menMenuFavorits, Me.ToolStripSeparator5, Me.menMenuPlaying, Me.menMenuMedium, Me.menMenuVirtualPlaylist, Me.menMenuPortables, Me.ToolStripSeparator1, Me.menShowSongtext, Me.menShowArtistInfo, Me.menBuyMusicOnline, Me.ToolStripSeparator9, Me.menConsole, Me.menSkins, Me.menSettings, Me.menHelp, Me.menInfo, Me.ToolStripSeparator, Me.menShowPlayer, Me.menEnd})
        Me.Menu.Name = "Menu"
        Me.Menu.Size = New System.Drawing.Size(248, 446)
        '
        'menQuickplay
        '
        Me.menQuickplay.Name = "menQuickplay"
        Me.menQuickplay.Size = New System.Drawing.Size(247, 22)
        Me.menQuickplay.Text = "Quickplay..."
        '
        'menQuickplayURL
        '
        Me.menQuickplayURL.Name = "menQuickplayURL"
        Me.menQuickplayURL.Size = New System.Drawing.Size(247, 22)
        Me.menQuickplayURL.Text = "Quickplay URL..."
        '
        'menPlayDir
        '
        Me.menPlayDir.Name = "menPlayDir"
        Me.menPlayDir.Size = New System.Drawing.Size(247, 22)
        Me.menPlayDir.Text = "Ordner wiedergeben..."
        '
        'menMenuFavorits
        '
        Me.menMenuFavorits.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menManageFavorits, Me.menAddFavorit, Me.menSeparatorFavorits})
        Me.menMenuFavorits.Name = "menMenuFavorits"
        Me.menMenuFavorits.Size = New System.Drawing.Size(247, 22)
        Me.menMenuFavorits.Text = "Favoriten"
        '
        'menManageFavorits
        '
        Me.menManageFavorits.Name = "menManageFavorits"
        Me.menManageFavorits.Size = New System.Drawing.Size(233, 22)
        Me.menManageFavorits.Text = "Favoriten verwalten..."
        '
        'menAddFavorit
        '
        Me.menAddFavorit.Name = "menAddFavorit"
        Me.menAddFavorit.Size = New System.Drawing.Size(233, 22)
        Me.menAddFavorit.Text = "Aktuelles Medium hinzufügen"
        '
        'menSeparatorFavorits
        '
        Me.menSeparatorFavorits.Name = "menSeparatorFavorits"
        Me.menSeparatorFavorits.Size = New System.Drawing.Size(230, 6)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(244, 6)
        '
        'menMenuPlaying
        '
        Me.menMenuPlaying.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menPlay, Me.menPause, Me.menStop, Me.menStepBack, Me.menStepForward, Me.ToolStripSeparator3, Me.menRandomize, Me.menIntromode, Me.menRepeatMedium, Me.ToolStripSeparator7, Me.menMenuVolume})
        Me.menMenuPlaying.Name = "menMenuPlaying"
        Me.menMenuPlaying.Size = New System.Drawing.Size(247, 22)
        Me.menMenuPlaying.Text = "Wiedergabe"
        '
        'menPlay
        '
        Me.menPlay.Name = "menPlay"
        Me.menPlay.Size = New System.Drawing.Size(187, 22)
        Me.menPlay.Text = "Abspielen"
        '
        'menPause
        '
        Me.menPause.Name = "menPause"
        Me.menPause.Size = New System.Drawing.Size(187, 22)
        Me.menPause.Text = "Pausieren"
        '
        'menStop
        '
        Me.menStop.Name = "menStop"
        Me.menStop.Size = New System.Drawing.Size(187, 22)
        Me.menStop.Text = "Stoppen"
        '
        'menStepBack
        '
        Me.menStepBack.Name = "menStepBack"
        Me.menStepBack.Size = New System.Drawing.Size(187, 22)
        Me.menStepBack.Text = "Schritt zurück"
        '
        'menStepForward
        '
        Me.menStepForward.Name = "menStepForward"
        Me.menStepForward.Size = New System.Drawing.Size(187, 22)
        Me.menStepForward.Text = "Schritt vorwärts"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(184, 6)
        '
        'menRandomize
        '
        Me.menRandomize.Name = "menRandomize"
        Me.menRandomize.Size = New System.Drawing.Size(187, 22)
        Me.menRandomize.Text = "Zufallswiedergabe"
        '
        'menIntromode
        '
        Me.menIntromode.Name = "menIntromode"
        Me.menIntromode.Size = New System.Drawing.Size(187, 22)
        Me.menIntromode.Text = "Intromodus"
        '
        'menRepeatMedium
        '
        Me.menRepeatMedium.Name = "menRepeatMedium"
        Me.menRepeatMedium.Size = New System.Drawing.Size(187, 22)
        Me.menRepeatMedium.Text = "Medium wiederholen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(184, 6)
        '
        'menMenuVolume
        '
        Me.menMenuVolume.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Volume0StripMenuItem, Me.Volume1ToolStripMenuItem, Me.Volume2ToolStripMenuItem, Me.Volume3ToolStripMenuItem, Me.Volume4ToolStripMenuItem, Me.Volume5ToolStripMenuItem, Me.Volume6ToolStripMenuItem, Me.Volume7ToolStripMenuItem, Me.Volume8ToolStripMenuItem, Me.Volume9ToolStripMenuItem, Me.Volume10ToolStripMenuItem, Me.ToolStripSeparator4, Me.menIncreaseVol, Me.menDecreaseVol, Me.ToolStripSeparator10, Me.menMuteToggle})
        Me.menMenuVolume.Name = "menMenuVolume"
        Me.menMenuVolume.Size = New System.Drawing.Size(187, 22)
        Me.menMenuVolume.Text = "Lautstärke"
        '
        'Volume0StripMenuItem
        '
        Me.Volume0StripMenuItem.Name = "Volume0StripMenuItem"
        Me.Volume0StripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume0StripMenuItem.Text = "0 %"
        '
        'Volume1ToolStripMenuItem
        '
        Me.Volume1ToolStripMenuItem.Name = "Volume1ToolStripMenuItem"
        Me.Volume1ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume1ToolStripMenuItem.Text = "10 %"
        '
        'Volume2ToolStripMenuItem
        '
        Me.Volume2ToolStripMenuItem.Name = "Volume2ToolStripMenuItem"
        Me.Volume2ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume2ToolStripMenuItem.Text = "20 %"
        '
        'Volume3ToolStripMenuItem
        '
        Me.Volume3ToolStripMenuItem.Name = "Volume3ToolStripMenuItem"
        Me.Volume3ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume3ToolStripMenuItem.Text = "30 %"
        '
        'Volume4ToolStripMenuItem
        '
        Me.Volume4ToolStripMenuItem.Name = "Volume4ToolStripMenuItem"
        Me.Volume4ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume4ToolStripMenuItem.Text = "40 %"
        '
        'Volume5ToolStripMenuItem
        '
        Me.Volume5ToolStripMenuItem.Name = "Volume5ToolStripMenuItem"
        Me.Volume5ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume5ToolStripMenuItem.Text = "50 %"
        '
        'Volume6ToolStripMenuItem
        '
        Me.Volume6ToolStripMenuItem.Name = "Volume6ToolStripMenuItem"
        Me.Volume6ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume6ToolStripMenuItem.Text = "60 %"
        '
        'Volume7ToolStripMenuItem
        '
        Me.Volume7ToolStripMenuItem.Name = "Volume7ToolStripMenuItem"
        Me.Volume7ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume7ToolStripMenuItem.Text = "70 %"
        '
        'Volume8ToolStripMenuItem
        '
        Me.Volume8ToolStripMenuItem.Name = "Volume8ToolStripMenuItem"
        Me.Volume8ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume8ToolStripMenuItem.Text = "80 %"
        '
        'Volume9ToolStripMenuItem
        '
        Me.Volume9ToolStripMenuItem.Name = "Volume9ToolStripMenuItem"
        Me.Volume9ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume9ToolStripMenuItem.Text = "90 %"
        '
        'Volume10ToolStripMenuItem
        '
        Me.Volume10ToolStripMenuItem.Name = "Volume10ToolStripMenuItem"
        Me.Volume10ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Volume10ToolStripMenuItem.Text = "100%"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(131, 6)
        '
        'menIncreaseVol
        '
        Me.menIncreaseVol.Name = "menIncreaseVol"
        Me.menIncreaseVol.Size = New System.Drawing.Size(134, 22)
        Me.menIncreaseVol.Text = "Lauter"
        '
        'menDecreaseVol
        '
        Me.menDecreaseVol.Name = "menDecreaseVol"
        Me.menDecreaseVol.Size = New System.Drawing.Size(134, 22)
        Me.menDecreaseVol.Text = "Leiser"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(131, 6)
        '
        'menMuteToggle
        '
        Me.menMuteToggle.Name = "menMuteToggle"
        Me.menMuteToggle.Size = New System.Drawing.Size(134, 22)
        Me.menMuteToggle.Text = "Ton aus/an"
        '
        'menMenuMedium
        '
        Me.menMenuMedium.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menShowMediumStoragePlace, Me.menRemoveMedium, Me.menMediumProperties, Me.ToolStripSeparator12, Me.FestplatteNachMedienDurchsuchenToolStripMenuItem, Me.menLblSearch, Me.mentxtSearch})
        Me.menMenuMedium.Name = "menMenuMedium"
        Me.menMenuMedium.Size = New System.Drawing.Size(247, 22)
        Me.menMenuMedium.Text = "Medium"
        '
        'menShowMediumStoragePlace
        '
        Me.menShowMediumStoragePlace.Name = "menShowMediumStoragePlace"
        Me.menShowMediumStoragePlace.Size = New System.Drawing.Size(231, 22)
        Me.menShowMediumStoragePlace.Text = "Medium in Ordner anzeigen..."
        '
        'menRemoveMedium
        '
        Me.menRemoveMedium.Name = "menRemoveMedium"
        Me.menRemoveMedium.Size = New System.Drawing.Size(231, 22)
        Me.menRemoveMedium.Text = "Aus Playliste entfernen"
        '
        'menMediumProperties
        '
        Me.menMediumProperties.Name = "menMediumProperties"
        Me.menMediumProperties.Size = New System.Drawing.Size(231, 22)
        Me.menMediumProperties.Text = "Eigenschaften"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(228, 6)
        '
        'menLblSearch
        '
        Me.menLblSearch.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menLblSearch.ForeColor = System.Drawing.Color.Black
        Me.menLblSearch.Name = "menLblSearch"
        Me.menLblSearch.Size = New System.Drawing.Size(231, 22)
        Me.menLblSearch.Text = "Bibliothek durchsuchen:"
        '
        'mentxtSearch
        '
        Me.mentxtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mentxtSearch.ForeColor = System.Drawing.Color.Gray
        Me.mentxtSearch.Name = "mentxtSearch"
        Me.mentxtSearch.Size = New System.Drawing.Size(100, 23)
        Me.mentxtSearch.Text = "(Suchtext)"
        '
        'menMenuVirtualPlaylist
        '
        Me.menMenuVirtualPlaylist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menGotoMedium, Me.menShowPlaylist, Me.ToolStripSeparator13, Me.menBack, Me.menForward, Me.ToolStripSeparator2, Me.menClearPlaylist, Me.menLoadPlaylist, Me.menSavePlaylist, Me.ToolStripSeparator6, Me.menRepeatPlaylist})
        Me.menMenuVirtualPlaylist.Name = "menMenuVirtualPlaylist"
        Me.menMenuVirtualPlaylist.Size = New System.Drawing.Size(247, 22)
        Me.menMenuVirtualPlaylist.Text = "Playliste"
        '
        'menGotoMedium
        '
        Me.menGotoMedium.Name = "menGotoMedium"
        Me.menGotoMedium.Size = New System.Drawing.Size(185, 22)
        Me.menGotoMedium.Text = "Gehe zu..."
        '
        'menShowPlaylist
        '
        Me.menShowPlaylist.Name = "menShowPlaylist"
        Me.menShowPlaylist.Size = New System.Drawing.Size(185, 22)
        Me.menShowPlaylist.Text = "Anzeigen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(182, 6)
        '
        'menBack
        '
        Me.menBack.Name = "menBack"
        Me.menBack.Size = New System.Drawing.Size(185, 22)
        Me.menBack.Text = "Vorheriges Medium"
        '
        'menForward
        '
        Me.menForward.Name = "menForward"
        Me.menForward.Size = New System.Drawing.Size(185, 22)
        Me.menForward.Text = "Nächstes Medium"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(182, 6)
        '
        'menClearPlaylist
        '
        Me.menClearPlaylist.Name = "menClearPlaylist"
        Me.menClearPlaylist.Size = New System.Drawing.Size(185, 22)
        Me.menClearPlaylist.Text = "Leeren"
        '
        'menLoadPlaylist
        '
        Me.menLoadPlaylist.Name = "menLoadPlaylist"
        Me.menLoadPlaylist.Size = New System.Drawing.Size(185, 22)
        Me.menLoadPlaylist.Text = "Laden..."
        '
        'menSavePlaylist
        '
        Me.menSavePlaylist.Name = "menSavePlaylist"
        Me.menSavePlaylist.Size = New System.Drawing.Size(185, 22)
        Me.menSavePlaylist.Text = "Speichern..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(182, 6)
        '
        'menRepeatPlaylist
        '
        Me.menRepeatPlaylist.Checked = True
        Me.menRepeatPlaylist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menRepeatPlaylist.Name = "menRepeatPlaylist"
        Me.menRepeatPlaylist.Size = New System.Drawing.Size(185, 22)
        Me.menRepeatPlaylist.Text = "Playliste wiederholen"
        '
        'menMenuPortables
        '
        Me.menMenuPortables.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeperatorPortables, Me.menCopyPlaylisteToPortable, Me.menOpenPortable})
        Me.menMenuPortables.Name = "menMenuPortables"
        Me.menMenuPortables.Size = New System.Drawing.Size(247, 22)
        Me.menMenuPortables.Text = "Portable Datenträger"
        Me.menMenuPortables.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'SeperatorPortables
        '
        Me.SeperatorPortables.Name = "SeperatorPortables"
        Me.SeperatorPortables.Size = New System.Drawing.Size(257, 6)
        '
        'menCopyPlaylisteToPortable
        '
        Me.menCopyPlaylisteToPortable.Name = "menCopyPlaylisteToPortable"
        Me.menCopyPlaylisteToPortable.Size = New System.Drawing.Size(260, 22)
        Me.menCopyPlaylisteToPortable.Text = "Playliste auf Datenträger kopieren..."
        '
        'menOpenPortable
        '
        Me.menOpenPortable.Name = "menOpenPortable"
        Me.menOpenPortable.Size = New System.Drawing.Size(260, 22)
        Me.menOpenPortable.Text = "Öffne portablen Datenträger..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(244, 6)
        '
        'menShowSongtext
        '
        Me.menShowSongtext.Name = "menShowSongtext"
        Me.menShowSongtext.Size = New System.Drawing.Size(247, 22)
        Me.menShowSongtext.Text = "Songtext..."
        '
        'menShowArtistInfo
        '
        Me.menShowArtistInfo.Name = "menShowArtistInfo"
        Me.menShowArtistInfo.Size = New System.Drawing.Size(247, 22)
        Me.menShowArtistInfo.Text = "Infos zum aktuellen Interpreten..."
        '
        'menBuyMusicOnline
        '
        Me.menBuyMusicOnline.Name = "menBuyMusicOnline"
        Me.menBuyMusicOnline.Size = New System.Drawing.Size(247, 22)
        Me.menBuyMusicOnline.Text = "Musik online kaufen..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(244, 6)
        '
        'menConsole
        '
        Me.menConsole.Name = "menConsole"
        Me.menConsole.Size = New System.Drawing.Size(247, 22)
        Me.menConsole.Text = "Konsole..."
        Me.menConsole.Visible = False
        '
        'menSkins
        '
        Me.menSkins.Name = "menSkins"
        Me.menSkins.Size = New System.Drawing.Size(247, 22)
        Me.menSkins.Text = "Skins..."
        '
        'menSettings
        '
        Me.menSettings.Name = "menSettings"
        Me.menSettings.Size = New System.Drawing.Size(247, 22)
        Me.menSettings.Text = "Einstellungen..."
        '
        'menHelp
        '
        Me.menHelp.Name = "menHelp"
        Me.menHelp.Size = New System.Drawing.Size(247, 22)
        Me.menHelp.Text = "Hilfe..."
        '
        'menInfo
        '
        Me.menInfo.Name = "menInfo"
        Me.menInfo.Size = New System.Drawing.Size(247, 22)
        Me.menInfo.Text = "Info..."
        '
        'ToolStripSeparator
        '
        Me.ToolStripSeparator.Name = "ToolStripSeparator"
        Me.ToolStripSeparator.Size = New System.Drawing.Size(244, 6)
        '
        'menShowPlayer
        '
        Me.menShowPlayer.Name = "menShowPlayer"
        Me.menShowPlayer.Size = New System.Drawing.Size(247, 22)
        Me.menShowPlayer.Text = "Player anzeigen"
        '
        'menEnd
        '
        Me.menEnd.Name = "menEnd"
        Me.menEnd.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.menEnd.Size = New System.Drawing.Size(247, 22)
        Me.menEnd.Text = "Beenden"
        '
        'FestplatteNachMedienDurchsuchenToolStripMenuItem
        '
        Me.FestplatteNachMedienDurchsuchenToolStripMenuItem.Name = "FestplatteNachMedienDurchsuchenToolStripMenuItem"
        Me.FestplatteNachMedienDurchsuchenToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.FestplatteNachMedienDurchsuchenToolStripMenuItem.Text = "Bibliothek aktualisieren..."
        '
        'frmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMenu"
        Me.ShowInTaskbar = False
        Me.Text = "frmMenu"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.Menu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Menu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menQuickplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menQuickplayURL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menMenuPlaying As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menMenuVolume As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume0StripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume7ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume8ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume9ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volume10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menMuteToggle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menMenuVirtualPlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menGotoMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menShowPlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menClearPlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menLoadPlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menSavePlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menRepeatPlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menRandomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menIntromode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menRepeatMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menPlayDir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menStepBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menStepForward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menSkins As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menShowArtistInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menDecreaseVol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menIncreaseVol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menConsole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menShowPlayer As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents menMenuPortables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeperatorPortables As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menOpenPortable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menCopyPlaylisteToPortable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menBuyMusicOnline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menShowSongtext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menMenuMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menShowMediumStoragePlace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menRemoveMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menMediumProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menLblSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mentxtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents menHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menForward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menMenuFavorits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menManageFavorits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menAddFavorit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menSeparatorFavorits As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FestplatteNachMedienDurchsuchenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
