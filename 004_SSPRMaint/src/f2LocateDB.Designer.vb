<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class f2LocateDB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f2LocateDB))
        Me.tbSharePathCur = New System.Windows.Forms.TextBox()
        Me.tbShareName = New System.Windows.Forms.TextBox()
        Me.lblShareName = New System.Windows.Forms.Label()
        Me.tbShareDesc = New System.Windows.Forms.TextBox()
        Me.lblShareDesc = New System.Windows.Forms.Label()
        Me.btnShareUpdateCur = New System.Windows.Forms.Button()
        Me.btnSharePathChooseCur = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ssReg = New System.Windows.Forms.StatusStrip()
        Me.tsslRegCur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslRegNew = New System.Windows.Forms.ToolStripStatusLabel()
        Me.gbReg = New System.Windows.Forms.GroupBox()
        Me.tscReg = New System.Windows.Forms.ToolStripContainer()
        Me.scRegSplit = New System.Windows.Forms.SplitContainer()
        Me.btnRegUpdate = New System.Windows.Forms.Button()
        Me.lblRegCur = New System.Windows.Forms.Label()
        Me.tbRegCur = New System.Windows.Forms.TextBox()
        Me.btnRegTest = New System.Windows.Forms.Button()
        Me.lblRegNew = New System.Windows.Forms.Label()
        Me.tbRegNew = New System.Windows.Forms.TextBox()
        Me.tbRegHelp = New System.Windows.Forms.TextBox()
        Me.gbShare = New System.Windows.Forms.GroupBox()
        Me.tscShare = New System.Windows.Forms.ToolStripContainer()
        Me.scShare = New System.Windows.Forms.SplitContainer()
        Me.scShareSplit = New System.Windows.Forms.SplitContainer()
        Me.lblShareCur = New System.Windows.Forms.Label()
        Me.tbShareNameCur = New System.Windows.Forms.TextBox()
        Me.lblShareNew = New System.Windows.Forms.Label()
        Me.tbShareNameNew = New System.Windows.Forms.TextBox()
        Me.btnSharePathChooseNew = New System.Windows.Forms.Button()
        Me.tbSharePathNew = New System.Windows.Forms.TextBox()
        Me.btnShareUpdateNew = New System.Windows.Forms.Button()
        Me.ssShare = New System.Windows.Forms.StatusStrip()
        Me.tsslShareCur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslShareNew = New System.Windows.Forms.ToolStripStatusLabel()
        Me.gbInitDB = New System.Windows.Forms.GroupBox()
        Me.tscInitDB = New System.Windows.Forms.ToolStripContainer()
        Me.ssDBConn = New System.Windows.Forms.StatusStrip()
        Me.tsslDBConnCur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslDBConnNew = New System.Windows.Forms.ToolStripStatusLabel()
        Me.scInitDB = New System.Windows.Forms.SplitContainer()
        Me.btnLocEmptyDB = New System.Windows.Forms.Button()
        Me.tbEmptyDBSource = New System.Windows.Forms.TextBox()
        Me.scInitDBSplit = New System.Windows.Forms.SplitContainer()
        Me.btnInitDBCur = New System.Windows.Forms.Button()
        Me.btnInitDBNew = New System.Windows.Forms.Button()
        Me.ssInitDB = New System.Windows.Forms.StatusStrip()
        Me.tsslInitDBCur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslInitDBNew = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ofdEmptyDB = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ssReg.SuspendLayout()
        Me.gbReg.SuspendLayout()
        Me.tscReg.ContentPanel.SuspendLayout()
        Me.tscReg.TopToolStripPanel.SuspendLayout()
        Me.tscReg.SuspendLayout()
        CType(Me.scRegSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scRegSplit.Panel1.SuspendLayout()
        Me.scRegSplit.Panel2.SuspendLayout()
        Me.scRegSplit.SuspendLayout()
        Me.gbShare.SuspendLayout()
        Me.tscShare.ContentPanel.SuspendLayout()
        Me.tscShare.TopToolStripPanel.SuspendLayout()
        Me.tscShare.SuspendLayout()
        CType(Me.scShare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scShare.Panel1.SuspendLayout()
        Me.scShare.Panel2.SuspendLayout()
        Me.scShare.SuspendLayout()
        CType(Me.scShareSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scShareSplit.Panel1.SuspendLayout()
        Me.scShareSplit.Panel2.SuspendLayout()
        Me.scShareSplit.SuspendLayout()
        Me.ssShare.SuspendLayout()
        Me.gbInitDB.SuspendLayout()
        Me.tscInitDB.BottomToolStripPanel.SuspendLayout()
        Me.tscInitDB.ContentPanel.SuspendLayout()
        Me.tscInitDB.TopToolStripPanel.SuspendLayout()
        Me.tscInitDB.SuspendLayout()
        Me.ssDBConn.SuspendLayout()
        CType(Me.scInitDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scInitDB.Panel1.SuspendLayout()
        Me.scInitDB.Panel2.SuspendLayout()
        Me.scInitDB.SuspendLayout()
        CType(Me.scInitDBSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scInitDBSplit.Panel1.SuspendLayout()
        Me.scInitDBSplit.Panel2.SuspendLayout()
        Me.scInitDBSplit.SuspendLayout()
        Me.ssInitDB.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbSharePathCur
        '
        Me.tbSharePathCur.Enabled = False
        Me.tbSharePathCur.Location = New System.Drawing.Point(95, 33)
        Me.tbSharePathCur.Name = "tbSharePathCur"
        Me.tbSharePathCur.Size = New System.Drawing.Size(306, 20)
        Me.tbSharePathCur.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.tbSharePathCur, "Path to current DB share folder")
        '
        'tbShareName
        '
        Me.tbShareName.Location = New System.Drawing.Point(86, 15)
        Me.tbShareName.Name = "tbShareName"
        Me.tbShareName.ReadOnly = True
        Me.tbShareName.Size = New System.Drawing.Size(110, 20)
        Me.tbShareName.TabIndex = 3
        Me.tbShareName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.tbShareName, "Name of the DB share")
        '
        'lblShareName
        '
        Me.lblShareName.Location = New System.Drawing.Point(16, 18)
        Me.lblShareName.Name = "lblShareName"
        Me.lblShareName.Size = New System.Drawing.Size(64, 13)
        Me.lblShareName.TabIndex = 2
        Me.lblShareName.Text = "Share name"
        Me.lblShareName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbShareDesc
        '
        Me.tbShareDesc.Location = New System.Drawing.Point(310, 15)
        Me.tbShareDesc.Name = "tbShareDesc"
        Me.tbShareDesc.Size = New System.Drawing.Size(421, 20)
        Me.tbShareDesc.TabIndex = 0
        Me.tbShareDesc.Text = "Share hosting Self-Service Password Reset database." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.tbShareDesc, "If desired, you can change the share description")
        '
        'lblShareDesc
        '
        Me.lblShareDesc.AutoSize = True
        Me.lblShareDesc.Location = New System.Drawing.Point(213, 18)
        Me.lblShareDesc.Name = "lblShareDesc"
        Me.lblShareDesc.Size = New System.Drawing.Size(91, 13)
        Me.lblShareDesc.TabIndex = 4
        Me.lblShareDesc.Text = "Share Description"
        Me.lblShareDesc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnShareUpdateCur
        '
        Me.btnShareUpdateCur.AutoSize = True
        Me.btnShareUpdateCur.Enabled = False
        Me.btnShareUpdateCur.Location = New System.Drawing.Point(170, 55)
        Me.btnShareUpdateCur.Name = "btnShareUpdateCur"
        Me.btnShareUpdateCur.Size = New System.Drawing.Size(156, 23)
        Me.btnShareUpdateCur.TabIndex = 2
        Me.btnShareUpdateCur.Text = "Create Current Share"
        Me.ToolTip1.SetToolTip(Me.btnShareUpdateCur, "Update current share to point to the folder above")
        Me.btnShareUpdateCur.UseVisualStyleBackColor = True
        '
        'btnSharePathChooseCur
        '
        Me.btnSharePathChooseCur.AutoSize = True
        Me.btnSharePathChooseCur.Enabled = False
        Me.btnSharePathChooseCur.Location = New System.Drawing.Point(11, 31)
        Me.btnSharePathChooseCur.Name = "btnSharePathChooseCur"
        Me.btnSharePathChooseCur.Size = New System.Drawing.Size(78, 23)
        Me.btnSharePathChooseCur.TabIndex = 0
        Me.btnSharePathChooseCur.Text = "Choose Path"
        Me.ToolTip1.SetToolTip(Me.btnSharePathChooseCur, "Choose path for the current DB share")
        Me.btnSharePathChooseCur.UseVisualStyleBackColor = True
        '
        'ssReg
        '
        Me.ssReg.Dock = System.Windows.Forms.DockStyle.None
        Me.ssReg.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslRegCur, Me.ToolStripStatusLabel2, Me.tsslRegNew})
        Me.ssReg.Location = New System.Drawing.Point(0, 0)
        Me.ssReg.Name = "ssReg"
        Me.ssReg.ShowItemToolTips = True
        Me.ssReg.Size = New System.Drawing.Size(836, 22)
        Me.ssReg.TabIndex = 1
        '
        'tsslRegCur
        '
        Me.tsslRegCur.AutoToolTip = True
        Me.tsslRegCur.Name = "tsslRegCur"
        Me.tsslRegCur.Size = New System.Drawing.Size(183, 17)
        Me.tsslRegCur.Text = "Current reg status: Undetermined"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(471, 17)
        Me.ToolStripStatusLabel2.Spring = True
        '
        'tsslRegNew
        '
        Me.tsslRegNew.AutoToolTip = True
        Me.tsslRegNew.Name = "tsslRegNew"
        Me.tsslRegNew.Size = New System.Drawing.Size(167, 17)
        Me.tsslRegNew.Text = "New reg status: Undetermined"
        '
        'gbReg
        '
        Me.gbReg.Controls.Add(Me.tscReg)
        Me.gbReg.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbReg.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.gbReg.ForeColor = System.Drawing.Color.Blue
        Me.gbReg.Location = New System.Drawing.Point(3, 56)
        Me.gbReg.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.gbReg.MinimumSize = New System.Drawing.Size(842, 127)
        Me.gbReg.Name = "gbReg"
        Me.gbReg.Size = New System.Drawing.Size(842, 127)
        Me.gbReg.TabIndex = 8
        Me.gbReg.TabStop = False
        Me.gbReg.Text = "Registry value for the computer\SQL-instance hosting the DB"
        '
        'tscReg
        '
        Me.tscReg.BottomToolStripPanelVisible = False
        '
        'tscReg.ContentPanel
        '
        Me.tscReg.ContentPanel.Controls.Add(Me.scRegSplit)
        Me.tscReg.ContentPanel.Size = New System.Drawing.Size(836, 86)
        Me.tscReg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tscReg.LeftToolStripPanelVisible = False
        Me.tscReg.Location = New System.Drawing.Point(3, 16)
        Me.tscReg.Name = "tscReg"
        Me.tscReg.RightToolStripPanelVisible = False
        Me.tscReg.Size = New System.Drawing.Size(836, 108)
        Me.tscReg.TabIndex = 4
        Me.tscReg.Text = "ToolStripContainer2"
        '
        'tscReg.TopToolStripPanel
        '
        Me.tscReg.TopToolStripPanel.Controls.Add(Me.ssReg)
        '
        'scRegSplit
        '
        Me.scRegSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scRegSplit.IsSplitterFixed = True
        Me.scRegSplit.Location = New System.Drawing.Point(0, 0)
        Me.scRegSplit.Name = "scRegSplit"
        '
        'scRegSplit.Panel1
        '
        Me.scRegSplit.Panel1.Controls.Add(Me.btnRegUpdate)
        Me.scRegSplit.Panel1.Controls.Add(Me.lblRegCur)
        Me.scRegSplit.Panel1.Controls.Add(Me.tbRegCur)
        '
        'scRegSplit.Panel2
        '
        Me.scRegSplit.Panel2.Controls.Add(Me.btnRegTest)
        Me.scRegSplit.Panel2.Controls.Add(Me.lblRegNew)
        Me.scRegSplit.Panel2.Controls.Add(Me.tbRegNew)
        Me.scRegSplit.Size = New System.Drawing.Size(836, 86)
        Me.scRegSplit.SplitterDistance = 418
        Me.scRegSplit.TabIndex = 6
        Me.scRegSplit.TabStop = False
        '
        'btnRegUpdate
        '
        Me.btnRegUpdate.AutoSize = True
        Me.btnRegUpdate.Location = New System.Drawing.Point(146, 45)
        Me.btnRegUpdate.Name = "btnRegUpdate"
        Me.btnRegUpdate.Size = New System.Drawing.Size(238, 23)
        Me.btnRegUpdate.TabIndex = 0
        Me.btnRegUpdate.Text = "Update current registry value to the  new value"
        Me.ToolTip1.SetToolTip(Me.btnRegUpdate, "Take the new registry value on the right and write it out to the registry as the " &
        "new current value")
        Me.btnRegUpdate.UseVisualStyleBackColor = True
        '
        'lblRegCur
        '
        Me.lblRegCur.AutoSize = True
        Me.lblRegCur.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblRegCur.Location = New System.Drawing.Point(52, 22)
        Me.lblRegCur.Name = "lblRegCur"
        Me.lblRegCur.Size = New System.Drawing.Size(106, 13)
        Me.lblRegCur.TabIndex = 5
        Me.lblRegCur.Text = "Current registry value"
        '
        'tbRegCur
        '
        Me.tbRegCur.Location = New System.Drawing.Point(164, 19)
        Me.tbRegCur.Name = "tbRegCur"
        Me.tbRegCur.ReadOnly = True
        Me.tbRegCur.Size = New System.Drawing.Size(203, 20)
        Me.tbRegCur.TabIndex = 0
        Me.tbRegCur.TabStop = False
        Me.ToolTip1.SetToolTip(Me.tbRegCur, "Computer name hosting the DB share")
        '
        'btnRegTest
        '
        Me.btnRegTest.AutoSize = True
        Me.btnRegTest.Enabled = False
        Me.btnRegTest.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.btnRegTest.Location = New System.Drawing.Point(191, 45)
        Me.btnRegTest.Name = "btnRegTest"
        Me.btnRegTest.Size = New System.Drawing.Size(134, 23)
        Me.btnRegTest.TabIndex = 1
        Me.btnRegTest.Text = "Test New Registry Value"
        Me.btnRegTest.UseVisualStyleBackColor = True
        '
        'lblRegNew
        '
        Me.lblRegNew.AutoSize = True
        Me.lblRegNew.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblRegNew.Location = New System.Drawing.Point(54, 22)
        Me.lblRegNew.Name = "lblRegNew"
        Me.lblRegNew.Size = New System.Drawing.Size(97, 13)
        Me.lblRegNew.TabIndex = 1
        Me.lblRegNew.Text = "New registry value "
        '
        'tbRegNew
        '
        Me.tbRegNew.Location = New System.Drawing.Point(157, 19)
        Me.tbRegNew.Name = "tbRegNew"
        Me.tbRegNew.Size = New System.Drawing.Size(203, 20)
        Me.tbRegNew.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.tbRegNew, "ComputerName\SQLExpressInstance hosting the DB (E.g. DBSERVER\SQLExpress)")
        '
        'tbRegHelp
        '
        Me.tbRegHelp.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbRegHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbRegHelp.Location = New System.Drawing.Point(10, 0)
        Me.tbRegHelp.Multiline = True
        Me.tbRegHelp.Name = "tbRegHelp"
        Me.tbRegHelp.ReadOnly = True
        Me.tbRegHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbRegHelp.Size = New System.Drawing.Size(820, 48)
        Me.tbRegHelp.TabIndex = 0
        Me.tbRegHelp.TabStop = False
        Me.tbRegHelp.Text = resources.GetString("tbRegHelp.Text")
        '
        'gbShare
        '
        Me.gbShare.Controls.Add(Me.tscShare)
        Me.gbShare.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbShare.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.gbShare.ForeColor = System.Drawing.Color.Blue
        Me.gbShare.Location = New System.Drawing.Point(3, 183)
        Me.gbShare.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.gbShare.MinimumSize = New System.Drawing.Size(842, 173)
        Me.gbShare.Name = "gbShare"
        Me.gbShare.Size = New System.Drawing.Size(842, 173)
        Me.gbShare.TabIndex = 9
        Me.gbShare.TabStop = False
        Me.gbShare.Text = "Create DB file-share"
        '
        'tscShare
        '
        Me.tscShare.BottomToolStripPanelVisible = False
        '
        'tscShare.ContentPanel
        '
        Me.tscShare.ContentPanel.Controls.Add(Me.scShare)
        Me.tscShare.ContentPanel.Size = New System.Drawing.Size(836, 132)
        Me.tscShare.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tscShare.LeftToolStripPanelVisible = False
        Me.tscShare.Location = New System.Drawing.Point(3, 16)
        Me.tscShare.Name = "tscShare"
        Me.tscShare.RightToolStripPanelVisible = False
        Me.tscShare.Size = New System.Drawing.Size(836, 154)
        Me.tscShare.TabIndex = 8
        Me.tscShare.Text = "ToolStripContainer1"
        '
        'tscShare.TopToolStripPanel
        '
        Me.tscShare.TopToolStripPanel.Controls.Add(Me.ssShare)
        '
        'scShare
        '
        Me.scShare.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scShare.IsSplitterFixed = True
        Me.scShare.Location = New System.Drawing.Point(0, 0)
        Me.scShare.Name = "scShare"
        Me.scShare.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scShare.Panel1
        '
        Me.scShare.Panel1.Controls.Add(Me.lblShareName)
        Me.scShare.Panel1.Controls.Add(Me.tbShareName)
        Me.scShare.Panel1.Controls.Add(Me.lblShareDesc)
        Me.scShare.Panel1.Controls.Add(Me.tbShareDesc)
        '
        'scShare.Panel2
        '
        Me.scShare.Panel2.Controls.Add(Me.scShareSplit)
        Me.scShare.Size = New System.Drawing.Size(836, 132)
        Me.scShare.SplitterDistance = 41
        Me.scShare.TabIndex = 0
        Me.scShare.TabStop = False
        '
        'scShareSplit
        '
        Me.scShareSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scShareSplit.IsSplitterFixed = True
        Me.scShareSplit.Location = New System.Drawing.Point(0, 0)
        Me.scShareSplit.Name = "scShareSplit"
        '
        'scShareSplit.Panel1
        '
        Me.scShareSplit.Panel1.Controls.Add(Me.lblShareCur)
        Me.scShareSplit.Panel1.Controls.Add(Me.tbShareNameCur)
        Me.scShareSplit.Panel1.Controls.Add(Me.tbSharePathCur)
        Me.scShareSplit.Panel1.Controls.Add(Me.btnSharePathChooseCur)
        Me.scShareSplit.Panel1.Controls.Add(Me.btnShareUpdateCur)
        '
        'scShareSplit.Panel2
        '
        Me.scShareSplit.Panel2.Controls.Add(Me.lblShareNew)
        Me.scShareSplit.Panel2.Controls.Add(Me.tbShareNameNew)
        Me.scShareSplit.Panel2.Controls.Add(Me.btnSharePathChooseNew)
        Me.scShareSplit.Panel2.Controls.Add(Me.tbSharePathNew)
        Me.scShareSplit.Panel2.Controls.Add(Me.btnShareUpdateNew)
        Me.scShareSplit.Size = New System.Drawing.Size(836, 87)
        Me.scShareSplit.SplitterDistance = 418
        Me.scShareSplit.TabIndex = 0
        '
        'lblShareCur
        '
        Me.lblShareCur.AutoSize = True
        Me.lblShareCur.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblShareCur.Location = New System.Drawing.Point(19, 10)
        Me.lblShareCur.Name = "lblShareCur"
        Me.lblShareCur.Size = New System.Drawing.Size(70, 13)
        Me.lblShareCur.TabIndex = 9
        Me.lblShareCur.Text = "Current share"
        '
        'tbShareNameCur
        '
        Me.tbShareNameCur.Location = New System.Drawing.Point(95, 7)
        Me.tbShareNameCur.Name = "tbShareNameCur"
        Me.tbShareNameCur.ReadOnly = True
        Me.tbShareNameCur.Size = New System.Drawing.Size(306, 20)
        Me.tbShareNameCur.TabIndex = 8
        Me.tbShareNameCur.TabStop = False
        Me.ToolTip1.SetToolTip(Me.tbShareNameCur, "Location of the current DB share")
        '
        'lblShareNew
        '
        Me.lblShareNew.AutoSize = True
        Me.lblShareNew.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblShareNew.Location = New System.Drawing.Point(22, 10)
        Me.lblShareNew.Name = "lblShareNew"
        Me.lblShareNew.Size = New System.Drawing.Size(58, 13)
        Me.lblShareNew.TabIndex = 14
        Me.lblShareNew.Text = "New share"
        '
        'tbShareNameNew
        '
        Me.tbShareNameNew.Location = New System.Drawing.Point(86, 7)
        Me.tbShareNameNew.Name = "tbShareNameNew"
        Me.tbShareNameNew.ReadOnly = True
        Me.tbShareNameNew.Size = New System.Drawing.Size(306, 20)
        Me.tbShareNameNew.TabIndex = 13
        Me.tbShareNameNew.TabStop = False
        Me.ToolTip1.SetToolTip(Me.tbShareNameNew, "Location of the new DB share")
        '
        'btnSharePathChooseNew
        '
        Me.btnSharePathChooseNew.AutoSize = True
        Me.btnSharePathChooseNew.Enabled = False
        Me.btnSharePathChooseNew.Location = New System.Drawing.Point(10, 31)
        Me.btnSharePathChooseNew.Name = "btnSharePathChooseNew"
        Me.btnSharePathChooseNew.Size = New System.Drawing.Size(78, 23)
        Me.btnSharePathChooseNew.TabIndex = 0
        Me.btnSharePathChooseNew.Text = "Choose Path"
        Me.ToolTip1.SetToolTip(Me.btnSharePathChooseNew, "Choose path for new DB share")
        Me.btnSharePathChooseNew.UseVisualStyleBackColor = True
        '
        'tbSharePathNew
        '
        Me.tbSharePathNew.Enabled = False
        Me.tbSharePathNew.Location = New System.Drawing.Point(86, 33)
        Me.tbSharePathNew.Name = "tbSharePathNew"
        Me.tbSharePathNew.Size = New System.Drawing.Size(306, 20)
        Me.tbSharePathNew.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.tbSharePathNew, "Path to new DB share folder")
        '
        'btnShareUpdateNew
        '
        Me.btnShareUpdateNew.AutoSize = True
        Me.btnShareUpdateNew.Enabled = False
        Me.btnShareUpdateNew.Location = New System.Drawing.Point(167, 55)
        Me.btnShareUpdateNew.Name = "btnShareUpdateNew"
        Me.btnShareUpdateNew.Size = New System.Drawing.Size(144, 23)
        Me.btnShareUpdateNew.TabIndex = 2
        Me.btnShareUpdateNew.Text = "Create New Share"
        Me.ToolTip1.SetToolTip(Me.btnShareUpdateNew, "Create a share that points to the folder above")
        Me.btnShareUpdateNew.UseVisualStyleBackColor = True
        '
        'ssShare
        '
        Me.ssShare.Dock = System.Windows.Forms.DockStyle.None
        Me.ssShare.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslShareCur, Me.ToolStripStatusLabel3, Me.tsslShareNew})
        Me.ssShare.Location = New System.Drawing.Point(0, 0)
        Me.ssShare.Name = "ssShare"
        Me.ssShare.ShowItemToolTips = True
        Me.ssShare.Size = New System.Drawing.Size(836, 22)
        Me.ssShare.TabIndex = 0
        '
        'tsslShareCur
        '
        Me.tsslShareCur.AutoToolTip = True
        Me.tsslShareCur.Name = "tsslShareCur"
        Me.tsslShareCur.Size = New System.Drawing.Size(194, 17)
        Me.tsslShareCur.Text = "Current share status: Undetermined"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(449, 17)
        Me.ToolStripStatusLabel3.Spring = True
        '
        'tsslShareNew
        '
        Me.tsslShareNew.AutoToolTip = True
        Me.tsslShareNew.Name = "tsslShareNew"
        Me.tsslShareNew.Size = New System.Drawing.Size(178, 17)
        Me.tsslShareNew.Text = "New share status: Undetermined"
        '
        'gbInitDB
        '
        Me.gbInitDB.Controls.Add(Me.tscInitDB)
        Me.gbInitDB.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbInitDB.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.gbInitDB.ForeColor = System.Drawing.Color.Blue
        Me.gbInitDB.Location = New System.Drawing.Point(3, 396)
        Me.gbInitDB.MinimumSize = New System.Drawing.Size(842, 163)
        Me.gbInitDB.Name = "gbInitDB"
        Me.gbInitDB.Size = New System.Drawing.Size(842, 163)
        Me.gbInitDB.TabIndex = 10
        Me.gbInitDB.TabStop = False
        Me.gbInitDB.Text = "Initialize DB file on the file-share"
        '
        'tscInitDB
        '
        '
        'tscInitDB.BottomToolStripPanel
        '
        Me.tscInitDB.BottomToolStripPanel.Controls.Add(Me.ssDBConn)
        '
        'tscInitDB.ContentPanel
        '
        Me.tscInitDB.ContentPanel.Controls.Add(Me.scInitDB)
        Me.tscInitDB.ContentPanel.Size = New System.Drawing.Size(836, 100)
        Me.tscInitDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tscInitDB.LeftToolStripPanelVisible = False
        Me.tscInitDB.Location = New System.Drawing.Point(3, 16)
        Me.tscInitDB.Name = "tscInitDB"
        Me.tscInitDB.RightToolStripPanelVisible = False
        Me.tscInitDB.Size = New System.Drawing.Size(836, 144)
        Me.tscInitDB.TabIndex = 10
        Me.tscInitDB.Text = "ToolStripContainer2"
        '
        'tscInitDB.TopToolStripPanel
        '
        Me.tscInitDB.TopToolStripPanel.Controls.Add(Me.ssInitDB)
        '
        'ssDBConn
        '
        Me.ssDBConn.Dock = System.Windows.Forms.DockStyle.None
        Me.ssDBConn.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslDBConnCur, Me.ToolStripStatusLabel1, Me.tsslDBConnNew})
        Me.ssDBConn.Location = New System.Drawing.Point(0, 0)
        Me.ssDBConn.Name = "ssDBConn"
        Me.ssDBConn.ShowItemToolTips = True
        Me.ssDBConn.Size = New System.Drawing.Size(836, 22)
        Me.ssDBConn.TabIndex = 0
        '
        'tsslDBConnCur
        '
        Me.tsslDBConnCur.AutoToolTip = True
        Me.tsslDBConnCur.Name = "tsslDBConnCur"
        Me.tsslDBConnCur.Size = New System.Drawing.Size(246, 17)
        Me.tsslDBConnCur.Text = "Current DB-connection status: Undetermined"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(345, 17)
        Me.ToolStripStatusLabel1.Spring = True
        '
        'tsslDBConnNew
        '
        Me.tsslDBConnNew.AutoToolTip = True
        Me.tsslDBConnNew.Name = "tsslDBConnNew"
        Me.tsslDBConnNew.Size = New System.Drawing.Size(230, 17)
        Me.tsslDBConnNew.Text = "New DB-connection status: Undetermined"
        Me.tsslDBConnNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'scInitDB
        '
        Me.scInitDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scInitDB.IsSplitterFixed = True
        Me.scInitDB.Location = New System.Drawing.Point(0, 0)
        Me.scInitDB.Name = "scInitDB"
        Me.scInitDB.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scInitDB.Panel1
        '
        Me.scInitDB.Panel1.Controls.Add(Me.btnLocEmptyDB)
        Me.scInitDB.Panel1.Controls.Add(Me.tbEmptyDBSource)
        '
        'scInitDB.Panel2
        '
        Me.scInitDB.Panel2.Controls.Add(Me.scInitDBSplit)
        Me.scInitDB.Size = New System.Drawing.Size(836, 100)
        Me.scInitDB.SplitterDistance = 47
        Me.scInitDB.TabIndex = 4
        '
        'btnLocEmptyDB
        '
        Me.btnLocEmptyDB.AutoSize = True
        Me.btnLocEmptyDB.Location = New System.Drawing.Point(10, 16)
        Me.btnLocEmptyDB.Name = "btnLocEmptyDB"
        Me.btnLocEmptyDB.Size = New System.Drawing.Size(205, 23)
        Me.btnLocEmptyDB.TabIndex = 0
        Me.btnLocEmptyDB.Text = "Locate JalremexSSPREmptyDB.mdf file"
        Me.btnLocEmptyDB.UseVisualStyleBackColor = True
        '
        'tbEmptyDBSource
        '
        Me.tbEmptyDBSource.Location = New System.Drawing.Point(221, 18)
        Me.tbEmptyDBSource.Name = "tbEmptyDBSource"
        Me.tbEmptyDBSource.ReadOnly = True
        Me.tbEmptyDBSource.Size = New System.Drawing.Size(580, 20)
        Me.tbEmptyDBSource.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.tbEmptyDBSource, "Location of the empty DB file")
        '
        'scInitDBSplit
        '
        Me.scInitDBSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scInitDBSplit.IsSplitterFixed = True
        Me.scInitDBSplit.Location = New System.Drawing.Point(0, 0)
        Me.scInitDBSplit.Name = "scInitDBSplit"
        '
        'scInitDBSplit.Panel1
        '
        Me.scInitDBSplit.Panel1.Controls.Add(Me.btnInitDBCur)
        '
        'scInitDBSplit.Panel2
        '
        Me.scInitDBSplit.Panel2.Controls.Add(Me.btnInitDBNew)
        Me.scInitDBSplit.Size = New System.Drawing.Size(836, 49)
        Me.scInitDBSplit.SplitterDistance = 418
        Me.scInitDBSplit.TabIndex = 4
        '
        'btnInitDBCur
        '
        Me.btnInitDBCur.AutoSize = True
        Me.btnInitDBCur.Enabled = False
        Me.btnInitDBCur.Location = New System.Drawing.Point(107, 13)
        Me.btnInitDBCur.Name = "btnInitDBCur"
        Me.btnInitDBCur.Size = New System.Drawing.Size(205, 23)
        Me.btnInitDBCur.TabIndex = 0
        Me.btnInitDBCur.Text = "Copy empty DB to current file-share"
        Me.ToolTip1.SetToolTip(Me.btnInitDBCur, "Initialize new empty DB on the current file-share")
        Me.btnInitDBCur.UseVisualStyleBackColor = True
        '
        'btnInitDBNew
        '
        Me.btnInitDBNew.AutoSize = True
        Me.btnInitDBNew.Enabled = False
        Me.btnInitDBNew.Location = New System.Drawing.Point(105, 13)
        Me.btnInitDBNew.Name = "btnInitDBNew"
        Me.btnInitDBNew.Size = New System.Drawing.Size(205, 23)
        Me.btnInitDBNew.TabIndex = 0
        Me.btnInitDBNew.Text = "Copy empty DB to new file-share"
        Me.ToolTip1.SetToolTip(Me.btnInitDBNew, "Initialize new empty DB on the new file-share")
        Me.btnInitDBNew.UseVisualStyleBackColor = True
        '
        'ssInitDB
        '
        Me.ssInitDB.Dock = System.Windows.Forms.DockStyle.None
        Me.ssInitDB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslInitDBCur, Me.ToolStripStatusLabel4, Me.tsslInitDBNew})
        Me.ssInitDB.Location = New System.Drawing.Point(0, 0)
        Me.ssInitDB.Name = "ssInitDB"
        Me.ssInitDB.ShowItemToolTips = True
        Me.ssInitDB.Size = New System.Drawing.Size(836, 22)
        Me.ssInitDB.TabIndex = 0
        '
        'tsslInitDBCur
        '
        Me.tsslInitDBCur.AutoToolTip = True
        Me.tsslInitDBCur.Name = "tsslInitDBCur"
        Me.tsslInitDBCur.Size = New System.Drawing.Size(202, 17)
        Me.tsslInitDBCur.Text = "Current DB-file status: Undetermined"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(433, 17)
        Me.ToolStripStatusLabel4.Spring = True
        '
        'tsslInitDBNew
        '
        Me.tsslInitDBNew.AutoToolTip = True
        Me.tsslInitDBNew.Name = "tsslInitDBNew"
        Me.tsslInitDBNew.Size = New System.Drawing.Size(186, 17)
        Me.tsslInitDBNew.Text = "New DB-file status: Undetermined"
        '
        'ofdEmptyDB
        '
        Me.ofdEmptyDB.DefaultExt = "mdf"
        Me.ofdEmptyDB.FileName = "JalremexSSPREmptyDB.mdf"
        Me.ofdEmptyDB.Filter = "(*.mdf)|*.mdf"
        Me.ofdEmptyDB.ReadOnlyChecked = True
        Me.ofdEmptyDB.RestoreDirectory = True
        Me.ofdEmptyDB.ShowHelp = True
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.tbRegHelp)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10, 0, 10, 5)
        Me.Panel1.Size = New System.Drawing.Size(840, 53)
        Me.Panel1.TabIndex = 11
        '
        'f2LocateDB
        '
        Me.AcceptButton = Me.btnRegTest
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(840, 1)
        Me.ClientSize = New System.Drawing.Size(844, 562)
        Me.Controls.Add(Me.gbShare)
        Me.Controls.Add(Me.gbInitDB)
        Me.Controls.Add(Me.gbReg)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(2000, 600)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "f2LocateDB"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "SSPRMaint - Locate/Initialize DB"
        Me.ssReg.ResumeLayout(False)
        Me.ssReg.PerformLayout()
        Me.gbReg.ResumeLayout(False)
        Me.tscReg.ContentPanel.ResumeLayout(False)
        Me.tscReg.TopToolStripPanel.ResumeLayout(False)
        Me.tscReg.TopToolStripPanel.PerformLayout()
        Me.tscReg.ResumeLayout(False)
        Me.tscReg.PerformLayout()
        Me.scRegSplit.Panel1.ResumeLayout(False)
        Me.scRegSplit.Panel1.PerformLayout()
        Me.scRegSplit.Panel2.ResumeLayout(False)
        Me.scRegSplit.Panel2.PerformLayout()
        CType(Me.scRegSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scRegSplit.ResumeLayout(False)
        Me.gbShare.ResumeLayout(False)
        Me.tscShare.ContentPanel.ResumeLayout(False)
        Me.tscShare.TopToolStripPanel.ResumeLayout(False)
        Me.tscShare.TopToolStripPanel.PerformLayout()
        Me.tscShare.ResumeLayout(False)
        Me.tscShare.PerformLayout()
        Me.scShare.Panel1.ResumeLayout(False)
        Me.scShare.Panel1.PerformLayout()
        Me.scShare.Panel2.ResumeLayout(False)
        CType(Me.scShare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scShare.ResumeLayout(False)
        Me.scShareSplit.Panel1.ResumeLayout(False)
        Me.scShareSplit.Panel1.PerformLayout()
        Me.scShareSplit.Panel2.ResumeLayout(False)
        Me.scShareSplit.Panel2.PerformLayout()
        CType(Me.scShareSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scShareSplit.ResumeLayout(False)
        Me.ssShare.ResumeLayout(False)
        Me.ssShare.PerformLayout()
        Me.gbInitDB.ResumeLayout(False)
        Me.tscInitDB.BottomToolStripPanel.ResumeLayout(False)
        Me.tscInitDB.BottomToolStripPanel.PerformLayout()
        Me.tscInitDB.ContentPanel.ResumeLayout(False)
        Me.tscInitDB.TopToolStripPanel.ResumeLayout(False)
        Me.tscInitDB.TopToolStripPanel.PerformLayout()
        Me.tscInitDB.ResumeLayout(False)
        Me.tscInitDB.PerformLayout()
        Me.ssDBConn.ResumeLayout(False)
        Me.ssDBConn.PerformLayout()
        Me.scInitDB.Panel1.ResumeLayout(False)
        Me.scInitDB.Panel1.PerformLayout()
        Me.scInitDB.Panel2.ResumeLayout(False)
        CType(Me.scInitDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scInitDB.ResumeLayout(False)
        Me.scInitDBSplit.Panel1.ResumeLayout(False)
        Me.scInitDBSplit.Panel1.PerformLayout()
        Me.scInitDBSplit.Panel2.ResumeLayout(False)
        Me.scInitDBSplit.Panel2.PerformLayout()
        CType(Me.scInitDBSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scInitDBSplit.ResumeLayout(False)
        Me.ssInitDB.ResumeLayout(False)
        Me.ssInitDB.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbSharePathCur As TextBox
    Friend WithEvents tbShareName As TextBox
    Friend WithEvents lblShareName As Label
    Friend WithEvents tbShareDesc As TextBox
    Friend WithEvents lblShareDesc As Label
    Friend WithEvents btnShareUpdateCur As Button
    Friend WithEvents btnSharePathChooseCur As Button
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents ssReg As StatusStrip
    Friend WithEvents tsslRegCur As ToolStripStatusLabel
    Friend WithEvents gbReg As GroupBox
    Friend WithEvents tbRegHelp As TextBox
    Friend WithEvents btnRegTest As Button
    Friend WithEvents lblRegNew As Label
    Friend WithEvents tbRegNew As TextBox
    Friend WithEvents gbShare As GroupBox
    Friend WithEvents gbInitDB As GroupBox
    Friend WithEvents btnInitDBNew As Button
    Friend WithEvents btnLocEmptyDB As Button
    Friend WithEvents tbEmptyDBSource As TextBox
    Friend WithEvents ofdEmptyDB As OpenFileDialog
    Friend WithEvents tscReg As ToolStripContainer
    Friend WithEvents tscInitDB As ToolStripContainer
    Friend WithEvents ssInitDB As StatusStrip
    Friend WithEvents tsslInitDBCur As ToolStripStatusLabel
    Friend WithEvents tscShare As ToolStripContainer
    Friend WithEvents ssShare As StatusStrip
    Friend WithEvents tsslShareCur As ToolStripStatusLabel
    Friend WithEvents lblRegCur As Label
    Friend WithEvents tbRegCur As TextBox
    Friend WithEvents lblShareCur As Label
    Friend WithEvents tbShareNameCur As TextBox
    Friend WithEvents ssDBConn As StatusStrip
    Friend WithEvents tsslDBConnCur As ToolStripStatusLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnRegUpdate As Button
    Friend WithEvents tsslDBConnNew As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents tsslRegNew As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents tsslShareNew As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    Friend WithEvents tsslInitDBNew As ToolStripStatusLabel
    Friend WithEvents btnInitDBCur As Button
    Friend WithEvents lblShareNew As Label
    Friend WithEvents tbShareNameNew As TextBox
    Friend WithEvents btnSharePathChooseNew As Button
    Friend WithEvents tbSharePathNew As TextBox
    Friend WithEvents btnShareUpdateNew As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents scRegSplit As SplitContainer
    Friend WithEvents scShare As SplitContainer
    Friend WithEvents scShareSplit As SplitContainer
    Friend WithEvents scInitDB As SplitContainer
    Friend WithEvents scInitDBSplit As SplitContainer
End Class
