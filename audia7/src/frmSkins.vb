''' <summary>
''' Lists each subfolder of the application's skins folder as a skin. It shows the selected skin's
''' preview picture, author and info, and applies the skin on request. Load fills SkinList in the
''' same order as the list box items, so a list index picks its skin record. A selection change
''' refreshes the preview, and Apply or a double-click sends a LoadSkin script command for the
''' selected skin's folder.
''' </summary>
Public Class frmSkins

    Private Sub butAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAbort.Click
        Me.Close()
    End Sub

    Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
        NowLoadSkin()
    End Sub

    Private Sub lstSkinnames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSkinnames.DoubleClick
        NowLoadSkin()
    End Sub

    ''' <summary>
    ''' Runs parallel to lstSkinnames.Items: entry i holds the infos for the title at list index i,
    ''' so both must always be added together.
    ''' </summary>
    Dim SkinList As List(Of askin.sSkinInfos)

    Private Sub frmSkins_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SkinsFolder As New IO.DirectoryInfo(acore.AppPath & "\skins")
        Dim CurrentItem As IO.DirectoryInfo
        Dim CurrentName As String
        Dim SkinInfos As askin.sSkinInfos

        SkinList = New List(Of askin.sSkinInfos)

        For Each CurrentItem In SkinsFolder.GetDirectories
            SkinInfos = New askin.sSkinInfos
            CurrentName = CurrentItem.Name
            SkinInfos = askin.GetSkinInfos(acore.AppPath & "\skins\" & CurrentName & "\" & askin.DefaultSkinInfoFile)
            ' A skin whose info file gives no title is listed under its folder name, and an empty
            ' InfoFile is set to the expected path so later steps can still derive the skin folder
            ' from it.
            If SkinInfos.Title = "" Then SkinInfos.Title = CurrentName
            If SkinInfos.InfoFile = "" Then SkinInfos.InfoFile = acore.AppPath & "\skins\" & CurrentName & "\" & askin.DefaultSkinInfoFile
            Me.lstSkinnames.Items.Add(SkinInfos.Title)
            SkinList.Add(SkinInfos)
        Next

        ' With at least one skin this raises SelectedIndexChanged, which fills the preview for the
        ' first skin.
        If Me.lstSkinnames.Items.Count > 0 Then Me.lstSkinnames.SelectedIndex = 0

    End Sub

    Private Sub lstSkinnames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSkinnames.SelectedIndexChanged
        If Me.lstSkinnames.SelectedIndex > -1 Then
            Dim Infos As askin.sSkinInfos = SkinList(Me.lstSkinnames.SelectedIndex)
            Dim CurrentPath As String = ahelp.GetPath(Infos.InfoFile, False)
            Try
                ' Is true only for a non-empty picture name.
                If Infos.PreviewPicture > "" Then
                    ' The picture name is relative to the info file's folder, and backslashes
                    ' become the platform separator before the box is sized to the image and
                    ' re-centred.
                    Me.picPreview.Image = New Bitmap(Replace(CurrentPath & Infos.PreviewPicture, "\", IO.Path.DirectorySeparatorChar))
                    Me.picPreview.Width = Me.picPreview.Image.Width
                    Me.picPreview.Height = Me.picPreview.Image.Height
                    UpdateControlPositions()
                Else
                    Me.picPreview.Image = Nothing
                End If

                Me.lblAuthor.Text = Infos.Author
                Me.lblInfo.Text = Infos.Info
            Catch ex As Exception
                ' A preview that fails to load shows no picture, but this skin's text.
                Me.picPreview.Image = Nothing
                Me.lblAuthor.Text = Infos.Author
                Me.lblInfo.Text = Infos.Info
            End Try
        End If
    End Sub


    Private Sub NowLoadSkin()
        If Me.lstSkinnames.SelectedIndex = -1 Then Exit Sub ' no skin in the list
        Dim CurrentPath As String = SkinList(Me.lstSkinnames.SelectedIndex).InfoFile
        ' The command takes the skin's folder, which is the parent of its info file.
        CurrentPath = ahelp.GetPath(My.Computer.FileSystem.GetParentPath(CurrentPath), True)
        askin.ExecScriptCommand("LoadSkin(" & CurrentPath & ")", Me)
    End Sub

    Private Sub frmSkins_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        UpdateControlPositions()
    End Sub

    Private Sub UpdateControlPositions()
        ' Centres the picture in the panel: a panel 400 wide and a picture 300 wide give x = 50,
        ' and a picture wider than the panel gets a negative offset.
        Me.picPreview.Location = New Point(CInt((Me.panPreview.Width / 2) - (Me.picPreview.Width / 2)), CInt((Me.panPreview.Height / 2) - (Me.picPreview.Height / 2)))
    End Sub

End Class
