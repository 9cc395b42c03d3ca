<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f3ReconcileEmails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f3ReconcileEmails))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.rtbInstructions = New System.Windows.Forms.RichTextBox()
        Me.tbDelQsSubj = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbDelQFN = New System.Windows.Forms.TextBox()
        Me.CkbDelQs = New System.Windows.Forms.CheckBox()
        Me.tbRemoveSubj = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbDisableSubj = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbRemFN = New System.Windows.Forms.TextBox()
        Me.tbDisFN = New System.Windows.Forms.TextBox()
        Me.ckbRemove = New System.Windows.Forms.CheckBox()
        Me.ckbDisable = New System.Windows.Forms.CheckBox()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.btnProc = New System.Windows.Forms.Button()
        Me.ofdDisable = New System.Windows.Forms.OpenFileDialog()
        Me.ofdRemove = New System.Windows.Forms.OpenFileDialog()
        Me.ofdDelQs = New System.Windows.Forms.OpenFileDialog()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbDelQsSubj)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbDelQFN)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CkbDelQs)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbRemoveSubj)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbDisableSubj)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbRemFN)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbDisFN)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ckbRemove)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ckbDisable)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnQuit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnProc)
        Me.SplitContainer1.Size = New System.Drawing.Size(811, 536)
        Me.SplitContainer1.SplitterDistance = 268
        Me.SplitContainer1.TabIndex = 1
        Me.SplitContainer1.TabStop = False
        '
        'rtbInstructions
        '
        Me.rtbInstructions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbInstructions.Location = New System.Drawing.Point(10, 10)
        Me.rtbInstructions.Name = "rtbInstructions"
        Me.rtbInstructions.ReadOnly = True
        Me.rtbInstructions.Size = New System.Drawing.Size(791, 248)
        Me.rtbInstructions.TabIndex = 1
        Me.rtbInstructions.Text = resources.GetString("rtbInstructions.Text")
        '
        'tbDelQsSubj
        '
        Me.tbDelQsSubj.Enabled = False
        Me.tbDelQsSubj.Location = New System.Drawing.Point(198, 180)
        Me.tbDelQsSubj.Name = "tbDelQsSubj"
        Me.tbDelQsSubj.Size = New System.Drawing.Size(529, 20)
        Me.tbDelQsSubj.TabIndex = 15
        Me.tbDelQsSubj.Text = "Self-Service Password Reset Questions Deleted"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(88, 183)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Email 3 subject line:"
        '
        'tbDelQFN
        '
        Me.tbDelQFN.Location = New System.Drawing.Point(139, 153)
        Me.tbDelQFN.Name = "tbDelQFN"
        Me.tbDelQFN.ReadOnly = True
        Me.tbDelQFN.Size = New System.Drawing.Size(590, 20)
        Me.tbDelQFN.TabIndex = 13
        '
        'CkbDelQs
        '
        Me.CkbDelQs.AutoSize = True
        Me.CkbDelQs.Enabled = False
        Me.CkbDelQs.Location = New System.Drawing.Point(12, 155)
        Me.CkbDelQs.Name = "CkbDelQs"
        Me.CkbDelQs.Size = New System.Drawing.Size(121, 17)
        Me.CkbDelQs.TabIndex = 12
        Me.CkbDelQs.Text = "Email- SQs removed"
        Me.CkbDelQs.UseVisualStyleBackColor = True
        '
        'tbRemoveSubj
        '
        Me.tbRemoveSubj.Enabled = False
        Me.tbRemoveSubj.Location = New System.Drawing.Point(198, 112)
        Me.tbRemoveSubj.Name = "tbRemoveSubj"
        Me.tbRemoveSubj.Size = New System.Drawing.Size(529, 20)
        Me.tbRemoveSubj.TabIndex = 11
        Me.tbRemoveSubj.Text = "Removed from Self-Service Password Reset "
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
        'tbDisableSubj
        '
        Me.tbDisableSubj.Enabled = False
        Me.tbDisableSubj.Location = New System.Drawing.Point(198, 38)
        Me.tbDisableSubj.Name = "tbDisableSubj"
        Me.tbDisableSubj.Size = New System.Drawing.Size(529, 20)
        Me.tbDisableSubj.TabIndex = 9
        Me.tbDisableSubj.Text = "Use of Self-Service Password Reset disabled"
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
        'tbRemFN
        '
        Me.tbRemFN.Location = New System.Drawing.Point(139, 85)
        Me.tbRemFN.Name = "tbRemFN"
        Me.tbRemFN.ReadOnly = True
        Me.tbRemFN.Size = New System.Drawing.Size(590, 20)
        Me.tbRemFN.TabIndex = 7
        '
        'tbDisFN
        '
        Me.tbDisFN.Location = New System.Drawing.Point(139, 12)
        Me.tbDisFN.Name = "tbDisFN"
        Me.tbDisFN.ReadOnly = True
        Me.tbDisFN.Size = New System.Drawing.Size(588, 20)
        Me.tbDisFN.TabIndex = 6
        '
        'ckbRemove
        '
        Me.ckbRemove.AutoSize = True
        Me.ckbRemove.Enabled = False
        Me.ckbRemove.Location = New System.Drawing.Point(12, 87)
        Me.ckbRemove.Name = "ckbRemove"
        Me.ckbRemove.Size = New System.Drawing.Size(106, 17)
        Me.ckbRemove.TabIndex = 5
        Me.ckbRemove.Text = "Email - Removed"
        Me.ckbRemove.UseVisualStyleBackColor = True
        '
        'ckbDisable
        '
        Me.ckbDisable.AutoSize = True
        Me.ckbDisable.Enabled = False
        Me.ckbDisable.Location = New System.Drawing.Point(12, 14)
        Me.ckbDisable.Name = "ckbDisable"
        Me.ckbDisable.Size = New System.Drawing.Size(101, 17)
        Me.ckbDisable.TabIndex = 4
        Me.ckbDisable.Text = "Email - Disabled"
        Me.ckbDisable.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.AutoSize = True
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(480, 225)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 27)
        Me.btnQuit.TabIndex = 2
        Me.btnQuit.Text = "Cancel"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'btnProc
        '
        Me.btnProc.AllowDrop = True
        Me.btnProc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProc.AutoSize = True
        Me.btnProc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProc.Location = New System.Drawing.Point(587, 225)
        Me.btnProc.Name = "btnProc"
        Me.btnProc.Size = New System.Drawing.Size(186, 27)
        Me.btnProc.TabIndex = 1
        Me.btnProc.Text = "Proceed with reconciliation"
        Me.btnProc.UseVisualStyleBackColor = True
        '
        'ofdDisable
        '
        Me.ofdDisable.DefaultExt = "txt"
        Me.ofdDisable.Filter = "Text files (*.txt) |*.txt|All files (*.*)|*.*"
        Me.ofdDisable.ShowHelp = True
        '
        'ofdRemove
        '
        Me.ofdRemove.DefaultExt = "txt"
        Me.ofdRemove.Filter = "Text files (*.txt) |*.txt|All files (*.*)|*.*"
        Me.ofdRemove.ShowHelp = True
        '
        'ofdDelQs
        '
        Me.ofdDelQs.DefaultExt = "txt"
        Me.ofdDelQs.Filter = "Text files (*.txt) |*.txt|All files (*.*)|*.*"
        Me.ofdDelQs.ShowHelp = True
        '
        'f3ReconcileEmails
        '
        Me.AcceptButton = Me.btnProc
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(811, 536)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "f3ReconcileEmails"
        Me.Text = "f3ReconcileEmails"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents rtbInstructions As System.Windows.Forms.RichTextBox
    Friend WithEvents tbRemoveSubj As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbDisableSubj As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbRemFN As System.Windows.Forms.TextBox
    Friend WithEvents tbDisFN As System.Windows.Forms.TextBox
    Friend WithEvents ckbRemove As System.Windows.Forms.CheckBox
    Friend WithEvents ckbDisable As System.Windows.Forms.CheckBox
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents btnProc As System.Windows.Forms.Button
    Friend WithEvents tbDelQsSubj As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbDelQFN As System.Windows.Forms.TextBox
    Friend WithEvents CkbDelQs As System.Windows.Forms.CheckBox
    Friend WithEvents ofdDisable As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdRemove As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdDelQs As System.Windows.Forms.OpenFileDialog
End Class
