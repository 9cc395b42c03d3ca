<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
    Me.tsslStatus = New System.Windows.Forms.ToolStripStatusLabel()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.TextBox2 = New System.Windows.Forms.TextBox()
    Me.btnChange = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.tbCN = New System.Windows.Forms.TextBox()
    Me.EventLog1 = New System.Diagnostics.EventLog()
    Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
    Me.ToolStripContainer1.ContentPanel.SuspendLayout()
    Me.ToolStripContainer1.SuspendLayout()
    Me.StatusStrip1.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'ToolStripContainer1
    '
    '
    'ToolStripContainer1.BottomToolStripPanel
    '
    Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
    resources.ApplyResources(Me.ToolStripContainer1.ContentPanel, "ToolStripContainer1.ContentPanel")
    Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.GroupBox1)
    resources.ApplyResources(Me.ToolStripContainer1, "ToolStripContainer1")
    Me.ToolStripContainer1.Name = "ToolStripContainer1"
    Me.ToolStripContainer1.TopToolStripPanelVisible = False
    '
    'StatusStrip1
    '
    resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslStatus})
    Me.StatusStrip1.Name = "StatusStrip1"
    '
    'tsslStatus
    '
    Me.tsslStatus.Name = "tsslStatus"
    resources.ApplyResources(Me.tsslStatus, "tsslStatus")
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.TextBox2)
    Me.GroupBox1.Controls.Add(Me.btnChange)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Controls.Add(Me.tbCN)
    resources.ApplyResources(Me.GroupBox1, "GroupBox1")
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.TabStop = False
    '
    'TextBox2
    '
    resources.ApplyResources(Me.TextBox2, "TextBox2")
    Me.TextBox2.Name = "TextBox2"
    Me.TextBox2.ReadOnly = True
    '
    'btnChange
    '
    resources.ApplyResources(Me.btnChange, "btnChange")
    Me.btnChange.Name = "btnChange"
    Me.btnChange.UseVisualStyleBackColor = True
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.Name = "Label1"
    '
    'tbCN
    '
    resources.ApplyResources(Me.tbCN, "tbCN")
    Me.tbCN.Name = "tbCN"
    '
    'EventLog1
    '
    Me.EventLog1.Log = "JalremexAG"
    Me.EventLog1.Source = "SSPRSetupRegistry"
    Me.EventLog1.SynchronizingObject = Me
    '
    'Form1
    '
    Me.AcceptButton = Me.btnChange
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.ToolStripContainer1)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Form1"
    Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
    Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
    Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
    Me.ToolStripContainer1.ResumeLayout(False)
    Me.ToolStripContainer1.PerformLayout()
    Me.StatusStrip1.ResumeLayout(False)
    Me.StatusStrip1.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tbCN As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btnChange As System.Windows.Forms.Button
  Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
  Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
  Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents EventLog1 As System.Diagnostics.EventLog

End Class
