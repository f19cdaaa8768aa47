Imports System.Linq

' Der Start: der mitgelieferte Standard-Skin (skins/default liegt auch in der Testausgabe) und
' settings.ini, durch askin.LoadSkin und acore.SaveSettings/LoadSettings.
Public Class StartTests

    ''' <summary>
    ''' Loads the bundled default skin and two temp skins through LoadSkin, and checks the objects
    ''' each one registers, the log, what happens when a skin is missing, and a skin switch made by
    ''' a click script. It also checks that LoadSettings restores what SaveSettings wrote.
    ''' </summary>
    <Fact>
    Public Sub LoadSkin_RegistersEveryObjectOfTheDefaultSkin()
        AppPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        Dim LogName As String = AppPath & "\" & LogFile
        ' Only log text written after this length is checked, so entries from earlier runs cannot
        ' fail or pass the test.
        Dim LogStart As Integer = If(IO.File.Exists(LogName), IO.File.ReadAllText(LogName).Length, 0)

        Assert.True(LoadSkin("default"))

        ' Order matters here: the objects must register in exactly this sequence of type and
        ' GUILink.
        Assert.Equal({"Window:", "SKINLABEL:TITLETICKER", "SKINLABEL:PLAYPOSITION", "SKINPROGRESSBAR:PLAYPOSITION",
                      "SKINBUTTON:", "SKINBUTTON:COMBINEDPPBUTTON:PLAY", "SKINBUTTON:COMBINEDPPBUTTON:PAUSE", "SKINBUTTON:STOP",
                      "SKINBUTTON:", "SKINBUTTON:", "SKINBUTTON:", "BUTTON:", "SKINPROGRESSBAR:VOLUME", "SKINPICTURE:"},
                     SkinObjects.Select(Function(O) O.ObjectType & ":" & O.GUILink))
        Assert.Equal("ShowInfo()", SkinObjects.Last().ClickEvent)
        Assert.All(SkinButtons, Sub(B) Assert.True(B.ButtonText <> "" And B.Width > 0))
        Assert.NotNull(SkinObjects(0).ObjectReference.BackgroundImage)
        Assert.Equal("Notifier", CurWindowName)
        Assert.NotNull(CurWindow.BackgroundImage)
        ' Kein Befehl und kein Bild des Skripts ist fehlgeschlagen
        Dim LogText As String = IO.File.ReadAllText(LogName).Substring(LogStart)
        Assert.DoesNotContain("Fehler", LogText)
        Assert.Contains("Skin wurde geladen. (default)", LogText)
    End Sub

    <Fact>
    Public Sub LoadSkin_AMissingSkinKeepsTheCurrent_AClickScriptSwitchesToASkinWithoutStartup()
        Dim Dir As String = NewCore()
        For Each S In {"eins", "leer"}
            IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "skins", S))
        Next
        IO.File.WriteAllText(IO.Path.Combine(Dir, "skins", "eins", "startup.as"), String.Join(vbCrLf,
            "[STARTUP]", "SetWindow(Player)", "CreateObject(Button)", "SetProperty(Button[0].ClickEvent,""LoadSkin(leer)"")"))
        IO.File.WriteAllText(IO.Path.Combine(Dir, "skins", "leer", "startup.as"), "' kein STARTUP-Abschnitt")
        Try
            Assert.True(LoadSkin("eins"))
            ' One empty answer is queued before the failing load, so a modal question it raises is
            ' confirmed instead of blocking the test.
            Answer("")
            Assert.False(LoadSkin("fehlt"))
            Assert.Equal("eins", Skinname)
            ' Fires the button's click handler directly. Its ClickEvent script loads "leer", whose
            ' startup.as has no STARTUP section, so no skin objects remain.
            SkinEvent_Click(Buttons(0), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.Equal("leer", Skinname)
            Assert.Empty(SkinObjects)
        Finally
            Skinname = DefaultSkin
        End Try
    End Sub

    <Fact>
    Public Sub LoadSettings_ReadsWhatSaveSettingsWrote()
        Dim Dir As String = NewCore()
        IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "skins", "other"))
        UserVolume = 30 : Skinname = "other" : RepeatPlaylist = True
        Assert.True(SaveSettings())

        ' Every value is changed before loading, so the assertions can only pass with values read
        ' back from the file.
        UserVolume = 50 : Skinname = DefaultSkin : RepeatPlaylist = False
        Assert.True(LoadSettings())
        Assert.Equal(30.0F, UserVolume)
        Assert.Equal("other", Skinname)
        Assert.True(RepeatPlaylist)
    End Sub

End Class
