<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2NewLic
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
        Dim EmlTo1Label As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim MsgLabel As System.Windows.Forms.Label
        Dim SubjLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f2NewLic))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.btnSendLic = New System.Windows.Forms.Button()
        Me.gbNewLic = New System.Windows.Forms.GroupBox()
        Me.tbInstructions = New System.Windows.Forms.TextBox()
        Me.gbSend = New System.Windows.Forms.GroupBox()
        Me.tbCountry = New System.Windows.Forms.TextBox()
        Me.tbCompany = New System.Windows.Forms.TextBox()
        Me.tbZip = New System.Windows.Forms.TextBox()
        Me.tbCity = New System.Windows.Forms.TextBox()
        Me.sfdNewLic = New System.Windows.Forms.SaveFileDialog()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        EmlTo1Label = New System.Windows.Forms.Label()
        MsgLabel = New System.Windows.Forms.Label()
        SubjLabel = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.gbNewLic.SuspendLayout()
        Me.gbSend.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EmlTo1Label
        '
        EmlTo1Label.AutoSize = True
        EmlTo1Label.Location = New System.Drawing.Point(43, 30)
        EmlTo1Label.Name = "EmlTo1Label"
        EmlTo1Label.Size = New System.Drawing.Size(54, 13)
        EmlTo1Label.TabIndex = 23
        EmlTo1Label.Text = "Company:"
        '
        'MsgLabel
        '
        MsgLabel.AutoSize = True
        MsgLabel.Location = New System.Drawing.Point(31, 82)
        MsgLabel.Name = "MsgLabel"
        MsgLabel.Size = New System.Drawing.Size(66, 13)
        MsgLabel.TabIndex = 25
        MsgLabel.Text = "Postal code:"
        '
        'SubjLabel
        '
        SubjLabel.AutoSize = True
        SubjLabel.Location = New System.Drawing.Point(70, 56)
        SubjLabel.Name = "SubjLabel"
        SubjLabel.Size = New System.Drawing.Size(27, 13)
        SubjLabel.TabIndex = 27
        SubjLabel.Text = "City:"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(51, 113)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(46, 13)
        Label1.TabIndex = 29
        Label1.Text = "Country:"
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.AutoScroll = True
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.btnSendLic)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.gbNewLic)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.gbSend)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(784, 537)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(784, 562)
        Me.ToolStripContainer1.TabIndex = 26
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'btnSendLic
        '
        Me.btnSendLic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendLic.AutoSize = True
        Me.btnSendLic.Location = New System.Drawing.Point(567, 490)
        Me.btnSendLic.Name = "btnSendLic"
        Me.btnSendLic.Size = New System.Drawing.Size(179, 23)
        Me.btnSendLic.TabIndex = 2
        Me.btnSendLic.Text = "Create license-request file for IXDEVO"
        Me.btnSendLic.UseVisualStyleBackColor = True
        '
        'gbNewLic
        '
        Me.gbNewLic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbNewLic.Controls.Add(Me.tbInstructions)
        Me.gbNewLic.Location = New System.Drawing.Point(13, 12)
        Me.gbNewLic.Name = "gbNewLic"
        Me.gbNewLic.Size = New System.Drawing.Size(755, 259)
        Me.gbNewLic.TabIndex = 0
        Me.gbNewLic.TabStop = False
        Me.gbNewLic.Text = "Instructions"
        '
        'tbInstructions
        '
        Me.tbInstructions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbInstructions.Location = New System.Drawing.Point(3, 16)
        Me.tbInstructions.Multiline = True
        Me.tbInstructions.Name = "tbInstructions"
        Me.tbInstructions.ReadOnly = True
        Me.tbInstructions.Size = New System.Drawing.Size(749, 240)
        Me.tbInstructions.TabIndex = 0
        Me.tbInstructions.Text = resources.GetString("tbInstructions.Text")
        '
        'gbSend
        '
        Me.gbSend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSend.Controls.Add(Label1)
        Me.gbSend.Controls.Add(Me.tbCountry)
        Me.gbSend.Controls.Add(EmlTo1Label)
        Me.gbSend.Controls.Add(Me.tbCompany)
        Me.gbSend.Controls.Add(MsgLabel)
        Me.gbSend.Controls.Add(Me.tbZip)
        Me.gbSend.Controls.Add(SubjLabel)
        Me.gbSend.Controls.Add(Me.tbCity)
        Me.gbSend.Location = New System.Drawing.Point(4, 296)
        Me.gbSend.Name = "gbSend"
        Me.gbSend.Size = New System.Drawing.Size(764, 137)
        Me.gbSend.TabIndex = 1
        Me.gbSend.TabStop = False
        Me.gbSend.Text = "Information required to build a trial license request"
        '
        'tbCountry
        '
        Me.tbCountry.Location = New System.Drawing.Point(103, 110)
        Me.tbCountry.Name = "tbCountry"
        Me.tbCountry.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbCountry.Size = New System.Drawing.Size(613, 20)
        Me.tbCountry.TabIndex = 3
        Me.tbCountry.Tag = "Country"
        '
        'tbCompany
        '
        Me.tbCompany.BackColor = System.Drawing.SystemColors.Window
        Me.tbCompany.Location = New System.Drawing.Point(103, 27)
        Me.tbCompany.Name = "tbCompany"
        Me.tbCompany.Size = New System.Drawing.Size(613, 20)
        Me.tbCompany.TabIndex = 0
        Me.tbCompany.Tag = "Company"
        '
        'tbZip
        '
        Me.tbZip.Location = New System.Drawing.Point(103, 79)
        Me.tbZip.Name = "tbZip"
        Me.tbZip.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbZip.Size = New System.Drawing.Size(613, 20)
        Me.tbZip.TabIndex = 2
        Me.tbZip.Tag = "Postal code"
        '
        'tbCity
        '
        Me.tbCity.Location = New System.Drawing.Point(103, 53)
        Me.tbCity.Name = "tbCity"
        Me.tbCity.Size = New System.Drawing.Size(613, 20)
        Me.tbCity.TabIndex = 1
        Me.tbCity.Tag = "City"
        '
        'sfdNewLic
        '
        Me.sfdNewLic.DefaultExt = "txt"
        Me.sfdNewLic.FileName = "License PAK.txt"
        Me.sfdNewLic.Filter = "Text files|*.txt|All files|*.*"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'f2NewLic
        '
        Me.AcceptButton = Me.btnSendLic
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Name = "f2NewLic"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New License"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.gbNewLic.ResumeLayout(False)
        Me.gbNewLic.PerformLayout()
        Me.gbSend.ResumeLayout(False)
        Me.gbSend.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolStripContainer1 As ToolStripContainer
    Friend WithEvents btnSendLic As Button
    Friend WithEvents gbNewLic As GroupBox
    Friend WithEvents tbInstructions As TextBox
    Friend WithEvents gbSend As GroupBox
    Friend WithEvents tbCompany As TextBox
    Friend WithEvents tbZip As TextBox
    Friend WithEvents tbCity As TextBox
    Friend WithEvents tbCountry As TextBox
    Friend WithEvents sfdNewLic As SaveFileDialog
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
