<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2ImportV2DB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f2ImportV2DB))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslResult = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tc1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tbSortOutput = New System.Windows.Forms.TextBox()
        Me.tbV2Input = New System.Windows.Forms.TextBox()
        Me.btnSort = New System.Windows.Forms.Button()
        Me.btnV2Output = New System.Windows.Forms.Button()
        Me.btnV2Input = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ckbReplaceAns = New System.Windows.Forms.CheckBox()
        Me.btnSaveResults = New System.Windows.Forms.Button()
        Me.tbSortedInput = New System.Windows.Forms.TextBox()
        Me.btnImportStartCancel = New System.Windows.Forms.Button()
        Me.btnLocateFile = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tbResults = New System.Windows.Forms.TextBox()
        Me.ofdImportV2Db = New System.Windows.Forms.OpenFileDialog()
        Me.bgwImport = New System.ComponentModel.BackgroundWorker()
        Me.sfdSortedOutput = New System.Windows.Forms.SaveFileDialog()
        Me.ofdSortedInput = New System.Windows.Forms.OpenFileDialog()
        Me.sfdResults = New System.Windows.Forms.SaveFileDialog()
        Me.ckbSuppEmail = New System.Windows.Forms.CheckBox()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.tc1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.tc1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(792, 500)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(792, 547)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tsslResult})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 0
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(45, 17)
        Me.ToolStripStatusLabel1.Text = "Status: "
        '
        'tsslResult
        '
        Me.tsslResult.Name = "tsslResult"
        Me.tsslResult.Size = New System.Drawing.Size(732, 17)
        Me.tsslResult.Spring = True
        Me.tsslResult.Text = "Waiting for V2 Input File selection"
        Me.tsslResult.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tc1
        '
        Me.tc1.Controls.Add(Me.TabPage1)
        Me.tc1.Controls.Add(Me.TabPage2)
        Me.tc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc1.Location = New System.Drawing.Point(0, 0)
        Me.tc1.Name = "tc1"
        Me.tc1.SelectedIndex = 0
        Me.tc1.Size = New System.Drawing.Size(792, 500)
        Me.tc1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(784, 474)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Step 1 - Sort V2 File"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbSortOutput)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbV2Input)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSort)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnV2Output)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnV2Input)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(778, 468)
        Me.SplitContainer1.SplitterDistance = 87
        Me.SplitContainer1.TabIndex = 0
        '
        'tbSortOutput
        '
        Me.tbSortOutput.Location = New System.Drawing.Point(138, 49)
        Me.tbSortOutput.Name = "tbSortOutput"
        Me.tbSortOutput.ReadOnly = True
        Me.tbSortOutput.Size = New System.Drawing.Size(483, 20)
        Me.tbSortOutput.TabIndex = 5
        '
        'tbV2Input
        '
        Me.tbV2Input.Location = New System.Drawing.Point(138, 20)
        Me.tbV2Input.Name = "tbV2Input"
        Me.tbV2Input.ReadOnly = True
        Me.tbV2Input.Size = New System.Drawing.Size(483, 20)
        Me.tbV2Input.TabIndex = 4
        '
        'btnSort
        '
        Me.btnSort.AutoSize = True
        Me.btnSort.Enabled = False
        Me.btnSort.Location = New System.Drawing.Point(645, 46)
        Me.btnSort.Name = "btnSort"
        Me.btnSort.Size = New System.Drawing.Size(97, 23)
        Me.btnSort.TabIndex = 3
        Me.btnSort.Text = "Sort File"
        Me.btnSort.UseVisualStyleBackColor = True
        '
        'btnV2Output
        '
        Me.btnV2Output.Enabled = False
        Me.btnV2Output.Location = New System.Drawing.Point(5, 47)
        Me.btnV2Output.Name = "btnV2Output"
        Me.btnV2Output.Size = New System.Drawing.Size(127, 23)
        Me.btnV2Output.TabIndex = 2
        Me.btnV2Output.Text = "Choose Sort Output File"
        Me.btnV2Output.UseVisualStyleBackColor = True
        '
        'btnV2Input
        '
        Me.btnV2Input.Location = New System.Drawing.Point(5, 18)
        Me.btnV2Input.Name = "btnV2Input"
        Me.btnV2Input.Size = New System.Drawing.Size(127, 23)
        Me.btnV2Input.TabIndex = 0
        Me.btnV2Input.Text = "Choose V2 Input File"
        Me.btnV2Input.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(778, 377)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Results"
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(3, 16)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(772, 358)
        Me.TextBox1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.SplitContainer2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(784, 474)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Step 2 - Import Sorted File"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.ckbSuppEmail)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ckbReplaceAns)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnSaveResults)
        Me.SplitContainer2.Panel1.Controls.Add(Me.tbSortedInput)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnImportStartCancel)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnLocateFile)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer2.Size = New System.Drawing.Size(778, 468)
        Me.SplitContainer2.SplitterDistance = 64
        Me.SplitContainer2.TabIndex = 1
        '
        'ckbReplaceAns
        '
        Me.ckbReplaceAns.AutoSize = True
        Me.ckbReplaceAns.Location = New System.Drawing.Point(575, 42)
        Me.ckbReplaceAns.Name = "ckbReplaceAns"
        Me.ckbReplaceAns.Size = New System.Drawing.Size(146, 17)
        Me.ckbReplaceAns.TabIndex = 7
        Me.ckbReplaceAns.Text = "Replace existing answers"
        Me.ckbReplaceAns.UseVisualStyleBackColor = True
        '
        'btnSaveResults
        '
        Me.btnSaveResults.Enabled = False
        Me.btnSaveResults.Location = New System.Drawing.Point(682, 13)
        Me.btnSaveResults.Name = "btnSaveResults"
        Me.btnSaveResults.Size = New System.Drawing.Size(91, 23)
        Me.btnSaveResults.TabIndex = 6
        Me.btnSaveResults.Tag = "0"
        Me.btnSaveResults.Text = "Save Results"
        Me.btnSaveResults.UseVisualStyleBackColor = True
        '
        'tbSortedInput
        '
        Me.tbSortedInput.Location = New System.Drawing.Point(114, 15)
        Me.tbSortedInput.Name = "tbSortedInput"
        Me.tbSortedInput.ReadOnly = True
        Me.tbSortedInput.Size = New System.Drawing.Size(455, 20)
        Me.tbSortedInput.TabIndex = 5
        '
        'btnImportStartCancel
        '
        Me.btnImportStartCancel.Enabled = False
        Me.btnImportStartCancel.Location = New System.Drawing.Point(575, 13)
        Me.btnImportStartCancel.Name = "btnImportStartCancel"
        Me.btnImportStartCancel.Size = New System.Drawing.Size(91, 23)
        Me.btnImportStartCancel.TabIndex = 1
        Me.btnImportStartCancel.Tag = "0"
        Me.btnImportStartCancel.Text = "Start File Import"
        Me.btnImportStartCancel.UseVisualStyleBackColor = True
        '
        'btnLocateFile
        '
        Me.btnLocateFile.AutoSize = True
        Me.btnLocateFile.Location = New System.Drawing.Point(5, 13)
        Me.btnLocateFile.Name = "btnLocateFile"
        Me.btnLocateFile.Size = New System.Drawing.Size(103, 23)
        Me.btnLocateFile.TabIndex = 0
        Me.btnLocateFile.Text = "Locate Sorted File"
        Me.btnLocateFile.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tbResults)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(778, 400)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Results"
        '
        'tbResults
        '
        Me.tbResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbResults.Location = New System.Drawing.Point(3, 16)
        Me.tbResults.Multiline = True
        Me.tbResults.Name = "tbResults"
        Me.tbResults.ReadOnly = True
        Me.tbResults.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbResults.Size = New System.Drawing.Size(772, 381)
        Me.tbResults.TabIndex = 0
        '
        'ofdImportV2Db
        '
        Me.ofdImportV2Db.DefaultExt = "txt"
        Me.ofdImportV2Db.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        Me.ofdImportV2Db.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        Me.ofdImportV2Db.ShowHelp = True
        '
        'bgwImport
        '
        Me.bgwImport.WorkerReportsProgress = True
        Me.bgwImport.WorkerSupportsCancellation = True
        '
        'sfdSortedOutput
        '
        Me.sfdSortedOutput.DefaultExt = "txt"
        Me.sfdSortedOutput.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        Me.sfdSortedOutput.RestoreDirectory = True
        '
        'ofdSortedInput
        '
        Me.ofdSortedInput.DefaultExt = "txt"
        Me.ofdSortedInput.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        Me.ofdSortedInput.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        Me.ofdSortedInput.RestoreDirectory = True
        Me.ofdSortedInput.ShowHelp = True
        '
        'sfdResults
        '
        Me.sfdResults.DefaultExt = "txt"
        Me.sfdResults.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        Me.sfdResults.RestoreDirectory = True
        '
        'ckbSuppEmail
        '
        Me.ckbSuppEmail.AutoSize = True
        Me.ckbSuppEmail.Location = New System.Drawing.Point(414, 41)
        Me.ckbSuppEmail.Name = "ckbSuppEmail"
        Me.ckbSuppEmail.Size = New System.Drawing.Size(127, 17)
        Me.ckbSuppEmail.TabIndex = 8
        Me.ckbSuppEmail.Text = "Suppress Alert Emails"
        Me.ckbSuppEmail.UseVisualStyleBackColor = True
        '
        'f2ImportV2DB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 547)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "f2ImportV2DB"
        Me.Text = "f2ImportV2DB"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tc1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ofdImportV2Db As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bgwImport As System.ComponentModel.BackgroundWorker
    Friend WithEvents tsslResult As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sfdSortedOutput As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ofdSortedInput As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tc1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tbSortOutput As System.Windows.Forms.TextBox
    Friend WithEvents tbV2Input As System.Windows.Forms.TextBox
    Friend WithEvents btnSort As System.Windows.Forms.Button
    Friend WithEvents btnV2Output As System.Windows.Forms.Button
    Friend WithEvents btnV2Input As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents tbSortedInput As System.Windows.Forms.TextBox
    Friend WithEvents btnImportStartCancel As System.Windows.Forms.Button
    Friend WithEvents btnLocateFile As System.Windows.Forms.Button
    Friend WithEvents tbResults As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnSaveResults As System.Windows.Forms.Button
    Friend WithEvents sfdResults As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ckbReplaceAns As System.Windows.Forms.CheckBox
    Friend WithEvents ckbSuppEmail As System.Windows.Forms.CheckBox
End Class
