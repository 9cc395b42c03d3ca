<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAMCfg
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim DomainNameLabel As System.Windows.Forms.Label
        Dim ContainerDNLabel As System.Windows.Forms.Label
        Dim ContextOptionsLabel As System.Windows.Forms.Label
        Dim ContextTypeLabel As System.Windows.Forms.Label
        Dim PasswordLabel As System.Windows.Forms.Label
        Dim PortLabel As System.Windows.Forms.Label
        Dim ServerLabel As System.Windows.Forms.Label
        Dim UsernameLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAMCfg))
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.gbTest = New System.Windows.Forms.GroupBox()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.gbVCOptions = New System.Windows.Forms.GroupBox()
        Me.rbVCNone = New System.Windows.Forms.RadioButton()
        Me.ckbVCSSL = New System.Windows.Forms.CheckBox()
        Me.rbVCSimpleBind = New System.Windows.Forms.RadioButton()
        Me.rbVCNegotiate = New System.Windows.Forms.RadioButton()
        Me.lblConnecting = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.tbTestPassword = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbTestUserName = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbSimpleBind = New System.Windows.Forms.RadioButton()
        Me.rbNegotiate = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ckbServerBind = New System.Windows.Forms.CheckBox()
        Me.ckbSealing = New System.Windows.Forms.CheckBox()
        Me.ckbSigning = New System.Windows.Forms.CheckBox()
        Me.ckbSSL = New System.Windows.Forms.CheckBox()
        Me.ddContextType = New System.Windows.Forms.ComboBox()
        Me.tbContainerDN = New System.Windows.Forms.TextBox()
        Me.tbDomainName = New System.Windows.Forms.TextBox()
        Me.tbPassword = New System.Windows.Forms.TextBox()
        Me.tbPort = New System.Windows.Forms.TextBox()
        Me.tbServer = New System.Windows.Forms.TextBox()
        Me.tbUsername = New System.Windows.Forms.TextBox()
        DomainNameLabel = New System.Windows.Forms.Label()
        ContainerDNLabel = New System.Windows.Forms.Label()
        ContextOptionsLabel = New System.Windows.Forms.Label()
        ContextTypeLabel = New System.Windows.Forms.Label()
        PasswordLabel = New System.Windows.Forms.Label()
        PortLabel = New System.Windows.Forms.Label()
        ServerLabel = New System.Windows.Forms.Label()
        UsernameLabel = New System.Windows.Forms.Label()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.gbTest.SuspendLayout()
        Me.gbVCOptions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DomainNameLabel
        '
        DomainNameLabel.AutoSize = True
        DomainNameLabel.Location = New System.Drawing.Point(30, 27)
        DomainNameLabel.Name = "DomainNameLabel"
        DomainNameLabel.Size = New System.Drawing.Size(75, 13)
        DomainNameLabel.TabIndex = 37
        DomainNameLabel.Text = "Display Name:"
        DomainNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContainerDNLabel
        '
        ContainerDNLabel.AutoSize = True
        ContainerDNLabel.Location = New System.Drawing.Point(30, 244)
        ContainerDNLabel.Name = "ContainerDNLabel"
        ContainerDNLabel.Size = New System.Drawing.Size(74, 13)
        ContainerDNLabel.TabIndex = 32
        ContainerDNLabel.Text = "Container DN:"
        ContainerDNLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContextOptionsLabel
        '
        ContextOptionsLabel.AutoSize = True
        ContextOptionsLabel.Location = New System.Drawing.Point(30, 181)
        ContextOptionsLabel.Name = "ContextOptionsLabel"
        ContextOptionsLabel.Size = New System.Drawing.Size(85, 13)
        ContextOptionsLabel.TabIndex = 34
        ContextOptionsLabel.Text = "Context Options:"
        ContextOptionsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContextTypeLabel
        '
        ContextTypeLabel.AutoSize = True
        ContextTypeLabel.Location = New System.Drawing.Point(30, 53)
        ContextTypeLabel.Name = "ContextTypeLabel"
        ContextTypeLabel.Size = New System.Drawing.Size(73, 13)
        ContextTypeLabel.TabIndex = 35
        ContextTypeLabel.Text = "Context Type:"
        ContextTypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PasswordLabel
        '
        PasswordLabel.AutoSize = True
        PasswordLabel.Location = New System.Drawing.Point(30, 158)
        PasswordLabel.Name = "PasswordLabel"
        PasswordLabel.Size = New System.Drawing.Size(56, 13)
        PasswordLabel.TabIndex = 39
        PasswordLabel.Text = "Password:"
        PasswordLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PortLabel
        '
        PortLabel.AutoSize = True
        PortLabel.Location = New System.Drawing.Point(30, 106)
        PortLabel.Name = "PortLabel"
        PortLabel.Size = New System.Drawing.Size(67, 13)
        PortLabel.TabIndex = 41
        PortLabel.Text = "Port number:"
        PortLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ServerLabel
        '
        ServerLabel.AutoSize = True
        ServerLabel.Location = New System.Drawing.Point(30, 80)
        ServerLabel.Name = "ServerLabel"
        ServerLabel.Size = New System.Drawing.Size(41, 13)
        ServerLabel.TabIndex = 43
        ServerLabel.Text = "Server:"
        ServerLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UsernameLabel
        '
        UsernameLabel.AutoSize = True
        UsernameLabel.Location = New System.Drawing.Point(30, 132)
        UsernameLabel.Name = "UsernameLabel"
        UsernameLabel.Size = New System.Drawing.Size(58, 13)
        UsernameLabel.TabIndex = 45
        UsernameLabel.Text = "Username:"
        UsernameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.AutoScroll = True
        Me.SplitContainer2.Panel1.AutoScrollMinSize = New System.Drawing.Size(0, 70)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.gbTest)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer2.Size = New System.Drawing.Size(750, 507)
        Me.SplitContainer2.SplitterDistance = 92
        Me.SplitContainer2.TabIndex = 203
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.RichTextBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.MinimumSize = New System.Drawing.Size(0, 50)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(750, 92)
        Me.Panel3.TabIndex = 400
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.MinimumSize = New System.Drawing.Size(4, 50)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(750, 92)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'gbTest
        '
        Me.gbTest.Controls.Add(Me.btnQuit)
        Me.gbTest.Controls.Add(Me.gbVCOptions)
        Me.gbTest.Controls.Add(Me.lblConnecting)
        Me.gbTest.Controls.Add(Me.Label2)
        Me.gbTest.Controls.Add(Me.btnTest)
        Me.gbTest.Controls.Add(Me.tbTestPassword)
        Me.gbTest.Controls.Add(Me.Label3)
        Me.gbTest.Controls.Add(Me.tbTestUserName)
        Me.gbTest.Location = New System.Drawing.Point(0, 290)
        Me.gbTest.Name = "gbTest"
        Me.gbTest.Size = New System.Drawing.Size(744, 118)
        Me.gbTest.TabIndex = 39
        Me.gbTest.TabStop = False
        Me.gbTest.Text = "Test above new-domain settings by looking up this user:"
        '
        'btnQuit
        '
        Me.btnQuit.Location = New System.Drawing.Point(614, 76)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 58
        Me.btnQuit.Text = "Done"
        Me.btnQuit.UseVisualStyleBackColor = True
        Me.btnQuit.Visible = False
        '
        'gbVCOptions
        '
        Me.gbVCOptions.Controls.Add(Me.rbVCNone)
        Me.gbVCOptions.Controls.Add(Me.ckbVCSSL)
        Me.gbVCOptions.Controls.Add(Me.rbVCSimpleBind)
        Me.gbVCOptions.Controls.Add(Me.rbVCNegotiate)
        Me.gbVCOptions.Location = New System.Drawing.Point(30, 56)
        Me.gbVCOptions.Name = "gbVCOptions"
        Me.gbVCOptions.Size = New System.Drawing.Size(456, 56)
        Me.gbVCOptions.TabIndex = 57
        Me.gbVCOptions.TabStop = False
        Me.gbVCOptions.Text = "Validate-Credentials Options"
        '
        'rbVCNone
        '
        Me.rbVCNone.AutoSize = True
        Me.rbVCNone.Location = New System.Drawing.Point(24, 26)
        Me.rbVCNone.Name = "rbVCNone"
        Me.rbVCNone.Size = New System.Drawing.Size(66, 17)
        Me.rbVCNone.TabIndex = 11
        Me.rbVCNone.Tag = "0"
        Me.rbVCNone.Text = "None (0)"
        Me.rbVCNone.UseVisualStyleBackColor = True
        '
        'ckbVCSSL
        '
        Me.ckbVCSSL.Checked = True
        Me.ckbVCSSL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbVCSSL.Location = New System.Drawing.Point(359, 23)
        Me.ckbVCSSL.Name = "ckbVCSSL"
        Me.ckbVCSSL.Size = New System.Drawing.Size(101, 24)
        Me.ckbVCSSL.TabIndex = 10
        Me.ckbVCSSL.Tag = "256"
        Me.ckbVCSSL.Text = "SSL (256)"
        Me.ckbVCSSL.UseVisualStyleBackColor = True
        '
        'rbVCSimpleBind
        '
        Me.rbVCSimpleBind.AutoSize = True
        Me.rbVCSimpleBind.Checked = True
        Me.rbVCSimpleBind.Location = New System.Drawing.Point(243, 26)
        Me.rbVCSimpleBind.Name = "rbVCSimpleBind"
        Me.rbVCSimpleBind.Size = New System.Drawing.Size(104, 17)
        Me.rbVCSimpleBind.TabIndex = 1
        Me.rbVCSimpleBind.TabStop = True
        Me.rbVCSimpleBind.Tag = "128"
        Me.rbVCSimpleBind.Text = "SimpleBind (128)"
        Me.rbVCSimpleBind.UseVisualStyleBackColor = True
        '
        'rbVCNegotiate
        '
        Me.rbVCNegotiate.AutoSize = True
        Me.rbVCNegotiate.Location = New System.Drawing.Point(120, 26)
        Me.rbVCNegotiate.Name = "rbVCNegotiate"
        Me.rbVCNegotiate.Size = New System.Drawing.Size(92, 17)
        Me.rbVCNegotiate.TabIndex = 0
        Me.rbVCNegotiate.Tag = "64"
        Me.rbVCNegotiate.Text = "Negotiate (64)"
        Me.rbVCNegotiate.UseVisualStyleBackColor = True
        '
        'lblConnecting
        '
        Me.lblConnecting.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblConnecting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnecting.Location = New System.Drawing.Point(590, 22)
        Me.lblConnecting.Name = "lblConnecting"
        Me.lblConnecting.Size = New System.Drawing.Size(99, 16)
        Me.lblConnecting.TabIndex = 56
        Me.lblConnecting.Text = "Connecting"
        Me.lblConnecting.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblConnecting.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(304, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Password"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(517, 76)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(79, 23)
        Me.btnTest.TabIndex = 2
        Me.btnTest.Text = "Test Settings"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'tbTestPassword
        '
        Me.tbTestPassword.Location = New System.Drawing.Point(363, 22)
        Me.tbTestPassword.Name = "tbTestPassword"
        Me.tbTestPassword.Size = New System.Drawing.Size(210, 20)
        Me.tbTestPassword.TabIndex = 1
        Me.tbTestPassword.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Username"
        '
        'tbTestUserName
        '
        Me.tbTestUserName.Location = New System.Drawing.Point(72, 22)
        Me.tbTestUserName.Name = "tbTestUserName"
        Me.tbTestUserName.Size = New System.Drawing.Size(210, 20)
        Me.tbTestUserName.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.rbSimpleBind)
        Me.Panel1.Controls.Add(Me.rbNegotiate)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(DomainNameLabel)
        Me.Panel1.Controls.Add(Me.ckbServerBind)
        Me.Panel1.Controls.Add(Me.ckbSealing)
        Me.Panel1.Controls.Add(Me.ckbSigning)
        Me.Panel1.Controls.Add(Me.ckbSSL)
        Me.Panel1.Controls.Add(Me.ddContextType)
        Me.Panel1.Controls.Add(ContainerDNLabel)
        Me.Panel1.Controls.Add(Me.tbContainerDN)
        Me.Panel1.Controls.Add(ContextOptionsLabel)
        Me.Panel1.Controls.Add(ContextTypeLabel)
        Me.Panel1.Controls.Add(Me.tbDomainName)
        Me.Panel1.Controls.Add(PasswordLabel)
        Me.Panel1.Controls.Add(Me.tbPassword)
        Me.Panel1.Controls.Add(PortLabel)
        Me.Panel1.Controls.Add(Me.tbPort)
        Me.Panel1.Controls.Add(ServerLabel)
        Me.Panel1.Controls.Add(Me.tbServer)
        Me.Panel1.Controls.Add(UsernameLabel)
        Me.Panel1.Controls.Add(Me.tbUsername)
        Me.Panel1.Location = New System.Drawing.Point(30, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(659, 274)
        Me.Panel1.TabIndex = 0
        '
        'rbSimpleBind
        '
        Me.rbSimpleBind.AutoSize = True
        Me.rbSimpleBind.Location = New System.Drawing.Point(131, 214)
        Me.rbSimpleBind.Name = "rbSimpleBind"
        Me.rbSimpleBind.Size = New System.Drawing.Size(92, 17)
        Me.rbSimpleBind.TabIndex = 47
        Me.rbSimpleBind.Tag = "2"
        Me.rbSimpleBind.Text = "SimpleBind (2)"
        Me.rbSimpleBind.UseVisualStyleBackColor = True
        '
        'rbNegotiate
        '
        Me.rbNegotiate.AutoSize = True
        Me.rbNegotiate.Checked = True
        Me.rbNegotiate.Location = New System.Drawing.Point(131, 184)
        Me.rbNegotiate.Name = "rbNegotiate"
        Me.rbNegotiate.Size = New System.Drawing.Size(86, 17)
        Me.rbNegotiate.TabIndex = 46
        Me.rbNegotiate.TabStop = True
        Me.rbNegotiate.Tag = "1"
        Me.rbNegotiate.Text = "Negotiate (1)"
        Me.rbNegotiate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Domain Characteristics"
        '
        'ckbServerBind
        '
        Me.ckbServerBind.Location = New System.Drawing.Point(499, 184)
        Me.ckbServerBind.Name = "ckbServerBind"
        Me.ckbServerBind.Size = New System.Drawing.Size(101, 24)
        Me.ckbServerBind.TabIndex = 11
        Me.ckbServerBind.Tag = "32"
        Me.ckbServerBind.Text = "ServerBind (32)"
        Me.ckbServerBind.UseVisualStyleBackColor = True
        '
        'ckbSealing
        '
        Me.ckbSealing.Checked = True
        Me.ckbSealing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbSealing.Location = New System.Drawing.Point(333, 181)
        Me.ckbSealing.Name = "ckbSealing"
        Me.ckbSealing.Size = New System.Drawing.Size(101, 24)
        Me.ckbSealing.TabIndex = 10
        Me.ckbSealing.Tag = "16"
        Me.ckbSealing.Text = "Sealing (16)"
        Me.ckbSealing.UseVisualStyleBackColor = True
        '
        'ckbSigning
        '
        Me.ckbSigning.Checked = True
        Me.ckbSigning.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbSigning.Location = New System.Drawing.Point(243, 181)
        Me.ckbSigning.Name = "ckbSigning"
        Me.ckbSigning.Size = New System.Drawing.Size(101, 24)
        Me.ckbSigning.TabIndex = 7
        Me.ckbSigning.Tag = "8"
        Me.ckbSigning.Text = "Signing (8)"
        Me.ckbSigning.UseVisualStyleBackColor = True
        '
        'ckbSSL
        '
        Me.ckbSSL.Location = New System.Drawing.Point(499, 211)
        Me.ckbSSL.Name = "ckbSSL"
        Me.ckbSSL.Size = New System.Drawing.Size(101, 24)
        Me.ckbSSL.TabIndex = 9
        Me.ckbSSL.Tag = "4"
        Me.ckbSSL.Text = "SSL (4)"
        Me.ckbSSL.UseVisualStyleBackColor = True
        '
        'ddContextType
        '
        Me.ddContextType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddContextType.FormattingEnabled = True
        Me.ddContextType.Items.AddRange(New Object() {"Machine (0)", "Domain (1)", "ApplicationDirectory (2)"})
        Me.ddContextType.Location = New System.Drawing.Point(121, 50)
        Me.ddContextType.Name = "ddContextType"
        Me.ddContextType.Size = New System.Drawing.Size(504, 21)
        Me.ddContextType.TabIndex = 1
        '
        'tbContainerDN
        '
        Me.tbContainerDN.Location = New System.Drawing.Point(121, 241)
        Me.tbContainerDN.MaxLength = 255
        Me.tbContainerDN.Name = "tbContainerDN"
        Me.tbContainerDN.Size = New System.Drawing.Size(504, 20)
        Me.tbContainerDN.TabIndex = 12
        '
        'tbDomainName
        '
        Me.tbDomainName.Location = New System.Drawing.Point(121, 24)
        Me.tbDomainName.Name = "tbDomainName"
        Me.tbDomainName.Size = New System.Drawing.Size(504, 20)
        Me.tbDomainName.TabIndex = 0
        '
        'tbPassword
        '
        Me.tbPassword.Location = New System.Drawing.Point(121, 155)
        Me.tbPassword.MaxLength = 255
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.Size = New System.Drawing.Size(504, 20)
        Me.tbPassword.TabIndex = 5
        Me.tbPassword.UseSystemPasswordChar = True
        '
        'tbPort
        '
        Me.tbPort.Enabled = False
        Me.tbPort.Location = New System.Drawing.Point(121, 103)
        Me.tbPort.Name = "tbPort"
        Me.tbPort.Size = New System.Drawing.Size(504, 20)
        Me.tbPort.TabIndex = 3
        '
        'tbServer
        '
        Me.tbServer.Location = New System.Drawing.Point(121, 77)
        Me.tbServer.MaxLength = 255
        Me.tbServer.Name = "tbServer"
        Me.tbServer.Size = New System.Drawing.Size(504, 20)
        Me.tbServer.TabIndex = 2
        '
        'tbUsername
        '
        Me.tbUsername.Location = New System.Drawing.Point(121, 129)
        Me.tbUsername.MaxLength = 255
        Me.tbUsername.Name = "tbUsername"
        Me.tbUsername.Size = New System.Drawing.Size(504, 20)
        Me.tbUsername.TabIndex = 4
        '
        'ucAMCfg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer2)
        Me.Name = "ucAMCfg"
        Me.Size = New System.Drawing.Size(750, 507)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.gbTest.ResumeLayout(False)
        Me.gbTest.PerformLayout()
        Me.gbVCOptions.ResumeLayout(False)
        Me.gbVCOptions.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents gbTest As System.Windows.Forms.GroupBox
    Friend WithEvents gbVCOptions As System.Windows.Forms.GroupBox
    Friend WithEvents rbVCNone As System.Windows.Forms.RadioButton
    Friend WithEvents ckbVCSSL As System.Windows.Forms.CheckBox
    Friend WithEvents rbVCSimpleBind As System.Windows.Forms.RadioButton
    Friend WithEvents rbVCNegotiate As System.Windows.Forms.RadioButton
    Friend WithEvents lblConnecting As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents tbTestPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbTestUserName As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbSimpleBind As System.Windows.Forms.RadioButton
    Friend WithEvents rbNegotiate As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ckbServerBind As System.Windows.Forms.CheckBox
    Friend WithEvents ckbSealing As System.Windows.Forms.CheckBox
    Friend WithEvents ckbSigning As System.Windows.Forms.CheckBox
    Friend WithEvents ckbSSL As System.Windows.Forms.CheckBox
    Friend WithEvents ddContextType As System.Windows.Forms.ComboBox
    Friend WithEvents tbContainerDN As System.Windows.Forms.TextBox
    Friend WithEvents tbDomainName As System.Windows.Forms.TextBox
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents tbPort As System.Windows.Forms.TextBox
    Friend WithEvents tbServer As System.Windows.Forms.TextBox
    Friend WithEvents tbUsername As System.Windows.Forms.TextBox
    Public WithEvents btnQuit As System.Windows.Forms.Button
End Class
