<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFavorits
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFavorits))
        Me.butDown = New System.Windows.Forms.Button()
        Me.butUp = New System.Windows.Forms.Button()
        Me.butDelete = New System.Windows.Forms.Button()
        Me.panButtons = New System.Windows.Forms.Panel()
        Me.butAdd = New System.Windows.Forms.Button()
        Me.butEdit = New System.Windows.Forms.Button()
        Me.butPlay = New System.Windows.Forms.Button()
        Me.lvFavorits = New System.Windows.Forms.ListView()
        Me.colTitle = New System.Windows.Forms.ColumnHeader()
        Me.colTarget = New System.Windows.Forms.ColumnHeader()
        Me.panButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'butDown
        '
        Me.butDown.Location = New System.Drawing.Point(3, 128)
        Me.butDown.Name = "butDown"
        Me.butDown.Size = New System.Drawing.Size(72, 20)
        Me.butDown.TabIndex = 4
        Me.butDown.Text = "Runter"
        Me.butDown.UseVisualStyleBackColor = True
        '
        'butUp
        '
        Me.butUp.Location = New System.Drawing.Point(3, 107)
        Me.butUp.Name = "butUp"
        Me.butUp.Size = New System.Drawing.Size(72, 20)
        Me.butUp.TabIndex = 3
        Me.butUp.Text = "Hoch"
        Me.butUp.UseVisualStyleBackColor = True
        '
        'butDelete
        '
        Me.butDelete.Location = New System.Drawing.Point(3, 75)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(72, 20)
        Me.butDelete.TabIndex = 2
        Me.butDelete.Text = "Löschen"
        Me.butDelete.UseVisualStyleBackColor = True
        '
        'panButtons
        '
        Me.panButtons.BackColor = System.Drawing.SystemColors.Control
        Me.panButtons.Controls.Add(Me.butAdd)
        Me.panButtons.Controls.Add(Me.butDown)
        Me.panButtons.Controls.Add(Me.butUp)
        Me.panButtons.Controls.Add(Me.butDelete)
        Me.panButtons.Controls.Add(Me.butEdit)
        Me.panButtons.Controls.Add(Me.butPlay)
        Me.panButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.panButtons.Location = New System.Drawing.Point(344, 0)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Size = New System.Drawing.Size(78, 152)
        Me.panButtons.TabIndex = 1
        '
        'butAdd
        '
        Me.butAdd.Location = New System.Drawing.Point(3, 24)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(72, 20)
        Me.butAdd.TabIndex = 5
        Me.butAdd.Text = "Hinzufügen"
        Me.butAdd.UseVisualStyleBackColor = True
        '
        'butEdit
        '
        Me.butEdit.Location = New System.Drawing.Point(3, 54)
        Me.butEdit.Name = "butEdit"
        Me.butEdit.Size = New System.Drawing.Size(72, 20)
        Me.butEdit.TabIndex = 1
        Me.butEdit.Text = "Bearbeiten"
        Me.butEdit.UseVisualStyleBackColor = True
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
        'lvFavorits
        '
        Me.lvFavorits.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTitle, Me.colTarget})
        Me.lvFavorits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFavorits.Location = New System.Drawing.Point(0, 0)
        Me.lvFavorits.Name = "lvFavorits"
        Me.lvFavorits.Size = New System.Drawing.Size(344, 152)
        Me.lvFavorits.TabIndex = 2
        Me.lvFavorits.UseCompatibleStateImageBehavior = False
        Me.lvFavorits.View = System.Windows.Forms.View.Details
        '
        'colTitle
        '
        Me.colTitle.Text = "Titel"
        Me.colTitle.Width = 163
        '
        'colTarget
        '
        Me.colTarget.Text = "Ziel"
        Me.colTarget.Width = 159
        '
        'frmFavorits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 152)
        Me.Controls.Add(Me.lvFavorits)
        Me.Controls.Add(Me.panButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(180, 186)
        Me.Name = "frmFavorits"
        Me.Text = "Favoriten"
        Me.panButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butDown As System.Windows.Forms.Button
    Friend WithEvents butUp As System.Windows.Forms.Button
    Friend WithEvents butDelete As System.Windows.Forms.Button
    Friend WithEvents panButtons As System.Windows.Forms.Panel
    Friend WithEvents butEdit As System.Windows.Forms.Button
    Friend WithEvents butPlay As System.Windows.Forms.Button
    Friend WithEvents lvFavorits As System.Windows.Forms.ListView
    Friend WithEvents colTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTarget As System.Windows.Forms.ColumnHeader
    Friend WithEvents butAdd As System.Windows.Forms.Button
End Class
