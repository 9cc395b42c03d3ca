<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2DBReconcile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f2DBReconcile))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsslResult = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspb1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.gbWinDel = New System.Windows.Forms.GroupBox()
        Me.rbWinDelDelUserQs = New System.Windows.Forms.RadioButton()
        Me.rbWinDelShow = New System.Windows.Forms.RadioButton()
        Me.rbWinDelDelUser = New System.Windows.Forms.RadioButton()
        Me.rbWinDelDisUser = New System.Windows.Forms.RadioButton()
        Me.rbWinDelNA = New System.Windows.Forms.RadioButton()
        Me.gbWinNew = New System.Windows.Forms.GroupBox()
        Me.rbWinNewShow = New System.Windows.Forms.RadioButton()
        Me.rbWinNewDelUser = New System.Windows.Forms.RadioButton()
        Me.rbWinNewDelUserQs = New System.Windows.Forms.RadioButton()
        Me.rbWinNewDisUser = New System.Windows.Forms.RadioButton()
        Me.rbWinNewNA = New System.Windows.Forms.RadioButton()
        Me.gbWinDis = New System.Windows.Forms.GroupBox()
        Me.rbWinDisShow = New System.Windows.Forms.RadioButton()
        Me.rbWinDisDelUser = New System.Windows.Forms.RadioButton()
        Me.rbWinDisDisUser = New System.Windows.Forms.RadioButton()
        Me.rbWinDisDelUserQs = New System.Windows.Forms.RadioButton()
        Me.rbWinDisNA = New System.Windows.Forms.RadioButton()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbResultFile = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnReconcile = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ckbShowOK = New System.Windows.Forms.CheckBox()
        Me.ckbAll = New System.Windows.Forms.CheckBox()
        Me.pnlSelect = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbFrom = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbTo = New System.Windows.Forms.TextBox()
        Me.gbMsgs = New System.Windows.Forms.GroupBox()
        Me.tbMsgs = New System.Windows.Forms.TextBox()
        Me.gbDBproc = New System.Windows.Forms.GroupBox()
        Me.ckbCQCnt = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.gbResults = New System.Windows.Forms.GroupBox()
        Me.dgvResults = New System.Windows.Forms.DataGridView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bwResults = New System.ComponentModel.BackgroundWorker()
        Me.sfdResults = New System.Windows.Forms.SaveFileDialog()
        Me.UID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WinExists = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WinNewer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WinDisabled = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SSPRDisabled = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DispositionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SQCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WinCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SSPRCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WinEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmailMainDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmailAddlDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DomainIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsResults = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbWinDel.SuspendLayout()
        Me.gbWinNew.SuspendLayout()
        Me.gbWinDis.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.pnlSelect.SuspendLayout()
        Me.gbMsgs.SuspendLayout()
        Me.gbDBproc.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbResults.SuspendLayout()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsResults, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(901, 594)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(901, 641)
        Me.ToolStripContainer1.TabIndex = 1
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslResult, Me.tspb1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(901, 22)
        Me.StatusStrip1.TabIndex = 0
        '
        'tsslResult
        '
        Me.tsslResult.Name = "tsslResult"
        Me.tsslResult.Size = New System.Drawing.Size(824, 17)
        Me.tsslResult.Spring = True
        Me.tsslResult.Text = "Users: "
        Me.tsslResult.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspb1
        '
        Me.tspb1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tspb1.AutoSize = False
        Me.tspb1.MarqueeAnimationSpeed = 0
        Me.tspb1.Name = "tspb1"
        Me.tspb1.Size = New System.Drawing.Size(60, 16)
        Me.tspb1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gbResults)
        Me.SplitContainer1.Size = New System.Drawing.Size(901, 594)
        Me.SplitContainer1.SplitterDistance = 316
        Me.SplitContainer1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.gbWinDel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.gbWinNew, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.gbWinDis, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlButtons, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.gbMsgs, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.gbDBproc, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(901, 316)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'gbWinDel
        '
        Me.gbWinDel.Controls.Add(Me.rbWinDelDelUserQs)
        Me.gbWinDel.Controls.Add(Me.rbWinDelShow)
        Me.gbWinDel.Controls.Add(Me.rbWinDelDelUser)
        Me.gbWinDel.Controls.Add(Me.rbWinDelDisUser)
        Me.gbWinDel.Controls.Add(Me.rbWinDelNA)
        Me.gbWinDel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbWinDel.Location = New System.Drawing.Point(3, 3)
        Me.gbWinDel.Name = "gbWinDel"
        Me.gbWinDel.Size = New System.Drawing.Size(444, 74)
        Me.gbWinDel.TabIndex = 4
        Me.gbWinDel.TabStop = False
        Me.gbWinDel.Text = "User Deleted in Windows"
        '
        'rbWinDelDelUserQs
        '
        Me.rbWinDelDelUserQs.AutoSize = True
        Me.rbWinDelDelUserQs.Location = New System.Drawing.Point(27, 44)
        Me.rbWinDelDelUserQs.Name = "rbWinDelDelUserQs"
        Me.rbWinDelDelUserQs.Size = New System.Drawing.Size(188, 17)
        Me.rbWinDelDelUserQs.TabIndex = 4
        Me.rbWinDelDelUserQs.Text = "Delete only user's SQ's from SSPR"
        Me.ToolTip1.SetToolTip(Me.rbWinDelDelUserQs, "Delete only the user's Security Questions from the SSPR DB (leave activity history" & _
        ", etc.)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rbWinDelDelUserQs.UseVisualStyleBackColor = True
        '
        'rbWinDelShow
        '
        Me.rbWinDelShow.AutoSize = True
        Me.rbWinDelShow.Checked = True
        Me.rbWinDelShow.Location = New System.Drawing.Point(224, 44)
        Me.rbWinDelShow.Name = "rbWinDelShow"
        Me.rbWinDelShow.Size = New System.Drawing.Size(74, 17)
        Me.rbWinDelShow.TabIndex = 3
        Me.rbWinDelShow.TabStop = True
        Me.rbWinDelShow.Text = "Show only"
        Me.ToolTip1.SetToolTip(Me.rbWinDelShow, "Show in results only (take no action)")
        Me.rbWinDelShow.UseVisualStyleBackColor = True
        '
        'rbWinDelDelUser
        '
        Me.rbWinDelDelUser.AutoSize = True
        Me.rbWinDelDelUser.Location = New System.Drawing.Point(27, 21)
        Me.rbWinDelDelUser.Name = "rbWinDelDelUser"
        Me.rbWinDelDelUser.Size = New System.Drawing.Size(254, 17)
        Me.rbWinDelDelUser.TabIndex = 0
        Me.rbWinDelDelUser.Text = "Delete user from SSPR (including activity history)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.rbWinDelDelUser, "Completely delete user from SSPR DB (including name, security questions, activity " & _
        "history, etc.)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rbWinDelDelUser.UseVisualStyleBackColor = True
        '
        'rbWinDelDisUser
        '
        Me.rbWinDelDisUser.AutoSize = True
        Me.rbWinDelDisUser.Location = New System.Drawing.Point(304, 21)
        Me.rbWinDelDisUser.Name = "rbWinDelDisUser"
        Me.rbWinDelDisUser.Size = New System.Drawing.Size(103, 17)
        Me.rbWinDelDisUser.TabIndex = 1
        Me.rbWinDelDisUser.Text = "Disable in SSPR"
        Me.ToolTip1.SetToolTip(Me.rbWinDelDisUser, "Disable user in SSPR DB")
        Me.rbWinDelDisUser.UseVisualStyleBackColor = True
        '
        'rbWinDelNA
        '
        Me.rbWinDelNA.AutoSize = True
        Me.rbWinDelNA.Location = New System.Drawing.Point(304, 44)
        Me.rbWinDelNA.Name = "rbWinDelNA"
        Me.rbWinDelNA.Size = New System.Drawing.Size(85, 17)
        Me.rbWinDelNA.TabIndex = 2
        Me.rbWinDelNA.Text = "Do not show"
        Me.ToolTip1.SetToolTip(Me.rbWinDelNA, "Do not show or take any action")
        Me.rbWinDelNA.UseVisualStyleBackColor = True
        '
        'gbWinNew
        '
        Me.gbWinNew.Controls.Add(Me.rbWinNewShow)
        Me.gbWinNew.Controls.Add(Me.rbWinNewDelUser)
        Me.gbWinNew.Controls.Add(Me.rbWinNewDelUserQs)
        Me.gbWinNew.Controls.Add(Me.rbWinNewDisUser)
        Me.gbWinNew.Controls.Add(Me.rbWinNewNA)
        Me.gbWinNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbWinNew.Location = New System.Drawing.Point(453, 3)
        Me.gbWinNew.Name = "gbWinNew"
        Me.gbWinNew.Size = New System.Drawing.Size(445, 74)
        Me.gbWinNew.TabIndex = 10
        Me.gbWinNew.TabStop = False
        Me.gbWinNew.Text = "User Newer in Windows"
        '
        'rbWinNewShow
        '
        Me.rbWinNewShow.AutoSize = True
        Me.rbWinNewShow.Checked = True
        Me.rbWinNewShow.Location = New System.Drawing.Point(229, 44)
        Me.rbWinNewShow.Name = "rbWinNewShow"
        Me.rbWinNewShow.Size = New System.Drawing.Size(74, 17)
        Me.rbWinNewShow.TabIndex = 8
        Me.rbWinNewShow.TabStop = True
        Me.rbWinNewShow.Text = "Show only"
        Me.ToolTip1.SetToolTip(Me.rbWinNewShow, "Show in results only (take no action)")
        Me.rbWinNewShow.UseVisualStyleBackColor = True
        '
        'rbWinNewDelUser
        '
        Me.rbWinNewDelUser.AutoSize = True
        Me.rbWinNewDelUser.Location = New System.Drawing.Point(32, 21)
        Me.rbWinNewDelUser.Name = "rbWinNewDelUser"
        Me.rbWinNewDelUser.Size = New System.Drawing.Size(254, 17)
        Me.rbWinNewDelUser.TabIndex = 5
        Me.rbWinNewDelUser.Text = "Delete user from SSPR (including activity history)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.rbWinNewDelUser, "Completely delete user from SSPR DB (including name, security questions, activity " & _
        "history, etc.)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rbWinNewDelUser.UseVisualStyleBackColor = True
        '
        'rbWinNewDelUserQs
        '
        Me.rbWinNewDelUserQs.AutoSize = True
        Me.rbWinNewDelUserQs.Location = New System.Drawing.Point(32, 44)
        Me.rbWinNewDelUserQs.Name = "rbWinNewDelUserQs"
        Me.rbWinNewDelUserQs.Size = New System.Drawing.Size(188, 17)
        Me.rbWinNewDelUserQs.TabIndex = 9
        Me.rbWinNewDelUserQs.Text = "Delete only user's SQ's from SSPR"
        Me.ToolTip1.SetToolTip(Me.rbWinNewDelUserQs, "Delete only the user's Security Questions from the SSPR DB (leave activity history" & _
        ", etc.)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rbWinNewDelUserQs.UseVisualStyleBackColor = True
        '
        'rbWinNewDisUser
        '
        Me.rbWinNewDisUser.AutoSize = True
        Me.rbWinNewDisUser.Location = New System.Drawing.Point(309, 21)
        Me.rbWinNewDisUser.Name = "rbWinNewDisUser"
        Me.rbWinNewDisUser.Size = New System.Drawing.Size(103, 17)
        Me.rbWinNewDisUser.TabIndex = 6
        Me.rbWinNewDisUser.Text = "Disable in SSPR"
        Me.ToolTip1.SetToolTip(Me.rbWinNewDisUser, "Disable user in SSPR DB")
        Me.rbWinNewDisUser.UseVisualStyleBackColor = True
        '
        'rbWinNewNA
        '
        Me.rbWinNewNA.AutoSize = True
        Me.rbWinNewNA.Location = New System.Drawing.Point(309, 44)
        Me.rbWinNewNA.Name = "rbWinNewNA"
        Me.rbWinNewNA.Size = New System.Drawing.Size(85, 17)
        Me.rbWinNewNA.TabIndex = 7
        Me.rbWinNewNA.Text = "Do not show"
        Me.ToolTip1.SetToolTip(Me.rbWinNewNA, "Do not show or take any action")
        Me.rbWinNewNA.UseVisualStyleBackColor = True
        '
        'gbWinDis
        '
        Me.gbWinDis.Controls.Add(Me.rbWinDisShow)
        Me.gbWinDis.Controls.Add(Me.rbWinDisDelUser)
        Me.gbWinDis.Controls.Add(Me.rbWinDisDisUser)
        Me.gbWinDis.Controls.Add(Me.rbWinDisDelUserQs)
        Me.gbWinDis.Controls.Add(Me.rbWinDisNA)
        Me.gbWinDis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbWinDis.Location = New System.Drawing.Point(3, 83)
        Me.gbWinDis.Name = "gbWinDis"
        Me.gbWinDis.Size = New System.Drawing.Size(444, 74)
        Me.gbWinDis.TabIndex = 9
        Me.gbWinDis.TabStop = False
        Me.gbWinDis.Text = "User Disabled in Windows"
        '
        'rbWinDisShow
        '
        Me.rbWinDisShow.AutoSize = True
        Me.rbWinDisShow.Checked = True
        Me.rbWinDisShow.Location = New System.Drawing.Point(224, 42)
        Me.rbWinDisShow.Name = "rbWinDisShow"
        Me.rbWinDisShow.Size = New System.Drawing.Size(74, 17)
        Me.rbWinDisShow.TabIndex = 8
        Me.rbWinDisShow.TabStop = True
        Me.rbWinDisShow.Text = "Show only"
        Me.ToolTip1.SetToolTip(Me.rbWinDisShow, "Show in results only (take no action)")
        Me.rbWinDisShow.UseVisualStyleBackColor = True
        '
        'rbWinDisDelUser
        '
        Me.rbWinDisDelUser.AutoSize = True
        Me.rbWinDisDelUser.Location = New System.Drawing.Point(27, 19)
        Me.rbWinDisDelUser.Name = "rbWinDisDelUser"
        Me.rbWinDisDelUser.Size = New System.Drawing.Size(254, 17)
        Me.rbWinDisDelUser.TabIndex = 5
        Me.rbWinDisDelUser.Text = "Delete user from SSPR (including activity history)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.rbWinDisDelUser, "Completely delete user from SSPR DB (including name, security questions, activity " & _
        "history, etc.)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rbWinDisDelUser.UseVisualStyleBackColor = True
        '
        'rbWinDisDisUser
        '
        Me.rbWinDisDisUser.AutoSize = True
        Me.rbWinDisDisUser.Location = New System.Drawing.Point(304, 19)
        Me.rbWinDisDisUser.Name = "rbWinDisDisUser"
        Me.rbWinDisDisUser.Size = New System.Drawing.Size(103, 17)
        Me.rbWinDisDisUser.TabIndex = 6
        Me.rbWinDisDisUser.Text = "Disable in SSPR"
        Me.ToolTip1.SetToolTip(Me.rbWinDisDisUser, "Disable user in SSPR DB")
        Me.rbWinDisDisUser.UseVisualStyleBackColor = True
        '
        'rbWinDisDelUserQs
        '
        Me.rbWinDisDelUserQs.AutoSize = True
        Me.rbWinDisDelUserQs.Location = New System.Drawing.Point(27, 42)
        Me.rbWinDisDelUserQs.Name = "rbWinDisDelUserQs"
        Me.rbWinDisDelUserQs.Size = New System.Drawing.Size(188, 17)
        Me.rbWinDisDelUserQs.TabIndex = 9
        Me.rbWinDisDelUserQs.Text = "Delete only user's SQ's from SSPR"
        Me.ToolTip1.SetToolTip(Me.rbWinDisDelUserQs, "Delete only the user's Security Questions from the SSPR DB (leave activity history" & _
        ", etc.)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rbWinDisDelUserQs.UseVisualStyleBackColor = True
        '
        'rbWinDisNA
        '
        Me.rbWinDisNA.AutoSize = True
        Me.rbWinDisNA.Location = New System.Drawing.Point(304, 42)
        Me.rbWinDisNA.Name = "rbWinDisNA"
        Me.rbWinDisNA.Size = New System.Drawing.Size(85, 17)
        Me.rbWinDisNA.TabIndex = 7
        Me.rbWinDisNA.Text = "Do not show"
        Me.ToolTip1.SetToolTip(Me.rbWinDisNA, "Do not show or take any action")
        Me.rbWinDisNA.UseVisualStyleBackColor = True
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.Label4)
        Me.pnlButtons.Controls.Add(Me.tbResultFile)
        Me.pnlButtons.Controls.Add(Me.btnSave)
        Me.pnlButtons.Controls.Add(Me.btnReconcile)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlButtons.Location = New System.Drawing.Point(453, 258)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(445, 55)
        Me.pnlButtons.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Results saved to:"
        '
        'tbResultFile
        '
        Me.tbResultFile.Location = New System.Drawing.Point(107, 32)
        Me.tbResultFile.Name = "tbResultFile"
        Me.tbResultFile.ReadOnly = True
        Me.tbResultFile.Size = New System.Drawing.Size(329, 20)
        Me.tbResultFile.TabIndex = 13
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.AutoSize = True
        Me.btnSave.Location = New System.Drawing.Point(12, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(115, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save Results"
        Me.ToolTip1.SetToolTip(Me.btnSave, "Save any messages and the contents of the Results grid below")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnReconcile
        '
        Me.btnReconcile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReconcile.AutoSize = True
        Me.btnReconcile.Location = New System.Drawing.Point(321, 3)
        Me.btnReconcile.Name = "btnReconcile"
        Me.btnReconcile.Size = New System.Drawing.Size(115, 23)
        Me.btnReconcile.TabIndex = 3
        Me.btnReconcile.Text = "Reconcile SSPR DB"
        Me.btnReconcile.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(200, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(115, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SplitContainer2)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 163)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(444, 89)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Selection"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.ckbShowOK)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ckbAll)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.pnlSelect)
        Me.SplitContainer2.Size = New System.Drawing.Size(438, 70)
        Me.SplitContainer2.SplitterDistance = 90
        Me.SplitContainer2.TabIndex = 13
        '
        'ckbShowOK
        '
        Me.ckbShowOK.AutoSize = True
        Me.ckbShowOK.Location = New System.Drawing.Point(6, 40)
        Me.ckbShowOK.Name = "ckbShowOK"
        Me.ckbShowOK.Size = New System.Drawing.Size(71, 17)
        Me.ckbShowOK.TabIndex = 1
        Me.ckbShowOK.Text = "Show OK"
        Me.ToolTip1.SetToolTip(Me.ckbShowOK, "Also show OK users in the results")
        Me.ckbShowOK.UseVisualStyleBackColor = True
        '
        'ckbAll
        '
        Me.ckbAll.AutoSize = True
        Me.ckbAll.Checked = True
        Me.ckbAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbAll.Location = New System.Drawing.Point(6, 13)
        Me.ckbAll.Name = "ckbAll"
        Me.ckbAll.Size = New System.Drawing.Size(67, 17)
        Me.ckbAll.TabIndex = 0
        Me.ckbAll.Text = "All Users"
        Me.ckbAll.UseVisualStyleBackColor = True
        '
        'pnlSelect
        '
        Me.pnlSelect.Controls.Add(Me.Label1)
        Me.pnlSelect.Controls.Add(Me.tbFrom)
        Me.pnlSelect.Controls.Add(Me.Label2)
        Me.pnlSelect.Controls.Add(Me.tbTo)
        Me.pnlSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSelect.Enabled = False
        Me.pnlSelect.Location = New System.Drawing.Point(0, 0)
        Me.pnlSelect.Name = "pnlSelect"
        Me.pnlSelect.Size = New System.Drawing.Size(344, 70)
        Me.pnlSelect.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "From"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label1, "Greater-than or equal-to this value")
        '
        'tbFrom
        '
        Me.tbFrom.Location = New System.Drawing.Point(42, 11)
        Me.tbFrom.Name = "tbFrom"
        Me.tbFrom.Size = New System.Drawing.Size(284, 20)
        Me.tbFrom.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "To"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label2, "Less-than this value")
        '
        'tbTo
        '
        Me.tbTo.Location = New System.Drawing.Point(42, 37)
        Me.tbTo.Name = "tbTo"
        Me.tbTo.Size = New System.Drawing.Size(284, 20)
        Me.tbTo.TabIndex = 3
        '
        'gbMsgs
        '
        Me.gbMsgs.Controls.Add(Me.tbMsgs)
        Me.gbMsgs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbMsgs.Location = New System.Drawing.Point(453, 83)
        Me.gbMsgs.Name = "gbMsgs"
        Me.TableLayoutPanel1.SetRowSpan(Me.gbMsgs, 2)
        Me.gbMsgs.Size = New System.Drawing.Size(445, 169)
        Me.gbMsgs.TabIndex = 15
        Me.gbMsgs.TabStop = False
        Me.gbMsgs.Text = "Messages"
        '
        'tbMsgs
        '
        Me.tbMsgs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbMsgs.Location = New System.Drawing.Point(3, 16)
        Me.tbMsgs.Multiline = True
        Me.tbMsgs.Name = "tbMsgs"
        Me.tbMsgs.ReadOnly = True
        Me.tbMsgs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbMsgs.Size = New System.Drawing.Size(439, 150)
        Me.tbMsgs.TabIndex = 3
        '
        'gbDBproc
        '
        Me.gbDBproc.Controls.Add(Me.ckbCQCnt)
        Me.gbDBproc.Controls.Add(Me.Label3)
        Me.gbDBproc.Controls.Add(Me.NumericUpDown1)
        Me.gbDBproc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbDBproc.Location = New System.Drawing.Point(3, 258)
        Me.gbDBproc.Name = "gbDBproc"
        Me.gbDBproc.Size = New System.Drawing.Size(444, 55)
        Me.gbDBproc.TabIndex = 16
        Me.gbDBproc.TabStop = False
        Me.gbDBproc.Text = "DB processing"
        '
        'ckbCQCnt
        '
        Me.ckbCQCnt.AutoSize = True
        Me.ckbCQCnt.Checked = True
        Me.ckbCQCnt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbCQCnt.Location = New System.Drawing.Point(6, 27)
        Me.ckbCQCnt.Name = "ckbCQCnt"
        Me.ckbCQCnt.Size = New System.Drawing.Size(182, 17)
        Me.ckbCQCnt.TabIndex = 6
        Me.ckbCQCnt.Text = "Update Canned-Question Counts"
        Me.ToolTip1.SetToolTip(Me.ckbCQCnt, resources.GetString("ckbCQCnt.ToolTip"))
        Me.ckbCQCnt.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(210, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(133, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Max records per DB query:"
        Me.ToolTip1.SetToolTip(Me.Label3, "Can be used to limit the size of the results returned on each individual DB query" & _
        "")
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Location = New System.Drawing.Point(349, 23)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(84, 20)
        Me.NumericUpDown1.TabIndex = 4
        Me.NumericUpDown1.ThousandsSeparator = True
        Me.NumericUpDown1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'gbResults
        '
        Me.gbResults.Controls.Add(Me.dgvResults)
        Me.gbResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbResults.Location = New System.Drawing.Point(0, 0)
        Me.gbResults.Name = "gbResults"
        Me.gbResults.Size = New System.Drawing.Size(901, 274)
        Me.gbResults.TabIndex = 1
        Me.gbResults.TabStop = False
        Me.gbResults.Text = "Results"
        '
        'dgvResults
        '
        Me.dgvResults.AllowUserToAddRows = False
        Me.dgvResults.AllowUserToDeleteRows = False
        Me.dgvResults.AllowUserToOrderColumns = True
        Me.dgvResults.AutoGenerateColumns = False
        Me.dgvResults.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UID, Me.UserNameDataGridViewTextBoxColumn, Me.WinExists, Me.WinNewer, Me.WinDisabled, Me.SSPRDisabled, Me.DispositionDataGridViewTextBoxColumn, Me.SQCount, Me.WinCreated, Me.SSPRCreated, Me.WinEmail, Me.EmailMainDataGridViewTextBoxColumn, Me.EmailAddlDataGridViewTextBoxColumn, Me.DomainIDDataGridViewTextBoxColumn})
        Me.dgvResults.DataSource = Me.bsResults
        Me.dgvResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResults.Location = New System.Drawing.Point(3, 16)
        Me.dgvResults.Name = "dgvResults"
        Me.dgvResults.ReadOnly = True
        Me.dgvResults.RowHeadersVisible = False
        Me.dgvResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvResults.ShowCellErrors = False
        Me.dgvResults.ShowEditingIcon = False
        Me.dgvResults.ShowRowErrors = False
        Me.dgvResults.Size = New System.Drawing.Size(895, 255)
        Me.dgvResults.TabIndex = 0
        '
        'bwResults
        '
        Me.bwResults.WorkerReportsProgress = True
        Me.bwResults.WorkerSupportsCancellation = True
        '
        'sfdResults
        '
        Me.sfdResults.DefaultExt = "txt"
        Me.sfdResults.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        Me.sfdResults.RestoreDirectory = True
        '
        'UID
        '
        Me.UID.DataPropertyName = "UID"
        Me.UID.HeaderText = "UID"
        Me.UID.Name = "UID"
        Me.UID.ReadOnly = True
        '
        'UserNameDataGridViewTextBoxColumn
        '
        Me.UserNameDataGridViewTextBoxColumn.DataPropertyName = "UserName"
        Me.UserNameDataGridViewTextBoxColumn.HeaderText = "UserName"
        Me.UserNameDataGridViewTextBoxColumn.Name = "UserNameDataGridViewTextBoxColumn"
        Me.UserNameDataGridViewTextBoxColumn.ReadOnly = True
        '
        'WinExists
        '
        Me.WinExists.DataPropertyName = "WinExists"
        Me.WinExists.HeaderText = "Win Exists"
        Me.WinExists.Name = "WinExists"
        Me.WinExists.ReadOnly = True
        Me.WinExists.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WinExists.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'WinNewer
        '
        Me.WinNewer.DataPropertyName = "WinNewer"
        Me.WinNewer.HeaderText = "WinNewer"
        Me.WinNewer.Name = "WinNewer"
        Me.WinNewer.ReadOnly = True
        Me.WinNewer.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WinNewer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'WinDisabled
        '
        Me.WinDisabled.DataPropertyName = "WinDisabled"
        Me.WinDisabled.HeaderText = "Win Disabled"
        Me.WinDisabled.Name = "WinDisabled"
        Me.WinDisabled.ReadOnly = True
        Me.WinDisabled.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WinDisabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SSPRDisabled
        '
        Me.SSPRDisabled.DataPropertyName = "SSPRDisabled"
        Me.SSPRDisabled.HeaderText = "SSPR Disabled"
        Me.SSPRDisabled.Name = "SSPRDisabled"
        Me.SSPRDisabled.ReadOnly = True
        Me.SSPRDisabled.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SSPRDisabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DispositionDataGridViewTextBoxColumn
        '
        Me.DispositionDataGridViewTextBoxColumn.DataPropertyName = "Disposition"
        Me.DispositionDataGridViewTextBoxColumn.HeaderText = "Disposition"
        Me.DispositionDataGridViewTextBoxColumn.Name = "DispositionDataGridViewTextBoxColumn"
        Me.DispositionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SQCount
        '
        Me.SQCount.DataPropertyName = "SQCount"
        Me.SQCount.HeaderText = "SQCount"
        Me.SQCount.Name = "SQCount"
        Me.SQCount.ReadOnly = True
        Me.SQCount.ToolTipText = "Count of user's Security Questions"
        '
        'WinCreated
        '
        Me.WinCreated.DataPropertyName = "WinCreated"
        Me.WinCreated.HeaderText = "Win Created"
        Me.WinCreated.Name = "WinCreated"
        Me.WinCreated.ReadOnly = True
        '
        'SSPRCreated
        '
        Me.SSPRCreated.DataPropertyName = "SSPRCreated"
        Me.SSPRCreated.HeaderText = "SSPR Created"
        Me.SSPRCreated.Name = "SSPRCreated"
        Me.SSPRCreated.ReadOnly = True
        '
        'WinEmail
        '
        Me.WinEmail.DataPropertyName = "WinEmail"
        Me.WinEmail.HeaderText = "WinEmail"
        Me.WinEmail.Name = "WinEmail"
        Me.WinEmail.ReadOnly = True
        '
        'EmailMainDataGridViewTextBoxColumn
        '
        Me.EmailMainDataGridViewTextBoxColumn.DataPropertyName = "EmailMain"
        Me.EmailMainDataGridViewTextBoxColumn.HeaderText = "EmailMain"
        Me.EmailMainDataGridViewTextBoxColumn.Name = "EmailMainDataGridViewTextBoxColumn"
        Me.EmailMainDataGridViewTextBoxColumn.ReadOnly = True
        '
        'EmailAddlDataGridViewTextBoxColumn
        '
        Me.EmailAddlDataGridViewTextBoxColumn.DataPropertyName = "EmailAddl"
        Me.EmailAddlDataGridViewTextBoxColumn.HeaderText = "EmailAddl"
        Me.EmailAddlDataGridViewTextBoxColumn.Name = "EmailAddlDataGridViewTextBoxColumn"
        Me.EmailAddlDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DomainIDDataGridViewTextBoxColumn
        '
        Me.DomainIDDataGridViewTextBoxColumn.DataPropertyName = "DomainID"
        Me.DomainIDDataGridViewTextBoxColumn.HeaderText = "DomainID"
        Me.DomainIDDataGridViewTextBoxColumn.Name = "DomainIDDataGridViewTextBoxColumn"
        Me.DomainIDDataGridViewTextBoxColumn.ReadOnly = True
        '
        'bsResults
        '
        Me.bsResults.AllowNew = False
        Me.bsResults.DataSource = GetType(uInfo)
        Me.bsResults.Sort = ""
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "SSPRCreated"
        Me.DataGridViewTextBoxColumn1.HeaderText = "SSPR Created"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "WinCreated"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Win Created"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "SSPRCreated"
        Me.DataGridViewTextBoxColumn3.HeaderText = "SSPR Created"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "WinEmail"
        Me.DataGridViewTextBoxColumn4.HeaderText = "WinEmail"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "SSPRDisabled"
        Me.DataGridViewTextBoxColumn5.HeaderText = "SSPR Disabled"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "SQCount"
        Me.DataGridViewTextBoxColumn6.HeaderText = "SQCount"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.ToolTipText = "Count of user's Security Questions"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "WinCreated"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Win Created"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "SSPRCreated"
        Me.DataGridViewTextBoxColumn8.HeaderText = "SSPR Created"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "WinEmail"
        Me.DataGridViewTextBoxColumn9.HeaderText = "WinEmail"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'f2DBReconcile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(901, 641)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Name = "f2DBReconcile"
        Me.Text = "SSPR Maintenance - AD Reconciliation"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbWinDel.ResumeLayout(False)
        Me.gbWinDel.PerformLayout()
        Me.gbWinNew.ResumeLayout(False)
        Me.gbWinNew.PerformLayout()
        Me.gbWinDis.ResumeLayout(False)
        Me.gbWinDis.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlButtons.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.pnlSelect.ResumeLayout(False)
        Me.pnlSelect.PerformLayout()
        Me.gbMsgs.ResumeLayout(False)
        Me.gbMsgs.PerformLayout()
        Me.gbDBproc.ResumeLayout(False)
        Me.gbDBproc.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbResults.ResumeLayout(False)
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslResult As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents gbResults As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents gbWinNew As System.Windows.Forms.GroupBox
    Friend WithEvents gbWinDis As System.Windows.Forms.GroupBox
    Friend WithEvents gbWinDel As System.Windows.Forms.GroupBox
    Friend WithEvents rbWinDelNA As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinDelDisUser As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinDelDelUser As System.Windows.Forms.RadioButton
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnReconcile As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ckbAll As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSelect As System.Windows.Forms.Panel
    Friend WithEvents tbTo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbMsgs As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents bsResults As System.Windows.Forms.BindingSource
    Friend WithEvents dgvResults As System.Windows.Forms.DataGridView
    Friend WithEvents rbWinDelShow As System.Windows.Forms.RadioButton
    Friend WithEvents bwResults As System.ComponentModel.BackgroundWorker
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tbMsgs As System.Windows.Forms.TextBox
    Friend WithEvents gbDBproc As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rbWinDelDelUserQs As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinNewShow As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinNewDelUser As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinNewDelUserQs As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinNewDisUser As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinNewNA As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinDisShow As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinDisDelUser As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinDisDisUser As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinDisDelUserQs As System.Windows.Forms.RadioButton
    Friend WithEvents rbWinDisNA As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents ckbCQCnt As System.Windows.Forms.CheckBox
    Friend WithEvents sfdResults As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbResultFile As System.Windows.Forms.TextBox
    Friend WithEvents UID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WinExists As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WinNewer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WinDisabled As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SSPRDisabled As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DispositionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SQCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WinCreated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SSPRCreated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WinEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmailMainDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmailAddlDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DomainIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tspb1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ckbShowOK As System.Windows.Forms.CheckBox
End Class
