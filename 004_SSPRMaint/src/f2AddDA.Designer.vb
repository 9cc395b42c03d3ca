<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class f2AddDA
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
        Me.components = New ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f2AddDA))
        Dim DomainNameLabel As System.Windows.Forms.Label
        Dim ContextTypeLabel As System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ddDomain = New System.Windows.Forms.ComboBox()
        Me.DomainBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.tbAlias = New System.Windows.Forms.TextBox()
        Me.tbInstructions = New System.Windows.Forms.TextBox()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        DomainNameLabel = New System.Windows.Forms.Label()
        ContextTypeLabel = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DomainBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DomainNameLabel
        '
        DomainNameLabel.AutoSize = True
        DomainNameLabel.Location = New System.Drawing.Point(53, 209)
        DomainNameLabel.Name = "DomainNameLabel"
        DomainNameLabel.Size = New System.Drawing.Size(29, 13)
        DomainNameLabel.TabIndex = 48
        DomainNameLabel.Text = "Alias"
        DomainNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContextTypeLabel
        '
        ContextTypeLabel.AutoSize = True
        ContextTypeLabel.Location = New System.Drawing.Point(53, 235)
        ContextTypeLabel.Name = "ContextTypeLabel"
        ContextTypeLabel.Size = New System.Drawing.Size(43, 13)
        ContextTypeLabel.TabIndex = 47
        ContextTypeLabel.Text = "Domain"
        ContextTypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.SplitContainer1.Panel1.Controls.Add(DomainNameLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ddDomain)
        Me.SplitContainer1.Panel1.Controls.Add(ContextTypeLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbAlias)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbInstructions)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(10)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnQuit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddNew)
        Me.SplitContainer1.Size = New System.Drawing.Size(750, 423)
        Me.SplitContainer1.SplitterDistance = 325
        Me.SplitContainer1.TabIndex = 1
        Me.SplitContainer1.TabStop = False
        '
        'ddDomain
        '
        Me.ddDomain.DataSource = Me.DomainBindingSource
        Me.ddDomain.DisplayMember = "DomainName"
        Me.ddDomain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddDomain.FormattingEnabled = True
        Me.ddDomain.Location = New System.Drawing.Point(144, 232)
        Me.ddDomain.Name = "ddDomain"
        Me.ddDomain.Size = New System.Drawing.Size(504, 21)
        Me.ddDomain.TabIndex = 45
        Me.ddDomain.ValueMember = "Iid"
        '
        'DomainBindingSource
        '
        Me.DomainBindingSource.DataSource = GetType(Domain)
        '
        'tbAlias
        '
        Me.tbAlias.Location = New System.Drawing.Point(144, 206)
        Me.tbAlias.Name = "tbAlias"
        Me.tbAlias.Size = New System.Drawing.Size(504, 20)
        Me.tbAlias.TabIndex = 44
        '
        'tbInstructions
        '
        Me.tbInstructions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbInstructions.Location = New System.Drawing.Point(46, 22)
        Me.tbInstructions.Multiline = True
        Me.tbInstructions.Name = "tbInstructions"
        Me.tbInstructions.ReadOnly = True
        Me.tbInstructions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbInstructions.Size = New System.Drawing.Size(658, 162)
        Me.tbInstructions.TabIndex = 0
        Me.tbInstructions.TabStop = False
        Me.tbInstructions.Text = resources.GetString("tbInstructions.Text")
        '
        'btnQuit
        '
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.AutoSize = True
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(640, 41)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 27)
        Me.btnQuit.TabIndex = 2
        Me.btnQuit.Text = "Done"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddNew.AutoSize = True
        Me.btnAddNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddNew.Location = New System.Drawing.Point(472, 41)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(151, 27)
        Me.btnAddNew.TabIndex = 1
        Me.btnAddNew.Text = "Add Alias"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'f2AddDA
        '
        Me.AcceptButton = Me.btnAddNew
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(750, 423)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "f2AddDA"
        Me.Text = "f2AddDA"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DomainBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents tbInstructions As System.Windows.Forms.TextBox
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents ddDomain As ComboBox
    Friend WithEvents tbAlias As TextBox
    Friend WithEvents DomainBindingSource As BindingSource
End Class
