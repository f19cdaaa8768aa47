''' <summary>
''' Main window of the player, with most of its work handed to acore and askin. On load, the form
''' stays hidden while acore starts and the skin loads, and it offers askin.DefaultSkin as a
''' fallback. Position, opacity and topmost state come from acore before the form is shown. Dropped
''' files go to acore.QuickplayFilelist, and a left-button drag moves the window. Left clicks go to
''' askin, right clicks open frmMenu's menu, and closing calls acore.Shutdown.
''' </summary>
Public Class frmAudia

	Private DragMode As Boolean
	''' <summary>
	''' Offset from the window's top-left corner to the cursor when the left button went down, kept
	''' for the whole drag.
	''' </summary>
	Private DragStartX As Long, DragStartY As Long

	Private Sub frmAudia_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
	Handles Me.DragDrop

		If e.Data.GetDataPresent(DataFormats.FileDrop) Then
			Dim s As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
			acore.QuickplayFilelist(s)
		End If
	End Sub

	Private Sub frmAudia_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
	Handles Me.DragEnter

		If e.Data.GetDataPresent(DataFormats.FileDrop) Then
			' If the effect stays None, the DragDrop event does not fire and dropped files are
			' ignored.
			e.Effect = DragDropEffects.Link
		End If
	End Sub

	Private Sub frmAudia_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		acore.Shutdown()
	End Sub

	Private Sub frmAudia_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
	Handles MyBase.Load

		' Kept invisible until startup and skin loading finish, so the window first appears
		' already skinned and positioned.
		Me.Visible = False
		acore.Start()
		Me.Location = acore.frmAudiaStartupLocation
		'Skinling laden
		If askin.LoadSkin("") = False Then
			'Wenn der ausgewählte Skin nicht geladen werden kann, Alternativskin(Default) laden
			If askin.Skinname.ToUpper = askin.DefaultSkin.ToUpper Then
				' Reached only when the default skin itself failed to load, so there is no further
				' skin to fall back to.
				MsgBox(acore.Loc("Der Standard-Skin wurde beschädigt. Bitte installieren Sie das Programm neu.", -1))
			Else
				If MsgBox(acore.Loc("Ausgewählter Skin konnte nicht geladen werden. Stattdessen Standard-Skin laden?", -1), _
				MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, _
				acore.Loc("Fehler", -1)) = MsgBoxResult.Yes Then
					askin.LoadSkin(askin.DefaultSkin)
				Else
					acore.Shutdown()
				End If
			End If
		End If

		Me.Opacity = acore.WindowOpacity
		Me.TopMost = acore.AlwaysTopMost

		Me.Visible = True
	End Sub

	Private Sub frmAudia_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
	Handles Me.MouseClick

		If e.Button = Windows.Forms.MouseButtons.Left Then
			askin.SkinEvent_Click(sender, e)
		End If

		If e.Button = Windows.Forms.MouseButtons.Right Then
			'Kontextmenü dort anzeigen, wo auch geklickt wurde
			frmMenu.Menu.Show(CType(sender, Control), New Point(e.X, e.Y))
		End If

	End Sub

	Private Sub frmAudia_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
	Handles Me.MouseDown

		If e.Button = Windows.Forms.MouseButtons.Left Then
			Me.DragMode = True
			' Example: with the cursor at (500, 300) and the window at (450, 280), this stores
			' (50, 20); moving the cursor to (600, 400) then puts the window at (550, 380) in
			' MouseMove.
			Me.DragStartX = MousePosition.X - Me.Location.X
			Me.DragStartY = MousePosition.Y - Me.Location.Y
		End If
	End Sub

	Private Sub frmAudia_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
	Handles Me.MouseMove

		' MousePosition is in screen coordinates, the same space as Location for this top-level
		' form, so subtracting the stored offset keeps the grab point under the cursor.
		If Me.DragMode Then Me.Location = New Point(MousePosition.X - Me.DragStartX, MousePosition.Y - Me.DragStartY)
	End Sub

	Private Sub frmAudia_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
	Handles Me.MouseUp
		' Ends the drag; otherwise MouseMove would keep moving the window after the button is
		' released.
		Me.DragMode = False
	End Sub

	Private Sub ExecMyScriptCommand(ByVal ScriptCommand As String)
		askin.ExecScriptCommand(ScriptCommand, Me)
	End Sub
End Class
