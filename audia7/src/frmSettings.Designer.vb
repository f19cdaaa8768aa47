<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.panButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.tvCats = New System.Windows.Forms.TreeView()
        Me.gbCCat = New System.Windows.Forms.GroupBox()
        Me.pan1 = New System.Windows.Forms.Panel()
        Me.lblSelectCat = New System.Windows.Forms.Label()
        Me.pan2 = New System.Windows.Forms.Panel()
        Me.chkTopMost = New System.Windows.Forms.CheckBox()
        Me.lblOpacity = New System.Windows.Forms.Label()
        Me.tbOpacity = New System.Windows.Forms.TrackBar()
        Me.panButtons.SuspendLayout()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.gbCCat.SuspendLayout()
        Me.pan1.SuspendLayout()
        Me.pan2.SuspendLayout()
        CType(Me.tbOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panButtons
        '
        Me.panButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panButtons.ColumnCount = 2
        Me.panButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panButtons.Controls.Add(Me.OK_Button, 0, 0)
        Me.panButtons.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.panButtons.Location = New System.Drawing.Point(273, 242)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.RowCount = 1
        Me.panButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panButtons.Size = New System.Drawing.Size(146, 29)
        Me.panButtons.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'SplitContainer
        '
        Me.SplitContainer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer.Location = New System.Drawing.Point(8, 8)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.tvCats)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.gbCCat)
        Me.SplitContainer.Size = New System.Drawing.Size(411, 222)
        Me.SplitContainer.SplitterDistance = 137
        Me.SplitContainer.TabIndex = 1
        '
        'tvCats
        '
        Me.tvCats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvCats.HideSelection = False
        Me.tvCats.Location = New System.Drawing.Point(0, 0)
        Me.tvCats.Name = "tvCats"
        Me.tvCats.ShowPlusMinus = False
        Me.tvCats.ShowRootLines = False
        Me.tvCats.Size = New System.Drawing.Size(137, 222)
        Me.tvCats.TabIndex = 0
        '
        'gbCCat
        '
        Me.gbCCat.Controls.Add(Me.pan1)
        Me.gbCCat.Controls.Add(Me.pan2)
        Me.gbCCat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbCCat.Location = New System.Drawing.Point(0, 0)
        Me.gbCCat.Name = "gbCCat"
        Me.gbCCat.Size = New System.Drawing.Size(270, 222)
        Me.gbCCat.TabIndex = 0
        Me.gbCCat.TabStop = False
        Me.gbCCat.Text = "Kategorie"
        '
        'pan1
        '
        Me.pan1.Controls.Add(Me.lblSelectCat)
        Me.pan1.Location = New System.Drawing.Point(6, 19)
        Me.pan1.Name = "pan1"
        Me.pan1.Size = New System.Drawing.Size(258, 197)
        Me.pan1.TabIndex = 4
        Me.pan1.Tag = "panel"
        '
        'lblSelectCat
        '
        Me.lblSelectCat.Location = New System.Drawing.Point(16, 19)
        Me.lblSelectCat.Name = "lblSelectCat"
        Me.lblSelectCat.Size = New System.Drawing.Size(226, 96)
        Me.lblSelectCat.TabIndex = 0
        Me.lblSelectCat.Text = "Label1"
        '
        'pan2
        '
        Me.pan2.Controls.Add(Me.chkTopMost)
        Me.pan2.Controls.Add(Me.lblOpacity)
        Me.pan2.Controls.Add(Me.tbOpacity)
        Me.pan2.Location = New System.Drawing.Point(6, 19)
        Me.pan2.Name = "pan2"
        Me.pan2.Size = New System.Drawing.Size(258, 197)
        Me.pan2.TabIndex = 3
        Me.pan2.Tag = "panel"
        '
        'chkTopMost
        '
        Me.chkTopMost.AutoSize = True
        Me.chkTopMost.Location = New System.Drawing.Point(18, 65)
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.Size = New System.Drawing.Size(134, 17)
        Me.chkTopMost.TabIndex = 2
        Me.chkTopMost.Text = "Immer im Vordergrund?"
        Me.chkTopMost.UseVisualStyleBackColor = True
        '
        'lblOpacity
        '
        Me.lblOpacity.AutoSize = True
        Me.lblOpacity.Location = New System.Drawing.Point(15, 8)
        Me.lblOpacity.Name = "lblOpacity"
        Me.lblOpacity.Size = New System.Drawing.Size(69, 13)
        Me.lblOpacity.TabIndex = 1
        Me.lblOpacity.Text = "Transparenz:"
        '
        'tbOpacity
        '
        Me.tbOpacity.LargeChange = 20
        Me.tbOpacity.Location = New System.Drawing.Point(18, 24)
        Me.tbOpacity.Maximum = 100
        Me.tbOpacity.Minimum = 20
        Me.tbOpacity.Name = "tbOpacity"
        Me.tbOpacity.Size = New System.Drawing.Size(224, 45)
        Me.tbOpacity.SmallChange = 5
        Me.tbOpacity.TabIndex = 0
        Me.tbOpacity.TickFrequency = 5
        Me.tbOpacity.Value = 20
        '
        'frmSettings
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(431, 283)
        Me.Controls.Add(Me.SplitContainer)
        Me.Controls.Add(Me.panButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.Text = "Einstellungen"
        Me.panButtons.ResumeLayout(False)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        Me.gbCCat.ResumeLayout(False)
        Me.pan1.ResumeLayout(False)
        Me.pan2.ResumeLayout(False)
        Me.pan2.PerformLayout()
        CType(Me.tbOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panButtons As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents SplitContainer As SplitContainer
    Friend WithEvents tvCats As TreeView
    Friend WithEvents gbCCat As GroupBox
    Friend WithEvents pan1 As Panel
    Friend WithEvents lblSelectCat As Label
    Friend WithEvents pan2 As Panel
    Friend WithEvents chkTopMost As CheckBox
    Friend WithEvents lblOpacity As Label
    Friend WithEvents tbOpacity As TrackBar
End Class
