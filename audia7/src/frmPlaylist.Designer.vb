<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlaylist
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlaylist))
        Me.panButtons = New System.Windows.Forms.Panel()
        Me.butRemoveMedium = New System.Windows.Forms.Button()
        Me.butClear = New System.Windows.Forms.Button()
        Me.butSave = New System.Windows.Forms.Button()
        Me.butLaden = New System.Windows.Forms.Button()
        Me.butPlay = New System.Windows.Forms.Button()
        Me.lvPlaylist = New System.Windows.Forms.ListView()
        Me.colTitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLength = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.panButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'panButtons
        '
        Me.panButtons.BackColor = System.Drawing.SystemColors.Control
        Me.panButtons.Controls.Add(Me.butRemoveMedium)
        Me.panButtons.Controls.Add(Me.butClear)
        Me.panButtons.Controls.Add(Me.butSave)
        Me.panButtons.Controls.Add(Me.butLaden)
        Me.panButtons.Controls.Add(Me.butPlay)
        Me.panButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.panButtons.Location = New System.Drawing.Point(265, 0)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Size = New System.Drawing.Size(78, 131)
        Me.panButtons.TabIndex = 0
        '
        'butRemoveMedium
        '
        Me.butRemoveMedium.Location = New System.Drawing.Point(3, 108)
        Me.butRemoveMedium.Name = "butRemoveMedium"
        Me.butRemoveMedium.Size = New System.Drawing.Size(72, 20)
        Me.butRemoveMedium.TabIndex = 4
        Me.butRemoveMedium.Text = "Entfernen"
        Me.butRemoveMedium.UseVisualStyleBackColor = True
        '
        'butClear
        '
        Me.butClear.Location = New System.Drawing.Point(3, 87)
        Me.butClear.Name = "butClear"
        Me.butClear.Size = New System.Drawing.Size(72, 20)
        Me.butClear.TabIndex = 3
        Me.butClear.Text = "Leeren"
        Me.butClear.UseVisualStyleBackColor = True
        '
        'butSave
        '
        Me.butSave.Location = New System.Drawing.Point(3, 55)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(72, 20)
        Me.butSave.TabIndex = 2
        Me.butSave.Text = "Speichern..."
        Me.butSave.UseVisualStyleBackColor = True
        '
        'butLaden
        '
        Me.butLaden.Location = New System.Drawing.Point(3, 34)
        Me.butLaden.Name = "butLaden"
        Me.butLaden.Size = New System.Drawing.Size(72, 20)
        Me.butLaden.TabIndex = 1
        Me.butLaden.Text = "Laden..."
        Me.butLaden.UseVisualStyleBackColor = True
        '
        'butPlay
        '
        Me.butPlay.Location = New System.Drawing.Point(3, 3)
        Me.butPlay.Name = "butPlay"
        Me.butPlay.Size = New System.Drawing.Size(72, 20)
        Me.butPlay.TabIndex = 0
        Me.butPlay.Text = "Abspielen"
        Me.butPlay.UseVisualStyleBackColor = True
        '
        'lvPlaylist
        '
        Me.lvPlaylist.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTitle, Me.colLength})
        Me.lvPlaylist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvPlaylist.Location = New System.Drawing.Point(0, 0)
        Me.lvPlaylist.Name = "lvPlaylist"
        Me.lvPlaylist.Size = New System.Drawing.Size(265, 131)
        Me.lvPlaylist.TabIndex = 1
        Me.lvPlaylist.UseCompatibleStateImageBehavior = False
        Me.lvPlaylist.View = System.Windows.Forms.View.Details
        '
        'colTitle
        '
        Me.colTitle.Text = "Titel"
        Me.colTitle.Width = 201
        '
        'colLength
        '
        Me.colLength.Text = "Länge"
        Me.colLength.Width = 42
        '
        'frmPlaylist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(343, 131)
        Me.Controls.Add(Me.lvPlaylist)
        Me.Controls.Add(Me.panButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(180, 165)
        Me.Name = "frmPlaylist"
        Me.Text = "Playliste"
        Me.panButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panButtons As System.Windows.Forms.Panel
    Friend WithEvents butSave As System.Windows.Forms.Button
    Friend WithEvents butLaden As System.Windows.Forms.Button
    Friend WithEvents butPlay As System.Windows.Forms.Button
    Friend WithEvents lvPlaylist As System.Windows.Forms.ListView
    Friend WithEvents colTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLength As System.Windows.Forms.ColumnHeader
    Friend WithEvents butClear As System.Windows.Forms.Button
    Friend WithEvents butRemoveMedium As System.Windows.Forms.Button
End Class
