<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2TestEmail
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
        Dim EfrmLabel As System.Windows.Forms.Label
        Dim EhstLabel As System.Windows.Forms.Label
        Dim EprtLabel As System.Windows.Forms.Label
        Dim EpwdLabel As System.Windows.Forms.Label
        Dim EunmLabel As System.Windows.Forms.Label
        Dim EmlTo1Label As System.Windows.Forms.Label
        Dim MsgLabel As System.Windows.Forms.Label
        Dim SubjLabel As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f2TestEmail))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.lblTestIP = New System.Windows.Forms.Label()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.gbSettings = New System.Windows.Forms.GroupBox()
        Me.tbSmtpOpt = New System.Windows.Forms.TextBox()
        Me.TestEmailBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EfrmTextBox = New System.Windows.Forms.TextBox()
        Me.EhstTextBox = New System.Windows.Forms.TextBox()
        Me.EprtTextBox = New System.Windows.Forms.TextBox()
        Me.EpwdTextBox = New System.Windows.Forms.TextBox()
        Me.EunmTextBox = New System.Windows.Forms.TextBox()
        Me.gbSend = New System.Windows.Forms.GroupBox()
        Me.EmlTo1TextBox = New System.Windows.Forms.TextBox()
        Me.MsgTextBox = New System.Windows.Forms.TextBox()
        Me.SubjTextBox = New System.Windows.Forms.TextBox()
        EfrmLabel = New System.Windows.Forms.Label()
        EhstLabel = New System.Windows.Forms.Label()
        EprtLabel = New System.Windows.Forms.Label()
        EpwdLabel = New System.Windows.Forms.Label()
        EunmLabel = New System.Windows.Forms.Label()
        EmlTo1Label = New System.Windows.Forms.Label()
        MsgLabel = New System.Windows.Forms.Label()
        SubjLabel = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.gbSettings.SuspendLayout()
        CType(Me.TestEmailBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSend.SuspendLayout()
        Me.SuspendLayout()
        '
        'EfrmLabel
        '
        EfrmLabel.AutoSize = True
        EfrmLabel.Location = New System.Drawing.Point(22, 30)
        EfrmLabel.Name = "EfrmLabel"
        EfrmLabel.Size = New System.Drawing.Size(33, 13)
        EfrmLabel.TabIndex = 19
        EfrmLabel.Text = "From:"
        '
        'EhstLabel
        '
        EhstLabel.AutoSize = True
        EhstLabel.Location = New System.Drawing.Point(22, 56)
        EhstLabel.Name = "EhstLabel"
        EhstLabel.Size = New System.Drawing.Size(32, 13)
        EhstLabel.TabIndex = 21
        EhstLabel.Text = "Host:"
        '
        'EprtLabel
        '
        EprtLabel.AutoSize = True
        EprtLabel.Location = New System.Drawing.Point(22, 82)
        EprtLabel.Name = "EprtLabel"
        EprtLabel.Size = New System.Drawing.Size(29, 13)
        EprtLabel.TabIndex = 23
        EprtLabel.Text = "Port:"
        '
        'EpwdLabel
        '
        EpwdLabel.AutoSize = True
        EpwdLabel.Location = New System.Drawing.Point(22, 166)
        EpwdLabel.Name = "EpwdLabel"
        EpwdLabel.Size = New System.Drawing.Size(31, 13)
        EpwdLabel.TabIndex = 25
        EpwdLabel.Text = "Pwd:"
        '
        'EunmLabel
        '
        EunmLabel.AutoSize = True
        EunmLabel.Location = New System.Drawing.Point(22, 140)
        EunmLabel.Name = "EunmLabel"
        EunmLabel.Size = New System.Drawing.Size(32, 13)
        EunmLabel.TabIndex = 27
        EunmLabel.Text = "User:"
        '
        'EmlTo1Label
        '
        EmlTo1Label.AutoSize = True
        EmlTo1Label.Location = New System.Drawing.Point(31, 30)
        EmlTo1Label.Name = "EmlTo1Label"
        EmlTo1Label.Size = New System.Drawing.Size(23, 13)
        EmlTo1Label.TabIndex = 23
        EmlTo1Label.Text = "To:"
        '
        'MsgLabel
        '
        MsgLabel.AutoSize = True
        MsgLabel.Location = New System.Drawing.Point(31, 82)
        MsgLabel.Name = "MsgLabel"
        MsgLabel.Size = New System.Drawing.Size(53, 13)
        MsgLabel.TabIndex = 25
        MsgLabel.Text = "Message:"
        '
        'SubjLabel
        '
        SubjLabel.AutoSize = True
        SubjLabel.Location = New System.Drawing.Point(31, 56)
        SubjLabel.Name = "SubjLabel"
        SubjLabel.Size = New System.Drawing.Size(46, 13)
        SubjLabel.TabIndex = 27
        SubjLabel.Text = "Subject:"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(2, 111)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(68, 13)
        Label1.TabIndex = 29
        Label1.Text = "Smtp Option:"
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.ContentPanel.AutoScroll = True
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.lblTestIP)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.btnSend)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.gbSettings)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.gbSend)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(500, 465)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(500, 490)
        Me.ToolStripContainer1.TabIndex = 25
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'lblTestIP
        '
        Me.lblTestIP.AutoSize = True
        Me.lblTestIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestIP.Location = New System.Drawing.Point(157, 418)
        Me.lblTestIP.Name = "lblTestIP"
        Me.lblTestIP.Size = New System.Drawing.Size(183, 13)
        Me.lblTestIP.TabIndex = 26
        Me.lblTestIP.Text = "Test in progress. Please wait..."
        Me.lblTestIP.Visible = False
        '
        'btnSend
        '
        Me.btnSend.AutoSize = True
        Me.btnSend.Location = New System.Drawing.Point(371, 413)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(89, 23)
        Me.btnSend.TabIndex = 0
        Me.btnSend.Text = "Send test email"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'gbSettings
        '
        Me.gbSettings.Controls.Add(Label1)
        Me.gbSettings.Controls.Add(Me.tbSmtpOpt)
        Me.gbSettings.Controls.Add(Me.EfrmTextBox)
        Me.gbSettings.Controls.Add(EhstLabel)
        Me.gbSettings.Controls.Add(Me.EhstTextBox)
        Me.gbSettings.Controls.Add(EprtLabel)
        Me.gbSettings.Controls.Add(Me.EprtTextBox)
        Me.gbSettings.Controls.Add(EpwdLabel)
        Me.gbSettings.Controls.Add(Me.EpwdTextBox)
        Me.gbSettings.Controls.Add(EunmLabel)
        Me.gbSettings.Controls.Add(EfrmLabel)
        Me.gbSettings.Controls.Add(Me.EunmTextBox)
        Me.gbSettings.Location = New System.Drawing.Point(13, 12)
        Me.gbSettings.Name = "gbSettings"
        Me.gbSettings.Size = New System.Drawing.Size(469, 199)
        Me.gbSettings.TabIndex = 24
        Me.gbSettings.TabStop = False
        Me.gbSettings.Text = "Current Settings"
        '
        'tbSmtpOpt
        '
        Me.tbSmtpOpt.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "eopt", True))
        Me.tbSmtpOpt.Location = New System.Drawing.Point(76, 108)
        Me.tbSmtpOpt.Name = "tbSmtpOpt"
        Me.tbSmtpOpt.ReadOnly = True
        Me.tbSmtpOpt.Size = New System.Drawing.Size(371, 20)
        Me.tbSmtpOpt.TabIndex = 28
        '
        'TestEmailBindingSource
        '
        Me.TestEmailBindingSource.DataSource = GetType(SSPRMaint.TestEmail)
        '
        'EfrmTextBox
        '
        Me.EfrmTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "efrm", True))
        Me.EfrmTextBox.Location = New System.Drawing.Point(76, 27)
        Me.EfrmTextBox.Name = "EfrmTextBox"
        Me.EfrmTextBox.ReadOnly = True
        Me.EfrmTextBox.Size = New System.Drawing.Size(371, 20)
        Me.EfrmTextBox.TabIndex = 0
        '
        'EhstTextBox
        '
        Me.EhstTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "ehst", True))
        Me.EhstTextBox.Location = New System.Drawing.Point(76, 54)
        Me.EhstTextBox.Name = "EhstTextBox"
        Me.EhstTextBox.ReadOnly = True
        Me.EhstTextBox.Size = New System.Drawing.Size(371, 20)
        Me.EhstTextBox.TabIndex = 1
        '
        'EprtTextBox
        '
        Me.EprtTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "eprt", True))
        Me.EprtTextBox.Location = New System.Drawing.Point(76, 81)
        Me.EprtTextBox.Name = "EprtTextBox"
        Me.EprtTextBox.ReadOnly = True
        Me.EprtTextBox.Size = New System.Drawing.Size(371, 20)
        Me.EprtTextBox.TabIndex = 2
        '
        'EpwdTextBox
        '
        Me.EpwdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "epwd", True))
        Me.EpwdTextBox.Location = New System.Drawing.Point(76, 162)
        Me.EpwdTextBox.Name = "EpwdTextBox"
        Me.EpwdTextBox.ReadOnly = True
        Me.EpwdTextBox.Size = New System.Drawing.Size(371, 20)
        Me.EpwdTextBox.TabIndex = 4
        Me.EpwdTextBox.UseSystemPasswordChar = True
        '
        'EunmTextBox
        '
        Me.EunmTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "eunm", True))
        Me.EunmTextBox.Location = New System.Drawing.Point(76, 135)
        Me.EunmTextBox.Name = "EunmTextBox"
        Me.EunmTextBox.ReadOnly = True
        Me.EunmTextBox.Size = New System.Drawing.Size(371, 20)
        Me.EunmTextBox.TabIndex = 3
        '
        'gbSend
        '
        Me.gbSend.Controls.Add(EmlTo1Label)
        Me.gbSend.Controls.Add(Me.EmlTo1TextBox)
        Me.gbSend.Controls.Add(MsgLabel)
        Me.gbSend.Controls.Add(Me.MsgTextBox)
        Me.gbSend.Controls.Add(SubjLabel)
        Me.gbSend.Controls.Add(Me.SubjTextBox)
        Me.gbSend.Location = New System.Drawing.Point(12, 217)
        Me.gbSend.Name = "gbSend"
        Me.gbSend.Size = New System.Drawing.Size(478, 190)
        Me.gbSend.TabIndex = 25
        Me.gbSend.TabStop = False
        Me.gbSend.Text = "Send Test Email"
        '
        'EmlTo1TextBox
        '
        Me.EmlTo1TextBox.BackColor = System.Drawing.SystemColors.Window
        Me.EmlTo1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "emlTo1", True))
        Me.EmlTo1TextBox.Location = New System.Drawing.Point(85, 27)
        Me.EmlTo1TextBox.Name = "EmlTo1TextBox"
        Me.EmlTo1TextBox.Size = New System.Drawing.Size(371, 20)
        Me.EmlTo1TextBox.TabIndex = 0
        '
        'MsgTextBox
        '
        Me.MsgTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "msg", True))
        Me.MsgTextBox.Location = New System.Drawing.Point(85, 79)
        Me.MsgTextBox.Multiline = True
        Me.MsgTextBox.Name = "MsgTextBox"
        Me.MsgTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MsgTextBox.Size = New System.Drawing.Size(371, 95)
        Me.MsgTextBox.TabIndex = 2
        '
        'SubjTextBox
        '
        Me.SubjTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TestEmailBindingSource, "subj", True))
        Me.SubjTextBox.Location = New System.Drawing.Point(85, 53)
        Me.SubjTextBox.Name = "SubjTextBox"
        Me.SubjTextBox.Size = New System.Drawing.Size(371, 20)
        Me.SubjTextBox.TabIndex = 1
        '
        'f2TestEmail
        '
        Me.AcceptButton = Me.btnSend
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 490)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "f2TestEmail"
        Me.Text = "Send a test email"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.gbSettings.ResumeLayout(False)
        Me.gbSettings.PerformLayout()
        CType(Me.TestEmailBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSend.ResumeLayout(False)
        Me.gbSend.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TestEmailBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents gbSend As System.Windows.Forms.GroupBox
    Friend WithEvents EmlTo1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents MsgTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubjTextBox As System.Windows.Forms.TextBox
    Friend WithEvents gbSettings As System.Windows.Forms.GroupBox
    Friend WithEvents EfrmTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EhstTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EprtTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EpwdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EunmTextBox As System.Windows.Forms.TextBox
    Friend WithEvents tbSmtpOpt As System.Windows.Forms.TextBox
    Friend WithEvents lblTestIP As System.Windows.Forms.Label

End Class
