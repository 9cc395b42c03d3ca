<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2BackupDB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f2BackupDB))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveResults = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.tbInfoBackup = New System.Windows.Forms.TextBox()
        Me.tbBackupLoc = New System.Windows.Forms.TextBox()
        Me.btnBackupDB = New System.Windows.Forms.Button()
        Me.btnBackupLoc = New System.Windows.Forms.Button()
        Me.gbBackupSet = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbBackupSetDesc = New System.Windows.Forms.TextBox()
        Me.tbBackupSetName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbResults = New System.Windows.Forms.TextBox()
        Me.sfdResults = New System.Windows.Forms.SaveFileDialog()
        Me.sfdBackup = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.gbBackupSet.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer2)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(885, 433)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(885, 483)
        Me.ToolStripContainer1.TabIndex = 2
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveResults})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(112, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'tsbSaveResults
        '
        Me.tsbSaveResults.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbSaveResults.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSaveResults.Image = CType(resources.GetObject("tsbSaveResults.Image"), System.Drawing.Image)
        Me.tsbSaveResults.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveResults.Name = "tsbSaveResults"
        Me.tsbSaveResults.Size = New System.Drawing.Size(100, 22)
        Me.tsbSaveResults.Text = "Save result to file"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer2.Size = New System.Drawing.Size(885, 433)
        Me.SplitContainer2.SplitterDistance = 273
        Me.SplitContainer2.TabIndex = 1
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.tbInfoBackup)
        Me.SplitContainer3.Panel1.Padding = New System.Windows.Forms.Padding(10)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.tbBackupLoc)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnBackupDB)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnBackupLoc)
        Me.SplitContainer3.Panel2.Controls.Add(Me.gbBackupSet)
        Me.SplitContainer3.Size = New System.Drawing.Size(885, 273)
        Me.SplitContainer3.SplitterDistance = 136
        Me.SplitContainer3.TabIndex = 9
        '
        'tbInfoBackup
        '
        Me.tbInfoBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbInfoBackup.Location = New System.Drawing.Point(10, 10)
        Me.tbInfoBackup.Multiline = True
        Me.tbInfoBackup.Name = "tbInfoBackup"
        Me.tbInfoBackup.ReadOnly = True
        Me.tbInfoBackup.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbInfoBackup.Size = New System.Drawing.Size(865, 116)
        Me.tbInfoBackup.TabIndex = 6
        Me.tbInfoBackup.Text = resources.GetString("tbInfoBackup.Text")
        '
        'tbBackupLoc
        '
        Me.tbBackupLoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBackupLoc.Location = New System.Drawing.Point(153, 93)
        Me.tbBackupLoc.Name = "tbBackupLoc"
        Me.tbBackupLoc.ReadOnly = True
        Me.tbBackupLoc.Size = New System.Drawing.Size(618, 20)
        Me.tbBackupLoc.TabIndex = 5
        '
        'btnBackupDB
        '
        Me.btnBackupDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBackupDB.AutoSize = True
        Me.btnBackupDB.Enabled = False
        Me.btnBackupDB.Location = New System.Drawing.Point(778, 91)
        Me.btnBackupDB.Name = "btnBackupDB"
        Me.btnBackupDB.Size = New System.Drawing.Size(97, 23)
        Me.btnBackupDB.TabIndex = 3
        Me.btnBackupDB.Text = "Backup DB"
        Me.btnBackupDB.UseVisualStyleBackColor = True
        '
        'btnBackupLoc
        '
        Me.btnBackupLoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBackupLoc.AutoSize = True
        Me.btnBackupLoc.Location = New System.Drawing.Point(12, 91)
        Me.btnBackupLoc.Name = "btnBackupLoc"
        Me.btnBackupLoc.Size = New System.Drawing.Size(135, 23)
        Me.btnBackupLoc.TabIndex = 2
        Me.btnBackupLoc.Text = "Choose backup location"
        Me.btnBackupLoc.UseVisualStyleBackColor = True
        '
        'gbBackupSet
        '
        Me.gbBackupSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBackupSet.Controls.Add(Me.Label2)
        Me.gbBackupSet.Controls.Add(Me.tbBackupSetDesc)
        Me.gbBackupSet.Controls.Add(Me.tbBackupSetName)
        Me.gbBackupSet.Controls.Add(Me.Label1)
        Me.gbBackupSet.Location = New System.Drawing.Point(10, 14)
        Me.gbBackupSet.Name = "gbBackupSet"
        Me.gbBackupSet.Size = New System.Drawing.Size(861, 73)
        Me.gbBackupSet.TabIndex = 8
        Me.gbBackupSet.TabStop = False
        Me.gbBackupSet.Text = "Backup Settings"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Backup set description: "
        '
        'tbBackupSetDesc
        '
        Me.tbBackupSetDesc.Location = New System.Drawing.Point(143, 47)
        Me.tbBackupSetDesc.Name = "tbBackupSetDesc"
        Me.tbBackupSetDesc.Size = New System.Drawing.Size(593, 20)
        Me.tbBackupSetDesc.TabIndex = 10
        Me.tbBackupSetDesc.Text = "Standalone (Copy-Only) backup of SSPR DB version xx."
        '
        'tbBackupSetName
        '
        Me.tbBackupSetName.Location = New System.Drawing.Point(143, 19)
        Me.tbBackupSetName.Name = "tbBackupSetName"
        Me.tbBackupSetName.Size = New System.Drawing.Size(598, 20)
        Me.tbBackupSetName.TabIndex = 8
        Me.tbBackupSetName.Text = "JalremexSSPR-Full Database Backup 180719_1232"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(41, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Backup set name: "
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Size = New System.Drawing.Size(885, 273)
        Me.SplitContainer1.SplitterDistance = 132
        Me.SplitContainer1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbResults)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(885, 156)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Results"
        '
        'tbResults
        '
        Me.tbResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbResults.Location = New System.Drawing.Point(3, 16)
        Me.tbResults.Multiline = True
        Me.tbResults.Name = "tbResults"
        Me.tbResults.ReadOnly = True
        Me.tbResults.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbResults.Size = New System.Drawing.Size(879, 137)
        Me.tbResults.TabIndex = 0
        '
        'sfdResults
        '
        Me.sfdResults.DefaultExt = "txt"
        Me.sfdResults.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
        '
        'sfdBackup
        '
        Me.sfdBackup.DefaultExt = "bak"
        Me.sfdBackup.Filter = "bak files (*.bak)|*.bak|All files (*.*)|*.*"
        '
        'f2BackupDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(885, 483)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Name = "f2BackupDB"
        Me.Text = "Database Backup "
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.gbBackupSet.ResumeLayout(False)
        Me.gbBackupSet.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveResults As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents tbInfoBackup As System.Windows.Forms.TextBox
    Friend WithEvents tbBackupLoc As System.Windows.Forms.TextBox
    Friend WithEvents btnBackupDB As System.Windows.Forms.Button
    Friend WithEvents btnBackupLoc As System.Windows.Forms.Button
    Friend WithEvents gbBackupSet As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbBackupSetDesc As System.Windows.Forms.TextBox
    Friend WithEvents tbBackupSetName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbResults As System.Windows.Forms.TextBox
    Friend WithEvents sfdResults As System.Windows.Forms.SaveFileDialog
    Friend WithEvents sfdBackup As System.Windows.Forms.SaveFileDialog
End Class
