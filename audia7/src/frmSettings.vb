''' <summary>
''' A settings dialog that builds a two-level category tree on load, fills the opacity and
''' always-on-top controls from acore, and localizes their captions; clicking a category shows the
''' matching panel in gbCCat, and only OK writes the values back to acore.
''' </summary>
Public Class frmSettings
#Region "OK und Cancel Button"
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        acore.AlwaysTopMost = chkTopMost.Checked
        ' The trackbar works in whole percent, so a value of 75 is stored as an opacity of 0.75.
        acore.WindowOpacity = CSng(tbOpacity.Value / 100)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rnode = tvCats.Nodes.Add(acore.Loc("Allgemeine Einstellungen", -1))
        ' The tag picks the panel: tvCats_Click shows the control named "pan" plus this tag, here
        ' "pan1".
        rnode.Tag = "1"
        lblSelectCat.Text = acore.Loc("Bitte wählen Sie eine Kategorie aus." & vbCr & vbCr & "Hinweis: Einige Einstellungen werden möglicherweise erst nach einem Neustart des Programms angewendet.", -1)

        tvCats.SelectedNode = rnode
        gbCCat.Text = rnode.Text


        Dim snode = rnode.Nodes.Add(acore.Loc("Erscheinungsbild", -1))
        snode.Tag = "2"

        lblOpacity.Text = acore.Loc(lblOpacity.Text, -1)
        ' This reverses the OK scaling, so an opacity of 0.8 becomes trackbar position 80.
        tbOpacity.Value = CInt(acore.WindowOpacity * 100)


        chkTopMost.Text = acore.Loc(chkTopMost.Text, -1)
        chkTopMost.Checked = acore.AlwaysTopMost

        rnode.ExpandAll()
    End Sub

    Private Sub tvCats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvCats.Click
        ' A click on empty tree space finds no node, and then nothing changes.
        Dim node = tvCats.GetNodeAt(tvCats.PointToClient(MousePosition))
        If Not IsNothing(node) Then
            tvCats.SelectedNode = node
            For Each ctl In gbCCat.Controls
                ' Only controls tagged "panel" are hidden or shown; all other controls in the
                ' group box keep their visibility.
                If ctl.tag = "panel" Then
                    ctl.Visible = (ctl.Name = "pan" & node.Tag.ToString)
                End If
            Next
            gbCCat.Text = node.Text
        End If
    End Sub


End Class
