<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMedium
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
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.txtFilename = New System.Windows.Forms.TextBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.lblArtist = New System.Windows.Forms.Label()
        Me.txtArtist = New System.Windows.Forms.TextBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.txtType = New System.Windows.Forms.TextBox()
        Me.lblPlayLen = New System.Windows.Forms.Label()
        Me.txtPlayLen = New System.Windows.Forms.TextBox()
        Me.lblStars = New System.Windows.Forms.Label()
        Me.txtStars = New System.Windows.Forms.TextBox()
        Me.butClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(12, 18)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(70, 13)
        Me.lblFilename.TabIndex = 0
        Me.lblFilename.Text = "Dateiname:"
        '
        'txtFilename
        '
        Me.txtFilename.BackColor = System.Drawing.Color.White
        Me.txtFilename.Location = New System.Drawing.Point(90, 15)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        Me.txtFilename.Size = New System.Drawing.Size(282, 20)
        Me.txtFilename.TabIndex = 1
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(12, 44)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(70, 13)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Titel:"
        '
        'txtTitle
        '
        Me.txtTitle.BackColor = System.Drawing.Color.White
        Me.txtTitle.Location = New System.Drawing.Point(90, 41)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.ReadOnly = True
        Me.txtTitle.Size = New System.Drawing.Size(282, 20)
        Me.txtTitle.TabIndex = 3
        '
        'lblArtist
        '
        Me.lblArtist.AutoSize = True
        Me.lblArtist.Location = New System.Drawing.Point(12, 70)
        Me.lblArtist.Name = "lblArtist"
        Me.lblArtist.Size = New System.Drawing.Size(70, 13)
        Me.lblArtist.TabIndex = 4
        Me.lblArtist.Text = "Interpret:"
        '
        'txtArtist
        '
        Me.txtArtist.BackColor = System.Drawing.Color.White
        Me.txtArtist.Location = New System.Drawing.Point(90, 67)
        Me.txtArtist.Name = "txtArtist"
        Me.txtArtist.ReadOnly = True
        Me.txtArtist.Size = New System.Drawing.Size(282, 20)
        Me.txtArtist.TabIndex = 5
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(12, 96)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(70, 13)
        Me.lblType.TabIndex = 6
        Me.lblType.Text = "Typ:"
        '
        'txtType
        '
        Me.txtType.BackColor = System.Drawing.Color.White
        Me.txtType.Location = New System.Drawing.Point(90, 93)
        Me.txtType.Name = "txtType"
        Me.txtType.ReadOnly = True
        Me.txtType.Size = New System.Drawing.Size(282, 20)
        Me.txtType.TabIndex = 7
        '
        'lblPlayLen
        '
        Me.lblPlayLen.AutoSize = True
        Me.lblPlayLen.Location = New System.Drawing.Point(12, 122)
        Me.lblPlayLen.Name = "lblPlayLen"
        Me.lblPlayLen.Size = New System.Drawing.Size(70, 13)
        Me.lblPlayLen.TabIndex = 8
        Me.lblPlayLen.Text = "Spieldauer:"
        '
        'txtPlayLen
        '
        Me.txtPlayLen.BackColor = System.Drawing.Color.White
        Me.txtPlayLen.Location = New System.Drawing.Point(90, 119)
        Me.txtPlayLen.Name = "txtPlayLen"
        Me.txtPlayLen.ReadOnly = True
        Me.txtPlayLen.Size = New System.Drawing.Size(282, 20)
        Me.txtPlayLen.TabIndex = 9
        '
        'lblStars
        '
        Me.lblStars.AutoSize = True
        Me.lblStars.Location = New System.Drawing.Point(12, 148)
        Me.lblStars.Name = "lblStars"
        Me.lblStars.Size = New System.Drawing.Size(70, 13)
        Me.lblStars.TabIndex = 10
        Me.lblStars.Text = "Bewertung:"
        '
        'txtStars
        '
        Me.txtStars.BackColor = System.Drawing.Color.White
        Me.txtStars.Location = New System.Drawing.Point(90, 145)
        Me.txtStars.Name = "txtStars"
        Me.txtStars.ReadOnly = True
        Me.txtStars.Size = New System.Drawing.Size(282, 20)
        Me.txtStars.TabIndex = 11
        '
        'butClose
        '
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClose.Location = New System.Drawing.Point(289, 177)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(83, 25)
        Me.butClose.TabIndex = 12
        Me.butClose.Text = "Schließen"
        Me.butClose.UseVisualStyleBackColor = True
        '
        'frmMedium
        '
        Me.AcceptButton = Me.butClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butClose
        Me.ClientSize = New System.Drawing.Size(384, 214)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.txtStars)
        Me.Controls.Add(Me.lblStars)
        Me.Controls.Add(Me.txtPlayLen)
        Me.Controls.Add(Me.lblPlayLen)
        Me.Controls.Add(Me.txtType)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.txtArtist)
        Me.Controls.Add(Me.lblArtist)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.lblFilename)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMedium"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Medium - Eigenschaften"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblArtist As System.Windows.Forms.Label
    Friend WithEvents txtArtist As System.Windows.Forms.TextBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents lblPlayLen As System.Windows.Forms.Label
    Friend WithEvents txtPlayLen As System.Windows.Forms.TextBox
    Friend WithEvents lblStars As System.Windows.Forms.Label
    Friend WithEvents txtStars As System.Windows.Forms.TextBox
    Friend WithEvents butClose As System.Windows.Forms.Button
End Class
