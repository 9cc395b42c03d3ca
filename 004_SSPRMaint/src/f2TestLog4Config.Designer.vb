<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2TestLog4Config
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
        Me.gbMessageLevel = New System.Windows.Forms.GroupBox()
        Me.rbFatal = New System.Windows.Forms.RadioButton()
        Me.rbError = New System.Windows.Forms.RadioButton()
        Me.rbWarn = New System.Windows.Forms.RadioButton()
        Me.rbInfo = New System.Windows.Forms.RadioButton()
        Me.rbDebug = New System.Windows.Forms.RadioButton()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.tbMsgTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgvL4Settings = New System.Windows.Forms.DataGridView()
        Me.lblTestIP = New System.Windows.Forms.Label()
        Me.PropertyNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PropertyValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bs1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.gbMessageLevel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvL4Settings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bs1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbMessageLevel
        '
        Me.gbMessageLevel.Controls.Add(Me.rbFatal)
        Me.gbMessageLevel.Controls.Add(Me.rbError)
        Me.gbMessageLevel.Controls.Add(Me.rbWarn)
        Me.gbMessageLevel.Controls.Add(Me.rbInfo)
        Me.gbMessageLevel.Controls.Add(Me.rbDebug)
        Me.gbMessageLevel.Location = New System.Drawing.Point(0, 0)
        Me.gbMessageLevel.Name = "gbMessageLevel"
        Me.gbMessageLevel.Size = New System.Drawing.Size(164, 199)
        Me.gbMessageLevel.TabIndex = 0
        Me.gbMessageLevel.TabStop = False
        Me.gbMessageLevel.Text = "Message Level"
        '
        'rbFatal
        '
        Me.rbFatal.AutoSize = True
        Me.rbFatal.Location = New System.Drawing.Point(20, 160)
        Me.rbFatal.Name = "rbFatal"
        Me.rbFatal.Size = New System.Drawing.Size(48, 17)
        Me.rbFatal.TabIndex = 4
        Me.rbFatal.Text = "Fatal"
        Me.rbFatal.UseVisualStyleBackColor = True
        '
        'rbError
        '
        Me.rbError.AutoSize = True
        Me.rbError.Location = New System.Drawing.Point(20, 127)
        Me.rbError.Name = "rbError"
        Me.rbError.Size = New System.Drawing.Size(47, 17)
        Me.rbError.TabIndex = 3
        Me.rbError.Text = "Error"
        Me.rbError.UseVisualStyleBackColor = True
        '
        'rbWarn
        '
        Me.rbWarn.AutoSize = True
        Me.rbWarn.Location = New System.Drawing.Point(20, 94)
        Me.rbWarn.Name = "rbWarn"
        Me.rbWarn.Size = New System.Drawing.Size(51, 17)
        Me.rbWarn.TabIndex = 2
        Me.rbWarn.Text = "Warn"
        Me.rbWarn.UseVisualStyleBackColor = True
        '
        'rbInfo
        '
        Me.rbInfo.AutoSize = True
        Me.rbInfo.Location = New System.Drawing.Point(20, 61)
        Me.rbInfo.Name = "rbInfo"
        Me.rbInfo.Size = New System.Drawing.Size(43, 17)
        Me.rbInfo.TabIndex = 1
        Me.rbInfo.Text = "Info"
        Me.rbInfo.UseVisualStyleBackColor = True
        '
        'rbDebug
        '
        Me.rbDebug.AutoSize = True
        Me.rbDebug.Checked = True
        Me.rbDebug.Location = New System.Drawing.Point(20, 28)
        Me.rbDebug.Name = "rbDebug"
        Me.rbDebug.Size = New System.Drawing.Size(57, 17)
        Me.rbDebug.TabIndex = 0
        Me.rbDebug.TabStop = True
        Me.rbDebug.Text = "Debug"
        Me.rbDebug.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(219, 157)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(134, 23)
        Me.btnTest.TabIndex = 5
        Me.btnTest.Text = "Log a test message"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'tbMsgTxt
        '
        Me.tbMsgTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbMsgTxt.Location = New System.Drawing.Point(170, 44)
        Me.tbMsgTxt.Multiline = True
        Me.tbMsgTxt.Name = "tbMsgTxt"
        Me.tbMsgTxt.Size = New System.Drawing.Size(475, 100)
        Me.tbMsgTxt.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(170, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Optional additional custom message text:"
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblTestIP)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbMsgTxt)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnTest)
        Me.SplitContainer1.Panel2.Controls.Add(Me.gbMessageLevel)
        Me.SplitContainer1.Size = New System.Drawing.Size(681, 548)
        Me.SplitContainer1.SplitterDistance = 340
        Me.SplitContainer1.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvL4Settings)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(681, 340)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Log4net configuration settings (blue settings are from Config tab, rest are from" &
    " log4net.config file)"
        '
        'dgvL4Settings
        '
        Me.dgvL4Settings.AllowUserToAddRows = False
        Me.dgvL4Settings.AllowUserToDeleteRows = False
        Me.dgvL4Settings.AllowUserToOrderColumns = True
        Me.dgvL4Settings.AutoGenerateColumns = False
        Me.dgvL4Settings.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvL4Settings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvL4Settings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PropertyNameDataGridViewTextBoxColumn, Me.PropertyValueDataGridViewTextBoxColumn})
        Me.dgvL4Settings.DataSource = Me.bs1
        Me.dgvL4Settings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvL4Settings.Location = New System.Drawing.Point(3, 16)
        Me.dgvL4Settings.Name = "dgvL4Settings"
        Me.dgvL4Settings.ReadOnly = True
        Me.dgvL4Settings.RowHeadersVisible = False
        Me.dgvL4Settings.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvL4Settings.Size = New System.Drawing.Size(675, 321)
        Me.dgvL4Settings.TabIndex = 0
        '
        'lblTestIP
        '
        Me.lblTestIP.AutoSize = True
        Me.lblTestIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestIP.Location = New System.Drawing.Point(407, 162)
        Me.lblTestIP.Name = "lblTestIP"
        Me.lblTestIP.Size = New System.Drawing.Size(183, 13)
        Me.lblTestIP.TabIndex = 8
        Me.lblTestIP.Text = "Test in progress. Please wait..."
        Me.lblTestIP.Visible = False
        '
        'PropertyNameDataGridViewTextBoxColumn
        '
        Me.PropertyNameDataGridViewTextBoxColumn.DataPropertyName = "PropertyName"
        Me.PropertyNameDataGridViewTextBoxColumn.HeaderText = "PropertyName"
        Me.PropertyNameDataGridViewTextBoxColumn.Name = "PropertyNameDataGridViewTextBoxColumn"
        Me.PropertyNameDataGridViewTextBoxColumn.ReadOnly = True
        Me.PropertyNameDataGridViewTextBoxColumn.Width = 99
        '
        'PropertyValueDataGridViewTextBoxColumn
        '
        Me.PropertyValueDataGridViewTextBoxColumn.DataPropertyName = "propertyValue"
        Me.PropertyValueDataGridViewTextBoxColumn.HeaderText = "propertyValue"
        Me.PropertyValueDataGridViewTextBoxColumn.Name = "PropertyValueDataGridViewTextBoxColumn"
        Me.PropertyValueDataGridViewTextBoxColumn.ReadOnly = True
        Me.PropertyValueDataGridViewTextBoxColumn.Width = 97
        '
        'bs1
        '
        Me.bs1.AllowNew = False
        Me.bs1.DataSource = GetType(SSPRMaint.L4Setting)
        '
        'f2TestLog4Config
        '
        Me.AcceptButton = Me.btnTest
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 548)
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "f2TestLog4Config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Test Log4net"
        Me.gbMessageLevel.ResumeLayout(False)
        Me.gbMessageLevel.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvL4Settings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bs1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbMessageLevel As System.Windows.Forms.GroupBox
    Friend WithEvents rbFatal As System.Windows.Forms.RadioButton
    Friend WithEvents rbError As System.Windows.Forms.RadioButton
    Friend WithEvents rbWarn As System.Windows.Forms.RadioButton
    Friend WithEvents rbInfo As System.Windows.Forms.RadioButton
    Friend WithEvents rbDebug As System.Windows.Forms.RadioButton
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents tbMsgTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvL4Settings As System.Windows.Forms.DataGridView
    Friend WithEvents bs1 As System.Windows.Forms.BindingSource
    Friend WithEvents PropertyNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PropertyTypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PropertyValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblTestIP As Label
End Class
