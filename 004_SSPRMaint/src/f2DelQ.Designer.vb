<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2DelQ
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f2DelQ))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.rtbInstructions = New System.Windows.Forms.RichTextBox()
        Me.tbAffectedSubj = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbSetupSubj = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbUserAffectedFile = New System.Windows.Forms.TextBox()
        Me.tbSetupReqdFile = New System.Windows.Forms.TextBox()
        Me.ckbQDeled = New System.Windows.Forms.CheckBox()
        Me.ckbSetupReqd = New System.Windows.Forms.CheckBox()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.btnDelQ = New System.Windows.Forms.Button()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ofdSetup = New System.Windows.Forms.OpenFileDialog()
        Me.ofdAffectedBody = New System.Windows.Forms.OpenFileDialog()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.rtbInstructions)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(10)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbAffectedSubj)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbSetupSubj)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbUserAffectedFile)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbSetupReqdFile)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ckbQDeled)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ckbSetupReqd)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnQuit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDelQ)
        Me.SplitContainer1.Size = New System.Drawing.Size(741, 630)
        Me.SplitContainer1.SplitterDistance = 449
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'rtbInstructions
        '
        Me.rtbInstructions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbInstructions.Location = New System.Drawing.Point(10, 10)
        Me.rtbInstructions.Name = "rtbInstructions"
        Me.rtbInstructions.ReadOnly = True
        Me.rtbInstructions.Size = New System.Drawing.Size(721, 429)
        Me.rtbInstructions.TabIndex = 1
        Me.rtbInstructions.Text = resources.GetString("rtbInstructions.Text")
        '
        'tbAffectedSubj
        '
        Me.tbAffectedSubj.Location = New System.Drawing.Point(198, 112)
        Me.tbAffectedSubj.Name = "tbAffectedSubj"
        Me.tbAffectedSubj.Size = New System.Drawing.Size(529, 20)
        Me.tbAffectedSubj.TabIndex = 11
        Me.tbAffectedSubj.Text = "Self-Service Password Reset Question Deleted"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(88, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Email 2 subject line:"
        '
        'tbSetupSubj
        '
        Me.tbSetupSubj.Location = New System.Drawing.Point(198, 38)
        Me.tbSetupSubj.Name = "tbSetupSubj"
        Me.tbSetupSubj.Size = New System.Drawing.Size(529, 20)
        Me.tbSetupSubj.TabIndex = 9
        Me.tbSetupSubj.Text = "Self-Service Password Reset Setup Required"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(88, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Email 1 subject line:"
        '
        'tbUserAffectedFile
        '
        Me.tbUserAffectedFile.Location = New System.Drawing.Point(198, 85)
        Me.tbUserAffectedFile.Name = "tbUserAffectedFile"
        Me.tbUserAffectedFile.ReadOnly = True
        Me.tbUserAffectedFile.Size = New System.Drawing.Size(531, 20)
        Me.tbUserAffectedFile.TabIndex = 7
        '
        'tbSetupReqdFile
        '
        Me.tbSetupReqdFile.Location = New System.Drawing.Point(198, 12)
        Me.tbSetupReqdFile.Name = "tbSetupReqdFile"
        Me.tbSetupReqdFile.ReadOnly = True
        Me.tbSetupReqdFile.Size = New System.Drawing.Size(529, 20)
        Me.tbSetupReqdFile.TabIndex = 6
        '
        'ckbQDeled
        '
        Me.ckbQDeled.AutoSize = True
        Me.ckbQDeled.Enabled = False
        Me.ckbQDeled.Location = New System.Drawing.Point(12, 87)
        Me.ckbQDeled.Name = "ckbQDeled"
        Me.ckbQDeled.Size = New System.Drawing.Size(176, 17)
        Me.ckbQDeled.TabIndex = 5
        Me.ckbQDeled.Text = "Email text - Other affected users"
        Me.ckbQDeled.UseVisualStyleBackColor = True
        '
        'ckbSetupReqd
        '
        Me.ckbSetupReqd.AutoSize = True
        Me.ckbSetupReqd.Location = New System.Drawing.Point(12, 14)
        Me.ckbSetupReqd.Name = "ckbSetupReqd"
        Me.ckbSetupReqd.Size = New System.Drawing.Size(149, 17)
        Me.ckbSetupReqd.TabIndex = 4
        Me.ckbSetupReqd.Text = "Email text - Setup required"
        Me.ckbSetupReqd.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.AutoSize = True
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(476, 138)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 27)
        Me.btnQuit.TabIndex = 2
        Me.btnQuit.Text = "Cancel"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'btnDelQ
        '
        Me.btnDelQ.AllowDrop = True
        Me.btnDelQ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelQ.AutoSize = True
        Me.btnDelQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelQ.Location = New System.Drawing.Point(578, 138)
        Me.btnDelQ.Name = "btnDelQ"
        Me.btnDelQ.Size = New System.Drawing.Size(151, 27)
        Me.btnDelQ.TabIndex = 1
        Me.btnDelQ.Text = "Remove Question"
        Me.btnDelQ.UseVisualStyleBackColor = True
        '
        'ofdSetup
        '
        Me.ofdSetup.DefaultExt = "txt"
        Me.ofdSetup.Filter = "Text files (*.txt) |*.txt|All files (*.*)|*.*"
        Me.ofdSetup.ShowHelp = True
        '
        'ofdAffectedBody
        '
        Me.ofdAffectedBody.DefaultExt = "txt"
        Me.ofdAffectedBody.Filter = "Text files (*.txt) |*.txt|All files (*.*)|*.*"
        Me.ofdAffectedBody.ShowHelp = True
        '
        'f2DelQ
        '
        Me.AcceptButton = Me.btnDelQ
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(741, 630)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "f2DelQ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Remove Question"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents btnDelQ As System.Windows.Forms.Button
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents rtbInstructions As System.Windows.Forms.RichTextBox
    Friend WithEvents tbUserAffectedFile As System.Windows.Forms.TextBox
    Friend WithEvents tbSetupReqdFile As System.Windows.Forms.TextBox
    Friend WithEvents ckbQDeled As System.Windows.Forms.CheckBox
    Friend WithEvents ckbSetupReqd As System.Windows.Forms.CheckBox
    Friend WithEvents ofdSetup As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tbAffectedSubj As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbSetupSubj As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ofdAffectedBody As System.Windows.Forms.OpenFileDialog

End Class
