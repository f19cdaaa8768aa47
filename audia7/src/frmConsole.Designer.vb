<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsole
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsole))
        Me.panPrompt = New System.Windows.Forms.Panel
        Me.lblCommando = New System.Windows.Forms.Label
        Me.txtCommand = New System.Windows.Forms.TextBox
        Me.SplitContainerLower = New System.Windows.Forms.SplitContainer
        Me.SplitContainerUpper = New System.Windows.Forms.SplitContainer
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.tpGlobalObs = New System.Windows.Forms.TabPage
        Me.txtGlobalObs = New System.Windows.Forms.TextBox
        Me.tpScript = New System.Windows.Forms.TabPage
        Me.txtScript = New System.Windows.Forms.TextBox
        Me.panScript = New System.Windows.Forms.Panel
        Me.lblScript = New System.Windows.Forms.Label
        Me.tpSettings = New System.Windows.Forms.TabPage
        Me.txtSettingsFile = New System.Windows.Forms.TextBox
        Me.txtGlobalLog = New System.Windows.Forms.TextBox
        Me.panGlobalLog = New System.Windows.Forms.Panel
        Me.butClearBlobalLog = New System.Windows.Forms.Button
        Me.lblGlobalLog = New System.Windows.Forms.Label
        Me.lstCommandLog = New System.Windows.Forms.ListBox
        Me.panCommandLog = New System.Windows.Forms.Panel
        Me.butClearCommandLog = New System.Windows.Forms.Button
        Me.lblCommandLog = New System.Windows.Forms.Label
        Me.panPrompt.SuspendLayout()
        Me.SplitContainerLower.Panel1.SuspendLayout()
        Me.SplitContainerLower.Panel2.SuspendLayout()
        Me.SplitContainerLower.SuspendLayout()
        Me.SplitContainerUpper.Panel1.SuspendLayout()
        Me.SplitContainerUpper.Panel2.SuspendLayout()
        Me.SplitContainerUpper.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tpGlobalObs.SuspendLayout()
        Me.tpScript.SuspendLayout()
        Me.panScript.SuspendLayout()
        Me.tpSettings.SuspendLayout()
        Me.panGlobalLog.SuspendLayout()
        Me.panCommandLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'panPrompt
        '
        Me.panPrompt.Controls.Add(Me.lblCommando)
        Me.panPrompt.Controls.Add(Me.txtCommand)
        Me.panPrompt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panPrompt.Location = New System.Drawing.Point(0, 615)
        Me.panPrompt.Name = "panPrompt"
        Me.panPrompt.Size = New System.Drawing.Size(620, 38)
        Me.panPrompt.TabIndex = 0
        '
        'lblCommando
        '
        Me.lblCommando.AutoSize = True
        Me.lblCommando.Location = New System.Drawing.Point(8, 13)
        Me.lblCommando.Name = "lblCommando"
        Me.lblCommando.Size = New System.Drawing.Size(40, 13)
        Me.lblCommando.TabIndex = 1
        Me.lblCommando.Text = "Befehl:"
        '
        'txtCommand
        '
        Me.txtCommand.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCommand.Location = New System.Drawing.Point(49, 9)
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(559, 20)
        Me.txtCommand.TabIndex = 0
        '
        'SplitContainerLower
        '
        Me.SplitContainerLower.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerLower.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainerLower.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerLower.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerLower.Name = "SplitContainerLower"
        Me.SplitContainerLower.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerLower.Panel1
        '
        Me.SplitContainerLower.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerLower.Panel1.Controls.Add(Me.SplitContainerUpper)
        '
        'SplitContainerLower.Panel2
        '
        Me.SplitContainerLower.Panel2.Controls.Add(Me.lstCommandLog)
        Me.SplitContainerLower.Panel2.Controls.Add(Me.panCommandLog)
        Me.SplitContainerLower.Size = New System.Drawing.Size(620, 615)
        Me.SplitContainerLower.SplitterDistance = 479
        Me.SplitContainerLower.TabIndex = 1
        '
        'SplitContainerUpper
        '
        Me.SplitContainerUpper.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerUpper.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainerUpper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerUpper.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerUpper.Name = "SplitContainerUpper"
        Me.SplitContainerUpper.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerUpper.Panel1
        '
        Me.SplitContainerUpper.Panel1.Controls.Add(Me.TabControl)
        '
        'SplitContainerUpper.Panel2
        '
        Me.SplitContainerUpper.Panel2.Controls.Add(Me.txtGlobalLog)
        Me.SplitContainerUpper.Panel2.Controls.Add(Me.panGlobalLog)
        Me.SplitContainerUpper.Size = New System.Drawing.Size(620, 479)
        Me.SplitContainerUpper.SplitterDistance = 323
        Me.SplitContainerUpper.TabIndex = 0
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tpGlobalObs)
        Me.TabControl.Controls.Add(Me.tpScript)
        Me.TabControl.Controls.Add(Me.tpSettings)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(616, 319)
        Me.TabControl.TabIndex = 0
        '
        'tpGlobalObs
        '
        Me.tpGlobalObs.Controls.Add(Me.txtGlobalObs)
        Me.tpGlobalObs.Location = New System.Drawing.Point(4, 22)
        Me.tpGlobalObs.Name = "tpGlobalObs"
        Me.tpGlobalObs.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGlobalObs.Size = New System.Drawing.Size(608, 293)
        Me.tpGlobalObs.TabIndex = 1
        Me.tpGlobalObs.Text = "Globale Überwachung"
        Me.tpGlobalObs.UseVisualStyleBackColor = True
        '
        'txtGlobalObs
        '
        Me.txtGlobalObs.BackColor = System.Drawing.Color.White
        Me.txtGlobalObs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGlobalObs.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGlobalObs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtGlobalObs.Location = New System.Drawing.Point(3, 3)
        Me.txtGlobalObs.Multiline = True
        Me.txtGlobalObs.Name = "txtGlobalObs"
        Me.txtGlobalObs.ReadOnly = True
        Me.txtGlobalObs.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtGlobalObs.Size = New System.Drawing.Size(602, 287)
        Me.txtGlobalObs.TabIndex = 6
        Me.txtGlobalObs.WordWrap = False
        '
        'tpScript
        '
        Me.tpScript.Controls.Add(Me.txtScript)
        Me.tpScript.Controls.Add(Me.panScript)
        Me.tpScript.Location = New System.Drawing.Point(4, 22)
        Me.tpScript.Name = "tpScript"
        Me.tpScript.Padding = New System.Windows.Forms.Padding(3)
        Me.tpScript.Size = New System.Drawing.Size(608, 293)
        Me.tpScript.TabIndex = 0
        Me.tpScript.Text = "Skript"
        Me.tpScript.UseVisualStyleBackColor = True
        '
        'txtScript
        '
        Me.txtScript.BackColor = System.Drawing.Color.White
        Me.txtScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScript.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScript.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtScript.Location = New System.Drawing.Point(3, 24)
        Me.txtScript.Multiline = True
        Me.txtScript.Name = "txtScript"
        Me.txtScript.ReadOnly = True
        Me.txtScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtScript.Size = New System.Drawing.Size(602, 266)
        Me.txtScript.TabIndex = 6
        Me.txtScript.WordWrap = False
        '
        'panScript
        '
        Me.panScript.BackColor = System.Drawing.SystemColors.Control
        Me.panScript.Controls.Add(Me.lblScript)
        Me.panScript.Dock = System.Windows.Forms.DockStyle.Top
        Me.panScript.Location = New System.Drawing.Point(3, 3)
        Me.panScript.Name = "panScript"
        Me.panScript.Size = New System.Drawing.Size(602, 21)
        Me.panScript.TabIndex = 4
        '
        'lblScript
        '
        Me.lblScript.AutoSize = True
        Me.lblScript.Location = New System.Drawing.Point(10, 6)
        Me.lblScript.Name = "lblScript"
        Me.lblScript.Size = New System.Drawing.Size(37, 13)
        Me.lblScript.TabIndex = 0
        Me.lblScript.Text = "Skript:"
        '
        'tpSettings
        '
        Me.tpSettings.Controls.Add(Me.txtSettingsFile)
        Me.tpSettings.Location = New System.Drawing.Point(4, 22)
        Me.tpSettings.Name = "tpSettings"
        Me.tpSettings.Size = New System.Drawing.Size(608, 293)
        Me.tpSettings.TabIndex = 2
        Me.tpSettings.Text = "Settings.ini"
        Me.tpSettings.UseVisualStyleBackColor = True
        '
        'txtSettingsFile
        '
        Me.txtSettingsFile.BackColor = System.Drawing.Color.White
        Me.txtSettingsFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSettingsFile.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSettingsFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSettingsFile.Location = New System.Drawing.Point(0, 0)
        Me.txtSettingsFile.Multiline = True
        Me.txtSettingsFile.Name = "txtSettingsFile"
        Me.txtSettingsFile.ReadOnly = True
        Me.txtSettingsFile.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSettingsFile.Size = New System.Drawing.Size(608, 293)
        Me.txtSettingsFile.TabIndex = 7
        Me.txtSettingsFile.WordWrap = False
        '
        'txtGlobalLog
        '
        Me.txtGlobalLog.BackColor = System.Drawing.Color.White
        Me.txtGlobalLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGlobalLog.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGlobalLog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtGlobalLog.Location = New System.Drawing.Point(0, 21)
        Me.txtGlobalLog.Multiline = True
        Me.txtGlobalLog.Name = "txtGlobalLog"
        Me.txtGlobalLog.ReadOnly = True
        Me.txtGlobalLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtGlobalLog.Size = New System.Drawing.Size(616, 127)
        Me.txtGlobalLog.TabIndex = 5
        Me.txtGlobalLog.WordWrap = False
        '
        'panGlobalLog
        '
        Me.panGlobalLog.BackColor = System.Drawing.SystemColors.Control
        Me.panGlobalLog.Controls.Add(Me.butClearBlobalLog)
        Me.panGlobalLog.Controls.Add(Me.lblGlobalLog)
        Me.panGlobalLog.Dock = System.Windows.Forms.DockStyle.Top
        Me.panGlobalLog.Location = New System.Drawing.Point(0, 0)
        Me.panGlobalLog.Name = "panGlobalLog"
        Me.panGlobalLog.Size = New System.Drawing.Size(616, 21)
        Me.panGlobalLog.TabIndex = 3
        '
        'butClearBlobalLog
        '
        Me.butClearBlobalLog.Location = New System.Drawing.Point(543, 0)
        Me.butClearBlobalLog.Name = "butClearBlobalLog"
        Me.butClearBlobalLog.Size = New System.Drawing.Size(54, 21)
        Me.butClearBlobalLog.TabIndex = 2
        Me.butClearBlobalLog.Text = "Leeren"
        Me.butClearBlobalLog.UseVisualStyleBackColor = True
        '
        'lblGlobalLog
        '
        Me.lblGlobalLog.AutoSize = True
        Me.lblGlobalLog.Location = New System.Drawing.Point(10, 6)
        Me.lblGlobalLog.Name = "lblGlobalLog"
        Me.lblGlobalLog.Size = New System.Drawing.Size(70, 13)
        Me.lblGlobalLog.TabIndex = 0
        Me.lblGlobalLog.Text = "Globaler Log:"
        '
        'lstCommandLog
        '
        Me.lstCommandLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCommandLog.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCommandLog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstCommandLog.FormattingEnabled = True
        Me.lstCommandLog.Location = New System.Drawing.Point(0, 21)
        Me.lstCommandLog.Name = "lstCommandLog"
        Me.lstCommandLog.ScrollAlwaysVisible = True
        Me.lstCommandLog.Size = New System.Drawing.Size(616, 95)
        Me.lstCommandLog.TabIndex = 2
        '
        'panCommandLog
        '
        Me.panCommandLog.BackColor = System.Drawing.SystemColors.Control
        Me.panCommandLog.Controls.Add(Me.butClearCommandLog)
        Me.panCommandLog.Controls.Add(Me.lblCommandLog)
        Me.panCommandLog.Dock = System.Windows.Forms.DockStyle.Top
        Me.panCommandLog.Location = New System.Drawing.Point(0, 0)
        Me.panCommandLog.Name = "panCommandLog"
        Me.panCommandLog.Size = New System.Drawing.Size(616, 21)
        Me.panCommandLog.TabIndex = 1
        '
        'butClearCommandLog
        '
        Me.butClearCommandLog.Location = New System.Drawing.Point(543, 0)
        Me.butClearCommandLog.Name = "butClearCommandLog"
        Me.butClearCommandLog.Size = New System.Drawing.Size(54, 21)
        Me.butClearCommandLog.TabIndex = 1
        Me.butClearCommandLog.Text = "Leeren"
        Me.butClearCommandLog.UseVisualStyleBackColor = True
        '
        'lblCommandLog
        '
        Me.lblCommandLog.AutoSize = True
        Me.lblCommandLog.Location = New System.Drawing.Point(10, 6)
        Me.lblCommandLog.Name = "lblCommandLog"
        Me.lblCommandLog.Size = New System.Drawing.Size(59, 13)
        Me.lblCommandLog.TabIndex = 0
        Me.lblCommandLog.Text = "Befehlslog:"
        '
        'frmConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 653)
        Me.Controls.Add(Me.SplitContainerLower)
        Me.Controls.Add(Me.panPrompt)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConsole"
        Me.Text = "Konsole"
        Me.panPrompt.ResumeLayout(False)
        Me.panPrompt.PerformLayout()
        Me.SplitContainerLower.Panel1.ResumeLayout(False)
        Me.SplitContainerLower.Panel2.ResumeLayout(False)
        Me.SplitContainerLower.ResumeLayout(False)
        Me.SplitContainerUpper.Panel1.ResumeLayout(False)
        Me.SplitContainerUpper.Panel2.ResumeLayout(False)
        Me.SplitContainerUpper.Panel2.PerformLayout()
        Me.SplitContainerUpper.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.tpGlobalObs.ResumeLayout(False)
        Me.tpGlobalObs.PerformLayout()
        Me.tpScript.ResumeLayout(False)
        Me.tpScript.PerformLayout()
        Me.panScript.ResumeLayout(False)
        Me.panScript.PerformLayout()
        Me.tpSettings.ResumeLayout(False)
        Me.tpSettings.PerformLayout()
        Me.panGlobalLog.ResumeLayout(False)
        Me.panGlobalLog.PerformLayout()
        Me.panCommandLog.ResumeLayout(False)
        Me.panCommandLog.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panPrompt As System.Windows.Forms.Panel
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainerLower As System.Windows.Forms.SplitContainer
    Friend WithEvents panCommandLog As System.Windows.Forms.Panel
    Friend WithEvents lblCommandLog As System.Windows.Forms.Label
    Friend WithEvents lblCommando As System.Windows.Forms.Label
    Friend WithEvents SplitContainerUpper As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tpScript As System.Windows.Forms.TabPage
    Friend WithEvents tpGlobalObs As System.Windows.Forms.TabPage
    Friend WithEvents panGlobalLog As System.Windows.Forms.Panel
    Friend WithEvents lblGlobalLog As System.Windows.Forms.Label
    Friend WithEvents txtGlobalLog As System.Windows.Forms.TextBox
    Friend WithEvents lstCommandLog As System.Windows.Forms.ListBox
    Friend WithEvents butClearCommandLog As System.Windows.Forms.Button
    Friend WithEvents butClearBlobalLog As System.Windows.Forms.Button
    Friend WithEvents panScript As System.Windows.Forms.Panel
    Friend WithEvents lblScript As System.Windows.Forms.Label
    Friend WithEvents txtScript As System.Windows.Forms.TextBox
    Friend WithEvents txtGlobalObs As System.Windows.Forms.TextBox
    Friend WithEvents tpSettings As System.Windows.Forms.TabPage
    Friend WithEvents txtSettingsFile As System.Windows.Forms.TextBox
End Class
