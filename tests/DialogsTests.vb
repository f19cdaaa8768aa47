Imports System.IO
Imports System.Linq
Imports System.Threading

' Dialoge, Links und portable Datenträger. Die Links gehen an xdg-open; hier steht davor auf
' PATH ein Skript gleichen Namens, das sein Argument mitschreibt.
Public Class DialogsTests

    ''' <summary>
    ''' These are the My.Forms default instances, the same ones the player's code opens. Reading a
    ''' property creates the form if it is missing or disposed.
    ''' </summary>
    Private Shared ReadOnly Forms As Global.audia7.My.MyProject.MyForms = Global.audia7.My.MyProject.Forms

    <Fact>
    Public Sub SettingsDialog_OpacityAndTopMostAreKeptInSettingsIni()
        NewCore()
        Using F As New frmSettings
            F.Show()
            ' OK carries the 75 and the TopMost check into the globals, which SaveSettings then
            ' writes.
            F.tbOpacity.Value = 75 : F.chkTopMost.Checked = True
            F.OK_Button.PerformClick()
        End Using
        Assert.True(SaveSettings())
        ' The globals are reset before loading, so the asserts show the values came back from the
        ' file. The 75 on the bar reads back as 0.75.
        WindowOpacity = 1.0F : AlwaysTopMost = False
        Assert.True(LoadSettings())
        Assert.Equal(0.75F, WindowOpacity)
        Assert.True(AlwaysTopMost)

        ' Ein unlesbarer Wert wird gemeldet und lässt den bisherigen stehen.
        File.AppendAllText(AppPath & "\" & SettingsFile, "TopMost=vielleicht" & vbCrLf)
        ' The bad line comes after the saved one, and LoadSettings still returns True.
        Assert.True(LoadSettings())
        Assert.True(AlwaysTopMost)
        Assert.Contains("(TOPMOST)", File.ReadAllText(AppPath & "\" & LogFile))
    End Sub

    <Fact>
    Public Sub Console_TypedCommandRuns_UnknownOneIsLogged_LiveStateFills()
        NewCore()
        EnableConsole = True
        Dim C As frmConsole = Forms.frmConsole
        Try
            C.Show()
            For Each tCommand In {"SetVolume(30)", "Tanzen(1)"}
                C.txtCommand.Text = tCommand
                ' Each command is typed and Enter (character 13) is sent through the text box's
                ' key handler. The unknown command is still listed, in order.
                GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C.txtCommand, {New KeyPressEventArgs(ChrW(13))})
            Next
            Assert.Equal(30.0F, UserVolume)
            Assert.Equal({"SetVolume(30)", "Tanzen(1)"}, C.lstCommandLog.Items.Cast(Of String)())
            Assert.Contains("Unbekannter Befehl. (Tanzen(1))", C.txtGlobalLog.Text)
            Thread.Sleep(1000)
            C.UpdateGlobalObs()
            Assert.Contains("UserVolume=30", C.txtGlobalObs.Text)
        Finally
            ' These are reset even on failure, so later tests do not start with the console on.
            EnableConsole = False
            C.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Notifier_ShowsTheTitleAndHides_InfoOpensAndCloses()
        Dim tDir As String = NewCore()
        Dim N As frmNotifier = Forms.frmNotifier
        Assert.True(PlayMedium(LoadMedium(MakeWav(Path.Combine(tDir, "a.wav"), 5000, "Titel", "Band"))))
        Assert.True(N.Visible)
        Assert.Equal("Band - Titel", N.lblTitle.Text)
        Assert.False(PlayMedium(LoadMedium(Path.Combine(tDir, "fehlt.wav"))))
        Assert.Equal("Kann Medium nicht abspielen.", N.lblTitle.Text)
        ' Backdating StartTime by 10 seconds makes hiding due. The loop pumps messages for up to 3
        ' seconds so the notifier can hide itself.
        N.StartTime = Now.AddSeconds(-10)
        Dim tEnd As Date = Now.AddSeconds(3)
        Do While N.Visible And Now < tEnd
            Application.DoEvents() : Thread.Sleep(20)
        Loop
        Assert.False(N.Visible)

        ExecScriptCommand("ShowInfo()", Nothing)
        Dim I As frmInfo = Forms.frmInfo
        Assert.True(I.Visible)
        ' OK disposes the info window rather than only hiding it.
        I.butOk.PerformClick()
        Assert.True(I.IsDisposed)
    End Sub

    <Fact>
    Public Sub FolderHelpAndBuyLinks_HandTheRightTargetToXdgOpen()
        Dim tDir As String = NewCore()
        Language = "German"
        Dim tLog As String = Path.Combine(tDir, "xdg-open.log")
        ' A shell script named xdg-open appends its first argument to the log. Placed first on
        ' PATH, it runs instead of the system's.
        File.WriteAllText(Path.Combine(tDir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & tLog & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(tDir, "xdg-open")).WaitForExit()
        Dim tPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", tDir & ":" & tPath)
        Try
            Assert.True(ShowMediumStoragePlace(LoadMedium(MakeWav(Path.Combine(tDir, "a.wav"), 1000))))
            ' A network stream has no storage folder to show, so this returns False.
            Assert.False(ShowMediumStoragePlace(LoadMedium("http://127.0.0.1:9/stream")))
            ExecScriptCommand("GoToWeblink(/etc/hosts)", Nothing)
            ExecScriptCommand("ShowHelp()", Nothing)
            Forms.frmMenu.menBuyMusicOnline.PerformClick()
            Dim tEnd As Date = Now.AddSeconds(3)
            ' The targets may reach the script after the calls return, so this waits up to 3
            ' seconds for three lines.
            Do While Now < tEnd AndAlso (Not File.Exists(tLog) OrElse File.ReadAllLines(tLog).Length < 3)
                Thread.Sleep(50)
            Loop
            ' Both sides are sorted because arrival order is not fixed. The folder target ends in
            ' a slash, and the help path follows Language.
            Assert.Equal({tDir & "/", Path.Combine(tDir, "localized", "German", "help", "index.htm"), "http://www.musicload.de/"}.OrderBy(Function(S) S),
                         File.ReadAllLines(tLog).OrderBy(Function(S) S))
        Finally
            Environment.SetEnvironmentVariable("PATH", tPath)
        End Try
    End Sub

    ' Einen Wechseldatenträger meldet DriveInfo unter Mono hier nicht; der Eintrag steht wie
    ' PortablesDetection ihn anlegt.
    <Fact>
    Public Sub Portables_UseToggleReachesThePortable_AGoneDriveIsRemoved()
        NewCore()
        Portables.Add(New sPortable With {.Drive = "/nicht/da", .Name = "Stick", .Enabled = True, .Use = True})
        Dim tItem As New ToolStripMenuItem With {.Tag = "0"}
        ' Tag "0" picks the first portable. Each click flips its Use flag and the item's check
        ' mark.
        menUsePortable_Click(tItem, EventArgs.Empty)
        Assert.False(Portables(0).Use)
        Assert.False(tItem.Checked)
        menUsePortable_Click(tItem, EventArgs.Empty)
        Assert.True(Portables(0).Use)

        ' The entry's drive does not exist, so detection removes it and reports its name.
        PortablesDetection()
        Assert.Empty(Portables)
        Assert.Equal("Stick entfernt.", Forms.frmNotifier.lblTitle.Text)
    End Sub

End Class
