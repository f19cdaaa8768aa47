<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSongtext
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSongtext))
        Me.panTop = New System.Windows.Forms.Panel
        Me.cbResults = New System.Windows.Forms.ComboBox
        Me.butUpdate = New System.Windows.Forms.Button
        Me.butSaveAs = New System.Windows.Forms.Button
        Me.butMore = New System.Windows.Forms.Button
        Me.WebBrowser = New System.Windows.Forms.WebBrowser
        Me.panTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.cbResults)
        Me.panTop.Controls.Add(Me.butUpdate)
        Me.panTop.Controls.Add(Me.butSaveAs)
        Me.panTop.Controls.Add(Me.butMore)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(614, 23)
        Me.panTop.TabIndex = 2
        '
        'cbResults
        '
        Me.cbResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbResults.FormattingEnabled = True
        Me.cbResults.Location = New System.Drawing.Point(0, 0)
        Me.cbResults.Name = "cbResults"
        Me.cbResults.Size = New System.Drawing.Size(395, 21)
        Me.cbResults.TabIndex = 9
        '
        'butUpdate
        '
        Me.butUpdate.Dock = System.Windows.Forms.DockStyle.Right
        Me.butUpdate.Location = New System.Drawing.Point(395, 0)
        Me.butUpdate.Name = "butUpdate"
        Me.butUpdate.Size = New System.Drawing.Size(73, 23)
        Me.butUpdate.TabIndex = 8
        Me.butUpdate.Text = "Update"
        Me.butUpdate.UseVisualStyleBackColor = True
        '
        'butSaveAs
        '
        Me.butSaveAs.Dock = System.Windows.Forms.DockStyle.Right
        Me.butSaveAs.Location = New System.Drawing.Point(468, 0)
        Me.butSaveAs.Name = "butSaveAs"
        Me.butSaveAs.Size = New System.Drawing.Size(73, 23)
        Me.butSaveAs.TabIndex = 6
        Me.butSaveAs.Text = "Speichern..."
        Me.butSaveAs.UseVisualStyleBackColor = True
        '
        'butMore
        '
        Me.butMore.Dock = System.Windows.Forms.DockStyle.Right
        Me.butMore.Location = New System.Drawing.Point(541, 0)
        Me.butMore.Name = "butMore"
        Me.butMore.Size = New System.Drawing.Size(73, 23)
        Me.butMore.TabIndex = 4
        Me.butMore.Text = "Mehr..."
        Me.butMore.UseVisualStyleBackColor = True
        '
        'WebBrowser
        '
        Me.WebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser.Location = New System.Drawing.Point(0, 23)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(614, 354)
        Me.WebBrowser.TabIndex = 3
        '
        'frmSongtext
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 377)
        Me.Controls.Add(Me.WebBrowser)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(235, 62)
        Me.Name = "frmSongtext"
        Me.Text = "Songtext"
        Me.panTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents butMore As System.Windows.Forms.Button
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents butSaveAs As System.Windows.Forms.Button
    Friend WithEvents cbResults As System.Windows.Forms.ComboBox
    Friend WithEvents butUpdate As System.Windows.Forms.Button
End Class
