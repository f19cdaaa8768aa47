''' <summary>
''' Shows one Media entry's filename, title, artist, type, length and stars in the form's text
''' boxes, using the playlist's current medium when given IsVoid.
''' </summary>
Public Class frmMedium

    ' Zeigt die Eigenschaften eines Mediums der Bibliothek an (-1 = aktuelles Medium).
    Public Sub LoadMediumProperties(ByVal MediumID As Integer)
        If MediumID = IsVoid Then MediumID = Playlist.CurMediumID
        ' With no current medium either, every field keeps the text it had before.
        If MediumID = IsVoid Then Exit Sub

        Dim tMedium As sMedium = Media(MediumID)
        txtFilename.Text = tMedium.Filename
        txtTitle.Text = tMedium.Title
        txtArtist.Text = tMedium.Artist
        ' The numeric type indexes this array, so value 3 picks "Netstream", and the array order
        ' must follow the type values.
        txtType.Text = Loc({"Unbekannt", "Fehler", "Audiodatei", "Netstream", "Video"}(tMedium.MediumType))
        ' PlayLen ist in Sekunden; -1 = unbekannt.
        txtPlayLen.Text = If(tMedium.PlayLen < 0, "??:??", Int(tMedium.PlayLen / 60).ToString & ":" & Format(Int(tMedium.PlayLen) Mod 60, "00"))
        txtStars.Text = If(tMedium.Stars < 0, "-", tMedium.Stars.ToString)
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub
End Class
