<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSkins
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSkins))
        Me.panBottomBar = New System.Windows.Forms.Panel
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblAuthor = New System.Windows.Forms.Label
        Me.lblInfoCaption = New System.Windows.Forms.Label
        Me.lblAuthorCaption = New System.Windows.Forms.Label
        Me.butAbort = New System.Windows.Forms.Button
        Me.butApply = New System.Windows.Forms.Button
        Me.lstSkinnames = New System.Windows.Forms.ListBox
        Me.panPreview = New System.Windows.Forms.Panel
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.panBottomBar.SuspendLayout()
        Me.panPreview.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panBottomBar
        '
        Me.panBottomBar.Controls.Add(Me.lblInfo)
        Me.panBottomBar.Controls.Add(Me.lblAuthor)
        Me.panBottomBar.Controls.Add(Me.lblInfoCaption)
        Me.panBottomBar.Controls.Add(Me.lblAuthorCaption)
        Me.panBottomBar.Controls.Add(Me.butAbort)
        Me.panBottomBar.Controls.Add(Me.butApply)
        Me.panBottomBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottomBar.Location = New System.Drawing.Point(0, 209)
        Me.panBottomBar.Name = "panBottomBar"
        Me.panBottomBar.Size = New System.Drawing.Size(624, 80)
        Me.panBottomBar.TabIndex = 0
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblInfo.Location = New System.Drawing.Point(199, 43)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(37, 13)
        Me.lblInfo.TabIndex = 5
        Me.lblInfo.Text = "<Info>"
        '
        'lblAuthor
        '
        Me.lblAuthor.AutoSize = True
        Me.lblAuthor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAuthor.Location = New System.Drawing.Point(199, 16)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(44, 13)
        Me.lblAuthor.TabIndex = 4
        Me.lblAuthor.Text = "<Autor>"
        '
        'lblInfoCaption
        '
        Me.lblInfoCaption.AutoSize = True
        Me.lblInfoCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblInfoCaption.Location = New System.Drawing.Point(148, 43)
        Me.lblInfoCaption.Name = "lblInfoCaption"
        Me.lblInfoCaption.Size = New System.Drawing.Size(28, 13)
        Me.lblInfoCaption.TabIndex = 3
        Me.lblInfoCaption.Text = "Info:"
        '
        'lblAuthorCaption
        '
        Me.lblAuthorCaption.AutoSize = True
        Me.lblAuthorCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAuthorCaption.Location = New System.Drawing.Point(148, 16)
        Me.lblAuthorCaption.Name = "lblAuthorCaption"
        Me.lblAuthorCaption.Size = New System.Drawing.Size(35, 13)
        Me.lblAuthorCaption.TabIndex = 2
        Me.lblAuthorCaption.Text = "Autor:"
        '
        'butAbort
        '
        Me.butAbort.Location = New System.Drawing.Point(23, 43)
        Me.butAbort.Name = "butAbort"
        Me.butAbort.Size = New System.Drawing.Size(95, 23)
        Me.butAbort.TabIndex = 1
        Me.butAbort.Text = "Schließen"
        Me.butAbort.UseVisualStyleBackColor = True
        '
        'butApply
        '
        Me.butApply.Location = New System.Drawing.Point(23, 14)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(95, 23)
        Me.butApply.TabIndex = 0
        Me.butApply.Text = "Verwenden"
        Me.butApply.UseVisualStyleBackColor = True
        '
        'lstSkinnames
        '
        Me.lstSkinnames.BackColor = System.Drawing.SystemColors.Control
        Me.lstSkinnames.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstSkinnames.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSkinnames.FormattingEnabled = True
        Me.lstSkinnames.IntegralHeight = False
        Me.lstSkinnames.ItemHeight = 16
        Me.lstSkinnames.Location = New System.Drawing.Point(0, 0)
        Me.lstSkinnames.Name = "lstSkinnames"
        Me.lstSkinnames.Size = New System.Drawing.Size(134, 209)
        Me.lstSkinnames.TabIndex = 1
        '
        'panPreview
        '
        Me.panPreview.BackColor = System.Drawing.Color.White
        Me.panPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panPreview.Controls.Add(Me.picPreview)
        Me.panPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPreview.Location = New System.Drawing.Point(134, 0)
        Me.panPreview.Name = "panPreview"
        Me.panPreview.Size = New System.Drawing.Size(490, 209)
        Me.panPreview.TabIndex = 2
        '
        'picPreview
        '
        Me.picPreview.Location = New System.Drawing.Point(39, 90)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(305, 54)
        Me.picPreview.TabIndex = 0
        Me.picPreview.TabStop = False
        '
        'frmSkins
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 289)
        Me.Controls.Add(Me.panPreview)
        Me.Controls.Add(Me.lstSkinnames)
        Me.Controls.Add(Me.panBottomBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(308, 140)
        Me.Name = "frmSkins"
        Me.Text = "Skinauswahl"
        Me.panBottomBar.ResumeLayout(False)
        Me.panBottomBar.PerformLayout()
        Me.panPreview.ResumeLayout(False)
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panBottomBar As System.Windows.Forms.Panel
    Friend WithEvents lstSkinnames As System.Windows.Forms.ListBox
    Friend WithEvents panPreview As System.Windows.Forms.Panel
    Friend WithEvents butAbort As System.Windows.Forms.Button
    Friend WithEvents butApply As System.Windows.Forms.Button
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfoCaption As System.Windows.Forms.Label
    Friend WithEvents lblAuthorCaption As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
End Class
