''' <summary>
''' Shows the shared favorites list and lets the user add, edit, delete, reorder and play entries.
''' Each list view row mirrors the acore.Favorits entry at the same index, so handlers use selected
''' row indices directly as list positions. After every change, the skin's favorites menu is
''' refreshed and the list view is rebuilt, reselecting a moved row.
''' </summary>
Public Class frmFavorits

    Private Sub frmFavorits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Update_lvFavorits()
    End Sub

    ''' <summary>
    ''' Rebuilds every row from acore.Favorits, with the title as the text and the target as a
    ''' subitem, which keeps row index and list index equal. A SelectedIndex outside 0 to Count-1
    ''' (the default -1) selects nothing.
    ''' </summary>
    Public Sub Update_lvFavorits(Optional ByVal SelectedIndex As Integer = -1)
        lvFavorits.Items.Clear()
        For i As Integer = 0 To acore.Favorits.Count - 1
            lvFavorits.Items.Add(acore.Favorits(i).Title)
            lvFavorits.Items(lvFavorits.Items.Count - 1).SubItems.Add(acore.Favorits(i).Target)
        Next
        If SelectedIndex > -1 And SelectedIndex < lvFavorits.Items.Count Then
            lvFavorits.Items(SelectedIndex).Selected = True
            lvFavorits.Focus()
        End If
        UpdateButtons()
    End Sub

    Private Sub DeleteItems()
        ' The confirmation is asked before checking the selection, so it also appears when nothing
        ' is selected.
        If MsgBox(acore.Loc("Sollen die ausgewählten Favoriten wirklich gelöscht werden?", -1), MsgBoxStyle.Question + MsgBoxStyle.YesNo, acore.Loc("Frage", -1)) = MsgBoxResult.No Then
            Exit Sub
        End If
        If lvFavorits.SelectedIndices.Count > 0 Then
            ' SelectedIndices is ascending, so walking it backwards removes higher rows first and
            ' leaves lower indices valid. For example, with rows 1 and 3 selected, row 3 goes,
            ' then row 1. Each index is removed from the data first and then from the view, so
            ' both stay aligned.
            For i As Integer = lvFavorits.SelectedIndices.Count - 1 To 0 Step -1
                acore.Favorits.RemoveAt(lvFavorits.SelectedIndices(i))
                lvFavorits.Items.RemoveAt(lvFavorits.SelectedIndices(i))
            Next
            askin.UpdateFavoritsMenu()
        End If
    End Sub

    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelete.Click
        DeleteItems()
    End Sub

    Private Sub lvFavorits_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvFavorits.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteItems()
        End If
    End Sub

    Private Sub lvFavorits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvFavorits.SelectedIndexChanged
        UpdateButtons()
    End Sub

    Private Sub UpdateButtons()
        butDelete.Enabled = lvFavorits.SelectedItems.Count > 0
        butEdit.Enabled = lvFavorits.SelectedItems.Count = 1
        ' Moving needs exactly one selected row and at least two rows, because a single row would
        ' just wrap onto itself.
        butUp.Enabled = lvFavorits.SelectedItems.Count = 1 And lvFavorits.Items.Count > 1
        butDown.Enabled = lvFavorits.SelectedItems.Count = 1 And lvFavorits.Items.Count > 1
    End Sub

    Private Sub butEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEdit.Click
        Dim FavPos As Integer = lvFavorits.SelectedIndices(0)

        Dim NewTarget As String = InputBox(acore.Loc("Bitte geben sie die Adresse des gewünschten Ziels an." & vbCr & vbCr & acore.Loc("Es muss ein Ziel angegeben werden.", -1), -1), acore.Loc("Ziel", -1), acore.Favorits(FavPos).Target)
        ' InputBox returns an empty string on Cancel, so cancelling either prompt leaves the entry
        ' unchanged. The target is kept untrimmed, while the title is trimmed.
        If NewTarget = "" Then Exit Sub

        Dim NewTitle As String = Trim(InputBox(acore.Loc("Bitte geben sie den gewünschten Titel an." & vbCr & vbCr & acore.Loc("Es muss ein Titel angegeben werden.", -1), -1), acore.Loc("Titel", -1), acore.Favorits(FavPos).Title))
        If NewTitle = "" Then Exit Sub

        ' The entry is copied out, changed and assigned back by index, so the list holds the new
        ' values.
        Dim tmpFavorit As acore.sFavorit = acore.Favorits(FavPos)
        tmpFavorit.Title = NewTitle
        tmpFavorit.Target = NewTarget
        acore.Favorits(FavPos) = tmpFavorit

        askin.UpdateFavoritsMenu()
        Update_lvFavorits()
    End Sub

    Private Sub butUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUp.Click
        Dim FavPos As Integer = lvFavorits.SelectedIndices(0)

        If FavPos > 0 Then
            ' Inserting a copy one slot earlier pushes the original to FavPos+1, where it is
            ' removed. For example, [A,B,C] with B at 1 becomes [B,A,B,C] and then [B,A,C].
            acore.Favorits.Insert(FavPos - 1, acore.Favorits(FavPos))
            acore.Favorits.RemoveAt(FavPos + 1)
            FavPos -= 1
        Else
            ' The top entry wraps to the bottom. It is appended, then the original at 0 is
            ' removed.
            acore.Favorits.Insert(acore.Favorits.Count, acore.Favorits(FavPos))
            acore.Favorits.RemoveAt(0)
            FavPos = acore.Favorits.Count - 1
        End If
        askin.UpdateFavoritsMenu()
        Update_lvFavorits(FavPos)
    End Sub

    Private Sub butDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDown.Click
        Dim FavPos As Integer = lvFavorits.SelectedIndices(0)

        If FavPos < acore.Favorits.Count - 1 Then
            ' The copy goes after the next entry, then the original is removed. For example,
            ' [A,B,C] with A at 0 becomes [A,B,A,C] and then [B,A,C], so A is at 1.
            acore.Favorits.Insert(FavPos + 2, acore.Favorits(FavPos))
            acore.Favorits.RemoveAt(FavPos)
            FavPos += 1
        Else
            ' The bottom entry wraps to the top. Inserting at 0 shifts the original to Count-1,
            ' where it is removed.
            acore.Favorits.Insert(0, acore.Favorits(FavPos))
            acore.Favorits.RemoveAt(acore.Favorits.Count - 1)
            FavPos = 0
        End If

        askin.UpdateFavoritsMenu()
        Update_lvFavorits(FavPos)
    End Sub

    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click
        Dim Title As String = ""

        ' When a medium is current, its filename is offered as the default target, and its best
        ' title becomes the default title. Otherwise the target itself is used.
        If acore.Playlist.CurMediumID <> IsVoid Then
            Dim tmpMedium As acore.sMedium = acore.Media(acore.Playlist.CurMediumID)
            Title = tmpMedium.Filename
        End If

        Dim NewTarget As String = InputBox(acore.Loc("Bitte geben sie die Adresse des gewünschten Ziels an." & vbCr & vbCr & acore.Loc("Es muss ein Ziel angegeben werden.", -1), -1), acore.Loc("Ziel", -1), Title)
        If NewTarget = "" Then Exit Sub

        If acore.Playlist.CurMediumID <> IsVoid Then
            Dim tmpMedium As acore.sMedium = acore.Media(acore.Playlist.CurMediumID)
            Title = tmpMedium.GetBestTitle
        End If

        If Title = "" Then Title = NewTarget

        Dim NewTitle As String = Trim(InputBox(acore.Loc("Bitte geben sie den gewünschten Titel an." & vbCr & vbCr & acore.Loc("Es muss ein Titel angegeben werden.", -1), -1), acore.Loc("Titel", -1), Title))
        If NewTitle = "" Then Exit Sub

        Dim NewFavorit As acore.sFavorit
        NewFavorit.Title = NewTitle
        NewFavorit.Target = NewTarget

        acore.Favorits.Add(NewFavorit)

        askin.UpdateFavoritsMenu()
        Update_lvFavorits()
    End Sub

    Private Sub butPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlay.Click
        If IsNothing(lvFavorits.FocusedItem) = False Then
            ' Plays the focused row rather than the selection. Its index is passed as the position
            ' in acore.Favorits.
            acore.PlayFavorit(lvFavorits.FocusedItem.Index)
        End If
    End Sub

    Private Sub lvFavorits_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFavorits.DoubleClick
        butPlay_Click(sender, e)
    End Sub

    Private Sub ExecMyScriptCommand(ByVal ScriptCommand As String)
        ' Passes the command to the skin along with this form.
        askin.ExecScriptCommand(ScriptCommand, Me)
    End Sub

End Class
