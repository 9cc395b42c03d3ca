<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2UserActivity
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.tbUserID = New System.Windows.Forms.TextBox()
        Me.tbDomain = New System.Windows.Forms.TextBox()
        Me.lblDomain = New System.Windows.Forms.Label()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.tbUsername = New System.Windows.Forms.TextBox()
        Me.tbCount = New System.Windows.Forms.TextBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnSaveActivity = New System.Windows.Forms.Button()
        Me.dgvActivity = New System.Windows.Forms.DataGridView()
        Me.AccessTimeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RefnumDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Comment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IPAddrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsUAView = New System.Windows.Forms.BindingSource(Me.components)
        Me.sfdResults = New System.Windows.Forms.SaveFileDialog()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsUAView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvActivity)
        Me.SplitContainer1.Size = New System.Drawing.Size(1040, 546)
        Me.SplitContainer1.SplitterDistance = 53
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.lblUserID)
        Me.Panel1.Controls.Add(Me.tbUserID)
        Me.Panel1.Controls.Add(Me.tbDomain)
        Me.Panel1.Controls.Add(Me.lblDomain)
        Me.Panel1.Controls.Add(Me.lblUsername)
        Me.Panel1.Controls.Add(Me.tbUsername)
        Me.Panel1.Controls.Add(Me.tbCount)
        Me.Panel1.Controls.Add(Me.lblCount)
        Me.Panel1.Controls.Add(Me.btnSaveActivity)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1040, 53)
        Me.Panel1.TabIndex = 78
        '
        'lblUserID
        '
        Me.lblUserID.AutoSize = True
        Me.lblUserID.Location = New System.Drawing.Point(636, 16)
        Me.lblUserID.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(43, 13)
        Me.lblUserID.TabIndex = 85
        Me.lblUserID.Text = "UserID:"
        '
        'tbUserID
        '
        Me.tbUserID.Location = New System.Drawing.Point(685, 12)
        Me.tbUserID.Name = "tbUserID"
        Me.tbUserID.ReadOnly = True
        Me.tbUserID.Size = New System.Drawing.Size(120, 20)
        Me.tbUserID.TabIndex = 86
        '
        'tbDomain
        '
        Me.tbDomain.Location = New System.Drawing.Point(62, 12)
        Me.tbDomain.Name = "tbDomain"
        Me.tbDomain.ReadOnly = True
        Me.tbDomain.Size = New System.Drawing.Size(100, 20)
        Me.tbDomain.TabIndex = 84
        '
        'lblDomain
        '
        Me.lblDomain.AutoSize = True
        Me.lblDomain.Location = New System.Drawing.Point(13, 15)
        Me.lblDomain.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lblDomain.Name = "lblDomain"
        Me.lblDomain.Size = New System.Drawing.Size(43, 13)
        Me.lblDomain.TabIndex = 81
        Me.lblDomain.Text = "Domain"
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(179, 15)
        Me.lblUsername.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(55, 13)
        Me.lblUsername.TabIndex = 83
        Me.lblUsername.Text = "Username"
        '
        'tbUsername
        '
        Me.tbUsername.Location = New System.Drawing.Point(240, 12)
        Me.tbUsername.Name = "tbUsername"
        Me.tbUsername.ReadOnly = True
        Me.tbUsername.Size = New System.Drawing.Size(209, 20)
        Me.tbUsername.TabIndex = 82
        '
        'tbCount
        '
        Me.tbCount.Location = New System.Drawing.Point(519, 11)
        Me.tbCount.Name = "tbCount"
        Me.tbCount.ReadOnly = True
        Me.tbCount.Size = New System.Drawing.Size(101, 20)
        Me.tbCount.TabIndex = 80
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(471, 9)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(42, 26)
        Me.lblCount.TabIndex = 79
        Me.lblCount.Text = "Record" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Count:"
        '
        'btnSaveActivity
        '
        Me.btnSaveActivity.AutoSize = True
        Me.btnSaveActivity.Location = New System.Drawing.Point(821, 11)
        Me.btnSaveActivity.Name = "btnSaveActivity"
        Me.btnSaveActivity.Size = New System.Drawing.Size(79, 23)
        Me.btnSaveActivity.TabIndex = 78
        Me.btnSaveActivity.Text = "Save Activity"
        Me.btnSaveActivity.UseVisualStyleBackColor = True
        '
        'dgvActivity
        '
        Me.dgvActivity.AllowUserToAddRows = False
        Me.dgvActivity.AllowUserToDeleteRows = False
        Me.dgvActivity.AllowUserToOrderColumns = True
        Me.dgvActivity.AutoGenerateColumns = False
        Me.dgvActivity.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvActivity.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AccessTimeDataGridViewTextBoxColumn, Me.CodeDataGridViewTextBoxColumn, Me.TxtDataGridViewTextBoxColumn, Me.RefnumDataGridViewTextBoxColumn, Me.Comment, Me.IPAddrDataGridViewTextBoxColumn})
        Me.dgvActivity.DataSource = Me.bsUAView
        Me.dgvActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvActivity.Location = New System.Drawing.Point(0, 0)
        Me.dgvActivity.Name = "dgvActivity"
        Me.dgvActivity.ReadOnly = True
        Me.dgvActivity.RowHeadersVisible = False
        Me.dgvActivity.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvActivity.Size = New System.Drawing.Size(1040, 489)
        Me.dgvActivity.TabIndex = 1
        '
        'AccessTimeDataGridViewTextBoxColumn
        '
        Me.AccessTimeDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.AccessTimeDataGridViewTextBoxColumn.DataPropertyName = "AccessTime"
        Me.AccessTimeDataGridViewTextBoxColumn.HeaderText = "AccessTime"
        Me.AccessTimeDataGridViewTextBoxColumn.Name = "AccessTimeDataGridViewTextBoxColumn"
        Me.AccessTimeDataGridViewTextBoxColumn.ReadOnly = True
        Me.AccessTimeDataGridViewTextBoxColumn.Width = 90
        '
        'CodeDataGridViewTextBoxColumn
        '
        Me.CodeDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.CodeDataGridViewTextBoxColumn.DataPropertyName = "Code"
        Me.CodeDataGridViewTextBoxColumn.HeaderText = "Code"
        Me.CodeDataGridViewTextBoxColumn.Name = "CodeDataGridViewTextBoxColumn"
        Me.CodeDataGridViewTextBoxColumn.ReadOnly = True
        Me.CodeDataGridViewTextBoxColumn.Width = 57
        '
        'TxtDataGridViewTextBoxColumn
        '
        Me.TxtDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TxtDataGridViewTextBoxColumn.DataPropertyName = "Txt"
        Me.TxtDataGridViewTextBoxColumn.HeaderText = "Txt"
        Me.TxtDataGridViewTextBoxColumn.Name = "TxtDataGridViewTextBoxColumn"
        Me.TxtDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtDataGridViewTextBoxColumn.Width = 47
        '
        'RefnumDataGridViewTextBoxColumn
        '
        Me.RefnumDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.RefnumDataGridViewTextBoxColumn.DataPropertyName = "Refnum"
        Me.RefnumDataGridViewTextBoxColumn.HeaderText = "Refnum"
        Me.RefnumDataGridViewTextBoxColumn.Name = "RefnumDataGridViewTextBoxColumn"
        Me.RefnumDataGridViewTextBoxColumn.ReadOnly = True
        Me.RefnumDataGridViewTextBoxColumn.Width = 69
        '
        'Comment
        '
        Me.Comment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Comment.DataPropertyName = "Comment"
        Me.Comment.HeaderText = "Comment"
        Me.Comment.Name = "Comment"
        Me.Comment.ReadOnly = True
        Me.Comment.Width = 76
        '
        'IPAddrDataGridViewTextBoxColumn
        '
        Me.IPAddrDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.IPAddrDataGridViewTextBoxColumn.DataPropertyName = "IPAddr"
        Me.IPAddrDataGridViewTextBoxColumn.HeaderText = "IPAddr"
        Me.IPAddrDataGridViewTextBoxColumn.Name = "IPAddrDataGridViewTextBoxColumn"
        Me.IPAddrDataGridViewTextBoxColumn.ReadOnly = True
        Me.IPAddrDataGridViewTextBoxColumn.Width = 64
        '
        'bsUAView
        '
        Me.bsUAView.AllowNew = False
        Me.bsUAView.DataSource = GetType(SSPRMaint.UAV)
        '
        'sfdResults
        '
        Me.sfdResults.DefaultExt = "txt"
        Me.sfdResults.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        Me.sfdResults.RestoreDirectory = True
        '
        'f2UserActivity
        '
        Me.AcceptButton = Me.btnSaveActivity
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1040, 546)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "f2UserActivity"
        Me.Text = "f2UserActivity"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsUAView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents dgvActivity As DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents tbDomain As TextBox
    Friend WithEvents lblDomain As Label
    Friend WithEvents lblUsername As Label
    Friend WithEvents tbUsername As TextBox
    Friend WithEvents tbCount As TextBox
    Friend WithEvents lblCount As Label
    Friend WithEvents btnSaveActivity As Button
    Friend WithEvents lblUserID As Label
    Friend WithEvents tbUserID As TextBox
    Public WithEvents bsUAView As BindingSource
    Friend WithEvents AccessTimeDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents CodeDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents TxtDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents RefnumDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents Comment As DataGridViewTextBoxColumn
    Friend WithEvents IPAddrDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents sfdResults As SaveFileDialog
End Class
