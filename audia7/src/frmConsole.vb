''' <summary>
''' Debug console form that lets the user type script commands, keeps a history of them, and shows
''' the settings file text, the skin script lines and a snapshot of global player and skin state.
''' Enter in the command box logs the text to the history list and passes it to ExecScriptCommand;
''' clicking a history entry copies it back for reuse. UpdateSkript and UpdateGlobalObs are public
''' and are driven from outside the form; UpdateGlobalObs shares LastUpdateTime across calls to
''' limit refreshes to about one per second.
''' </summary>
Public Class frmConsole

    ''' <summary>
    ''' Starts at form creation, so the first state snapshot appears only once a second has passed.
    ''' </summary>
    Private LastUpdateTime As Date = Now

    Private Sub frmConsole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Tab index 2 is the third tab, so the control needs at least three tabs; it is titled
        ' with the settings file name.
        TabControl.TabPages(2).Text = SettingsFile
        Try
            ' If reading fails, the empty Catch leaves the box with whatever text it already had.
            txtSettingsFile.Text = My.Computer.FileSystem.ReadAllText(AppPath & "\" & SettingsFile)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtCommand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCommand.KeyPress
        ' Enter arrives as a carriage return; the command text is not cleared afterwards, so it
        ' can be edited and sent again.
        If e.KeyChar = vbCr Then
            ' The command is logged before it runs, so it appears in the history even if running
            ' it throws.
            lstCommandLog.Items.Add(txtCommand.Text)
            ExecScriptCommand(txtCommand.Text, Nothing)
        End If
    End Sub

    Private Sub lstCommandLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCommandLog.Click
        If lstCommandLog.SelectedItem IsNot Nothing Then
            txtCommand.Text = lstCommandLog.SelectedItem.ToString
        End If
    End Sub

    Private Sub butClearCommandLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClearCommandLog.Click
        lstCommandLog.Items.Clear()
    End Sub

    Private Sub butClearBlobalLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClearBlobalLog.Click
        txtGlobalLog.Clear()
    End Sub

    Public Sub UpdateSkript()
        Dim i As Integer
        txtScript.Clear()
        ' GetLength(0) is the first dimension's length, so an empty SkinCode leaves the box blank.
        For i = 0 To SkinCode.GetLength(0) - 1
            txtScript.Text &= SkinCode(i) & vbCrLf
        Next
    End Sub

    Public Sub UpdateGlobalObs()
        ' The snapshot is built only while the first tab is showing.
        If TabControl.SelectedIndex = 0 Then
            ' Calls that arrive 0.4 seconds after the last refresh are skipped; the text is
            ' rebuilt only once 1 second or more has passed.
            If (Now - LastUpdateTime).TotalSeconds >= 1 Then
                LastUpdateTime = Now
                txtGlobalObs.Text = ""
                txtGlobalObs.Text &= "GlobalTicks=" & GlobalTicks.ToString & vbCrLf
                txtGlobalObs.Text &= vbCrLf
                txtGlobalObs.Text &= "Media.Count=" & Media.Count.ToString & vbCrLf
                txtGlobalObs.Text &= "Playlist.colMediaIDs.Count=" & Playlist.colMediaIDs.Count.ToString & vbCrLf
                txtGlobalObs.Text &= "Playlist.CurMediumID=" & Playlist.CurMediumID.ToString & vbCrLf
                txtGlobalObs.Text &= "Playlist.CurMediumIndex=" & Playlist.CurMediumIndex.ToString & vbCrLf
                ' Only when a current medium is set are the Media entries it points to read.
                If Playlist.CurMediumID <> IsVoid Then
                    txtGlobalObs.Text &= "Media(Playlist.CurMediumID).Filename=" & Media(Playlist.CurMediumID).Filename.ToString & vbCrLf
                    txtGlobalObs.Text &= "Media(Playlist.CurMediumID).MediumType=" & Media(Playlist.CurMediumID).MediumType.ToString & vbCrLf
                    txtGlobalObs.Text &= "Media(Playlist.CurMediumID).PlayLen=" & Media(Playlist.CurMediumID).PlayLen.ToString & vbCrLf
                    ' Shown as HasTag, but the value is simply whether the medium's Title is
                    ' non-empty.
                    txtGlobalObs.Text &= "HasTag(Media(Playlist.CurMediumID).Filename)=" & (Not Media(Playlist.CurMediumID).Title = "").ToString & vbCrLf
                    txtGlobalObs.Text &= "GetPlayPos()=" & GetPlayPos.ToString & vbCrLf
                End If
                txtGlobalObs.Text &= "UserVolume=" & UserVolume.ToString & vbCrLf
                txtGlobalObs.Text &= vbCrLf
                txtGlobalObs.Text &= "Skinname=" & Skinname & vbCrLf
                txtGlobalObs.Text &= "CurWindowName=" & CurWindowName & vbCrLf
                txtGlobalObs.Text &= "SkinModuls.Count=" & SkinModuls.Count.ToString & vbCrLf
                txtGlobalObs.Text &= "SkinObjects.Count=" & SkinObjects.Count.ToString & vbCrLf
                txtGlobalObs.Text &= vbCrLf
                txtGlobalObs.Text &= "CommandLineArgs.Count=" & My.Application.CommandLineArgs.Count.ToString & vbCrLf
            End If
        End If
    End Sub

End Class
