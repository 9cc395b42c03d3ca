Imports System.ComponentModel

Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBSetupWiz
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBSetupWiz))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.gbShare = New System.Windows.Forms.GroupBox()
        Me.tbStsShare = New System.Windows.Forms.TextBox()
        Me.gbReg = New System.Windows.Forms.GroupBox()
        Me.tbStsReg = New System.Windows.Forms.TextBox()
        Me.gbInitDB = New System.Windows.Forms.GroupBox()
        Me.tbStsDBFile = New System.Windows.Forms.TextBox()
        Me.gbDBConn = New System.Windows.Forms.GroupBox()
        Me.tbStsDBConn = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpgReg = New System.Windows.Forms.TabPage()
        Me.schdReg = New System.Windows.Forms.SplitContainer()
        Me.tlblReg = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblRegCur = New System.Windows.Forms.Label()
        Me.tbRegVal = New System.Windows.Forms.TextBox()
        Me.tbRegHelp = New System.Windows.Forms.TextBox()
        Me.btnRegUpdate = New System.Windows.Forms.Button()
        Me.tpgShare = New System.Windows.Forms.TabPage()
        Me.schdShare = New System.Windows.Forms.SplitContainer()
        Me.tlblShare = New System.Windows.Forms.Label()
        Me.scShare = New System.Windows.Forms.SplitContainer()
        Me.tbShareHelp = New System.Windows.Forms.TextBox()
        Me.lblShareName = New System.Windows.Forms.Label()
        Me.tbShareName = New System.Windows.Forms.TextBox()
        Me.lblShareDesc = New System.Windows.Forms.Label()
        Me.tbShareDesc = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblShareCur = New System.Windows.Forms.Label()
        Me.tbSharePath = New System.Windows.Forms.TextBox()
        Me.btnShareUpdate = New System.Windows.Forms.Button()
        Me.btnSharePath = New System.Windows.Forms.Button()
        Me.tbShareNameCur = New System.Windows.Forms.TextBox()
        Me.tpgDBFile = New System.Windows.Forms.TabPage()
        Me.schdDBFile = New System.Windows.Forms.SplitContainer()
        Me.tlblDBFile = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnInitDB = New System.Windows.Forms.Button()
        Me.btnLocEmptyDB = New System.Windows.Forms.Button()
        Me.tbEmptyDBSource = New System.Windows.Forms.TextBox()
        Me.tbDBFileHelp = New System.Windows.Forms.TextBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.ofdEmptyDB = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.gbShare.SuspendLayout()
        Me.gbReg.SuspendLayout()
        Me.gbInitDB.SuspendLayout()
        Me.gbDBConn.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpgReg.SuspendLayout()
        CType(Me.schdReg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.schdReg.Panel1.SuspendLayout()
        Me.schdReg.Panel2.SuspendLayout()
        Me.schdReg.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tpgShare.SuspendLayout()
        CType(Me.schdShare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.schdShare.Panel1.SuspendLayout()
        Me.schdShare.Panel2.SuspendLayout()
        Me.schdShare.SuspendLayout()
        CType(Me.scShare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scShare.Panel1.SuspendLayout()
        Me.scShare.Panel2.SuspendLayout()
        Me.scShare.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tpgDBFile.SuspendLayout()
        CType(Me.schdDBFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.schdDBFile.Panel1.SuspendLayout()
        Me.schdDBFile.Panel2.SuspendLayout()
        Me.schdDBFile.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbShare)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbReg)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gbInitDB)
        Me.SplitContainer1.Panel2.Controls.Add(Me.gbDBConn)
        Me.SplitContainer1.Size = New System.Drawing.Size(784, 131)
        Me.SplitContainer1.SplitterDistance = 391
        Me.SplitContainer1.TabIndex = 6
        Me.SplitContainer1.TabStop = False
        '
        'gbShare
        '
        Me.gbShare.Controls.Add(Me.tbStsShare)
        Me.gbShare.Location = New System.Drawing.Point(48, 69)
        Me.gbShare.Name = "gbShare"
        Me.gbShare.Size = New System.Drawing.Size(322, 46)
        Me.gbShare.TabIndex = 2
        Me.gbShare.TabStop = False
        Me.gbShare.Text = "Step 2: DB file-share"
        '
        'tbStsShare
        '
        Me.tbStsShare.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tbStsShare.Location = New System.Drawing.Point(3, 16)
        Me.tbStsShare.Name = "tbStsShare"
        Me.tbStsShare.ReadOnly = True
        Me.tbStsShare.Size = New System.Drawing.Size(319, 23)
        Me.tbStsShare.TabIndex = 4
        Me.tbStsShare.Text = "File-share status: Undetermined"
        Me.ToolTip1.SetToolTip(Me.tbStsShare, "File-share status: Undetermined")
        '
        'gbReg
        '
        Me.gbReg.Controls.Add(Me.tbStsReg)
        Me.gbReg.Location = New System.Drawing.Point(48, 12)
        Me.gbReg.Name = "gbReg"
        Me.gbReg.Size = New System.Drawing.Size(325, 46)
        Me.gbReg.TabIndex = 1
        Me.gbReg.TabStop = False
        Me.gbReg.Text = "Step 1: DB registry value (Computer\SQL-instance)"
        '
        'tbStsReg
        '
        Me.tbStsReg.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tbStsReg.Location = New System.Drawing.Point(3, 16)
        Me.tbStsReg.Name = "tbStsReg"
        Me.tbStsReg.ReadOnly = True
        Me.tbStsReg.Size = New System.Drawing.Size(319, 23)
        Me.tbStsReg.TabIndex = 3
        Me.tbStsReg.Text = "Registry status: Undetermined"
        Me.ToolTip1.SetToolTip(Me.tbStsReg, "Registry status: Undetermined")
        '
        'gbInitDB
        '
        Me.gbInitDB.Controls.Add(Me.tbStsDBFile)
        Me.gbInitDB.Location = New System.Drawing.Point(14, 12)
        Me.gbInitDB.Name = "gbInitDB"
        Me.gbInitDB.Size = New System.Drawing.Size(325, 46)
        Me.gbInitDB.TabIndex = 3
        Me.gbInitDB.TabStop = False
        Me.gbInitDB.Text = "Step 3: DB file initialization"
        '
        'tbStsDBFile
        '
        Me.tbStsDBFile.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tbStsDBFile.Location = New System.Drawing.Point(3, 16)
        Me.tbStsDBFile.Name = "tbStsDBFile"
        Me.tbStsDBFile.ReadOnly = True
        Me.tbStsDBFile.Size = New System.Drawing.Size(319, 23)
        Me.tbStsDBFile.TabIndex = 4
        Me.tbStsDBFile.Text = "DB-file status: Undetermined"
        Me.ToolTip1.SetToolTip(Me.tbStsDBFile, "DB-file status: Undetermined")
        '
        'gbDBConn
        '
        Me.gbDBConn.Controls.Add(Me.tbStsDBConn)
        Me.gbDBConn.Location = New System.Drawing.Point(14, 69)
        Me.gbDBConn.Name = "gbDBConn"
        Me.gbDBConn.Size = New System.Drawing.Size(322, 46)
        Me.gbDBConn.TabIndex = 4
        Me.gbDBConn.TabStop = False
        Me.gbDBConn.Text = "Overall: DB connection"
        '
        'tbStsDBConn
        '
        Me.tbStsDBConn.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tbStsDBConn.Location = New System.Drawing.Point(3, 16)
        Me.tbStsDBConn.Name = "tbStsDBConn"
        Me.tbStsDBConn.ReadOnly = True
        Me.tbStsDBConn.Size = New System.Drawing.Size(319, 23)
        Me.tbStsDBConn.TabIndex = 5
        Me.tbStsDBConn.Text = "DB-connection status: Undetermined"
        Me.ToolTip1.SetToolTip(Me.tbStsDBConn, "DB-connection status: Undetermined")
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.tpgReg)
        Me.TabControl1.Controls.Add(Me.tpgShare)
        Me.TabControl1.Controls.Add(Me.tpgDBFile)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(784, 367)
        Me.TabControl1.TabIndex = 7
        '
        'tpgReg
        '
        Me.tpgReg.Controls.Add(Me.schdReg)
        Me.tpgReg.Location = New System.Drawing.Point(4, 25)
        Me.tpgReg.Name = "tpgReg"
        Me.tpgReg.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgReg.Size = New System.Drawing.Size(776, 338)
        Me.tpgReg.TabIndex = 0
        Me.tpgReg.Text = "Step 1 - Setup Registry"
        Me.tpgReg.ToolTipText = "Step 1: Set DB regsitry value (Computer\SQL-instance)"
        Me.tpgReg.UseVisualStyleBackColor = True
        '
        'schdReg
        '
        Me.schdReg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.schdReg.Location = New System.Drawing.Point(3, 3)
        Me.schdReg.Name = "schdReg"
        Me.schdReg.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'schdReg.Panel1
        '
        Me.schdReg.Panel1.Controls.Add(Me.tlblReg)
        '
        'schdReg.Panel2
        '
        Me.schdReg.Panel2.Controls.Add(Me.Panel3)
        Me.schdReg.Size = New System.Drawing.Size(770, 332)
        Me.schdReg.SplitterDistance = 36
        Me.schdReg.TabIndex = 14
        '
        'tlblReg
        '
        Me.tlblReg.AutoSize = True
        Me.tlblReg.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tlblReg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.tlblReg.Location = New System.Drawing.Point(10, 10)
        Me.tlblReg.Name = "tlblReg"
        Me.tlblReg.Size = New System.Drawing.Size(387, 21)
        Me.tlblReg.TabIndex = 1
        Me.tlblReg.Text = "Step 1: Set DB regsitry value (Computer\SQL-instance)"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblRegCur)
        Me.Panel3.Controls.Add(Me.tbRegVal)
        Me.Panel3.Controls.Add(Me.tbRegHelp)
        Me.Panel3.Controls.Add(Me.btnRegUpdate)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(770, 292)
        Me.Panel3.TabIndex = 13
        '
        'lblRegCur
        '
        Me.lblRegCur.AutoSize = True
        Me.lblRegCur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblRegCur.Location = New System.Drawing.Point(17, 84)
        Me.lblRegCur.Name = "lblRegCur"
        Me.lblRegCur.Size = New System.Drawing.Size(159, 13)
        Me.lblRegCur.TabIndex = 12
        Me.lblRegCur.Text = "Computer\SQLExpressInstance:"
        '
        'tbRegVal
        '
        Me.tbRegVal.Location = New System.Drawing.Point(182, 81)
        Me.tbRegVal.Name = "tbRegVal"
        Me.tbRegVal.Size = New System.Drawing.Size(381, 20)
        Me.tbRegVal.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.tbRegVal, "ComputerName\SQLExpressInstance hosting the DB (E.g. DBSERVER\SQLExpress)")
        '
        'tbRegHelp
        '
        Me.tbRegHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbRegHelp.Location = New System.Drawing.Point(8, 3)
        Me.tbRegHelp.Multiline = True
        Me.tbRegHelp.Name = "tbRegHelp"
        Me.tbRegHelp.ReadOnly = True
        Me.tbRegHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbRegHelp.Size = New System.Drawing.Size(760, 58)
        Me.tbRegHelp.TabIndex = 11
        Me.tbRegHelp.TabStop = False
        Me.tbRegHelp.Text = resources.GetString("tbRegHelp.Text")
        '
        'btnRegUpdate
        '
        Me.btnRegUpdate.AutoSize = True
        Me.btnRegUpdate.Location = New System.Drawing.Point(219, 117)
        Me.btnRegUpdate.Name = "btnRegUpdate"
        Me.btnRegUpdate.Size = New System.Drawing.Size(306, 25)
        Me.btnRegUpdate.TabIndex = 10
        Me.btnRegUpdate.Text = "Validate computer-name portion of the value above"
        Me.ToolTip1.SetToolTip(Me.btnRegUpdate, "Write the registry value above out to the registry")
        Me.btnRegUpdate.UseVisualStyleBackColor = True
        '
        'tpgShare
        '
        Me.tpgShare.Controls.Add(Me.schdShare)
        Me.tpgShare.Location = New System.Drawing.Point(4, 25)
        Me.tpgShare.Name = "tpgShare"
        Me.tpgShare.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgShare.Size = New System.Drawing.Size(776, 338)
        Me.tpgShare.TabIndex = 1
        Me.tpgShare.Text = "Step 2 - Setup Share"
        Me.tpgShare.ToolTipText = "Step 2: Setup DB share"
        Me.tpgShare.UseVisualStyleBackColor = True
        '
        'schdShare
        '
        Me.schdShare.Dock = System.Windows.Forms.DockStyle.Fill
        Me.schdShare.Location = New System.Drawing.Point(3, 3)
        Me.schdShare.Name = "schdShare"
        Me.schdShare.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'schdShare.Panel1
        '
        Me.schdShare.Panel1.Controls.Add(Me.tlblShare)
        '
        'schdShare.Panel2
        '
        Me.schdShare.Panel2.Controls.Add(Me.scShare)
        Me.schdShare.Size = New System.Drawing.Size(770, 332)
        Me.schdShare.SplitterDistance = 36
        Me.schdShare.TabIndex = 14
        '
        'tlblShare
        '
        Me.tlblShare.AutoSize = True
        Me.tlblShare.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tlblShare.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.tlblShare.Location = New System.Drawing.Point(10, 10)
        Me.tlblShare.Name = "tlblShare"
        Me.tlblShare.Size = New System.Drawing.Size(167, 21)
        Me.tlblShare.TabIndex = 1
        Me.tlblShare.Text = "Step 2: Setup DB share"
        '
        'scShare
        '
        Me.scShare.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scShare.Location = New System.Drawing.Point(0, 0)
        Me.scShare.Name = "scShare"
        Me.scShare.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scShare.Panel1
        '
        Me.scShare.Panel1.Controls.Add(Me.tbShareHelp)
        Me.scShare.Panel1.Controls.Add(Me.lblShareName)
        Me.scShare.Panel1.Controls.Add(Me.tbShareName)
        Me.scShare.Panel1.Controls.Add(Me.lblShareDesc)
        Me.scShare.Panel1.Controls.Add(Me.tbShareDesc)
        '
        'scShare.Panel2
        '
        Me.scShare.Panel2.Controls.Add(Me.Panel2)
        Me.scShare.Size = New System.Drawing.Size(770, 292)
        Me.scShare.SplitterDistance = 115
        Me.scShare.TabIndex = 1
        Me.scShare.TabStop = False
        '
        'tbShareHelp
        '
        Me.tbShareHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbShareHelp.Location = New System.Drawing.Point(8, 3)
        Me.tbShareHelp.Multiline = True
        Me.tbShareHelp.Name = "tbShareHelp"
        Me.tbShareHelp.ReadOnly = True
        Me.tbShareHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbShareHelp.Size = New System.Drawing.Size(760, 58)
        Me.tbShareHelp.TabIndex = 0
        Me.tbShareHelp.TabStop = False
        Me.tbShareHelp.Text = resources.GetString("tbShareHelp.Text")
        '
        'lblShareName
        '
        Me.lblShareName.AutoSize = True
        Me.lblShareName.Location = New System.Drawing.Point(10, 78)
        Me.lblShareName.Name = "lblShareName"
        Me.lblShareName.Size = New System.Drawing.Size(64, 13)
        Me.lblShareName.TabIndex = 2
        Me.lblShareName.Text = "Share name"
        Me.lblShareName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbShareName
        '
        Me.tbShareName.Location = New System.Drawing.Point(80, 75)
        Me.tbShareName.Name = "tbShareName"
        Me.tbShareName.ReadOnly = True
        Me.tbShareName.Size = New System.Drawing.Size(117, 20)
        Me.tbShareName.TabIndex = 3
        Me.tbShareName.TabStop = False
        Me.tbShareName.Text = "JalremexSSPRDB$"
        Me.ToolTip1.SetToolTip(Me.tbShareName, "Name of the DB share")
        '
        'lblShareDesc
        '
        Me.lblShareDesc.AutoSize = True
        Me.lblShareDesc.Location = New System.Drawing.Point(203, 78)
        Me.lblShareDesc.Name = "lblShareDesc"
        Me.lblShareDesc.Size = New System.Drawing.Size(91, 13)
        Me.lblShareDesc.TabIndex = 4
        Me.lblShareDesc.Text = "Share Description"
        Me.lblShareDesc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbShareDesc
        '
        Me.tbShareDesc.Location = New System.Drawing.Point(295, 75)
        Me.tbShareDesc.Name = "tbShareDesc"
        Me.tbShareDesc.Size = New System.Drawing.Size(454, 20)
        Me.tbShareDesc.TabIndex = 0
        Me.tbShareDesc.Text = "Share hosting Self-Service Password Reset database." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.tbShareDesc, "If desired, you can change the share description")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblShareCur)
        Me.Panel2.Controls.Add(Me.tbSharePath)
        Me.Panel2.Controls.Add(Me.btnShareUpdate)
        Me.Panel2.Controls.Add(Me.btnSharePath)
        Me.Panel2.Controls.Add(Me.tbShareNameCur)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(770, 173)
        Me.Panel2.TabIndex = 13
        '
        'lblShareCur
        '
        Me.lblShareCur.AutoSize = True
        Me.lblShareCur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblShareCur.Location = New System.Drawing.Point(19, 21)
        Me.lblShareCur.Name = "lblShareCur"
        Me.lblShareCur.Size = New System.Drawing.Size(70, 13)
        Me.lblShareCur.TabIndex = 9
        Me.lblShareCur.Text = "Current share"
        '
        'tbSharePath
        '
        Me.tbSharePath.Location = New System.Drawing.Point(95, 63)
        Me.tbSharePath.Name = "tbSharePath"
        Me.tbSharePath.Size = New System.Drawing.Size(654, 20)
        Me.tbSharePath.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.tbSharePath, "Path to the DB share folder")
        '
        'btnShareUpdate
        '
        Me.btnShareUpdate.AutoSize = True
        Me.btnShareUpdate.Enabled = False
        Me.btnShareUpdate.Location = New System.Drawing.Point(375, 89)
        Me.btnShareUpdate.Name = "btnShareUpdate"
        Me.btnShareUpdate.Size = New System.Drawing.Size(156, 25)
        Me.btnShareUpdate.TabIndex = 0
        Me.btnShareUpdate.Text = "Create Share"
        Me.ToolTip1.SetToolTip(Me.btnShareUpdate, "Create a share that points to the folder above")
        Me.btnShareUpdate.UseVisualStyleBackColor = True
        '
        'btnSharePath
        '
        Me.btnSharePath.AutoSize = True
        Me.btnSharePath.Location = New System.Drawing.Point(5, 60)
        Me.btnSharePath.Name = "btnSharePath"
        Me.btnSharePath.Size = New System.Drawing.Size(84, 25)
        Me.btnSharePath.TabIndex = 0
        Me.btnSharePath.Text = "Choose Path"
        Me.ToolTip1.SetToolTip(Me.btnSharePath, "Choose path for the DB share")
        Me.btnSharePath.UseVisualStyleBackColor = True
        '
        'tbShareNameCur
        '
        Me.tbShareNameCur.Location = New System.Drawing.Point(95, 18)
        Me.tbShareNameCur.Name = "tbShareNameCur"
        Me.tbShareNameCur.ReadOnly = True
        Me.tbShareNameCur.Size = New System.Drawing.Size(654, 20)
        Me.tbShareNameCur.TabIndex = 8
        Me.tbShareNameCur.TabStop = False
        Me.ToolTip1.SetToolTip(Me.tbShareNameCur, "Location of the current DB share")
        '
        'tpgDBFile
        '
        Me.tpgDBFile.Controls.Add(Me.schdDBFile)
        Me.tpgDBFile.Location = New System.Drawing.Point(4, 25)
        Me.tpgDBFile.Name = "tpgDBFile"
        Me.tpgDBFile.Size = New System.Drawing.Size(776, 338)
        Me.tpgDBFile.TabIndex = 2
        Me.tpgDBFile.Text = "Step 3 - Setup DB File"
        Me.tpgDBFile.ToolTipText = "Step 3: Copy empty DB to share"
        Me.tpgDBFile.UseVisualStyleBackColor = True
        '
        'schdDBFile
        '
        Me.schdDBFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.schdDBFile.Location = New System.Drawing.Point(0, 0)
        Me.schdDBFile.Name = "schdDBFile"
        Me.schdDBFile.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'schdDBFile.Panel1
        '
        Me.schdDBFile.Panel1.Controls.Add(Me.tlblDBFile)
        '
        'schdDBFile.Panel2
        '
        Me.schdDBFile.Panel2.Controls.Add(Me.Panel1)
        Me.schdDBFile.Size = New System.Drawing.Size(776, 338)
        Me.schdDBFile.SplitterDistance = 37
        Me.schdDBFile.TabIndex = 13
        '
        'tlblDBFile
        '
        Me.tlblDBFile.AutoSize = True
        Me.tlblDBFile.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tlblDBFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.tlblDBFile.Location = New System.Drawing.Point(10, 10)
        Me.tlblDBFile.Name = "tlblDBFile"
        Me.tlblDBFile.Size = New System.Drawing.Size(229, 21)
        Me.tlblDBFile.TabIndex = 1
        Me.tlblDBFile.Text = "Steo 3: Copy empty DB to share"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnInitDB)
        Me.Panel1.Controls.Add(Me.btnLocEmptyDB)
        Me.Panel1.Controls.Add(Me.tbEmptyDBSource)
        Me.Panel1.Controls.Add(Me.tbDBFileHelp)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(776, 297)
        Me.Panel1.TabIndex = 13
        '
        'btnInitDB
        '
        Me.btnInitDB.AutoSize = True
        Me.btnInitDB.Enabled = False
        Me.btnInitDB.Location = New System.Drawing.Point(384, 137)
        Me.btnInitDB.Name = "btnInitDB"
        Me.btnInitDB.Size = New System.Drawing.Size(207, 25)
        Me.btnInitDB.TabIndex = 10
        Me.btnInitDB.Text = "Copy empty DB to current file-share"
        Me.ToolTip1.SetToolTip(Me.btnInitDB, "Initialize a new empty DB on the file-share")
        Me.btnInitDB.UseVisualStyleBackColor = True
        '
        'btnLocEmptyDB
        '
        Me.btnLocEmptyDB.AutoSize = True
        Me.btnLocEmptyDB.Location = New System.Drawing.Point(8, 98)
        Me.btnLocEmptyDB.Name = "btnLocEmptyDB"
        Me.btnLocEmptyDB.Size = New System.Drawing.Size(215, 25)
        Me.btnLocEmptyDB.TabIndex = 11
        Me.btnLocEmptyDB.Text = "Locate JalremexSSPREmptyDB.mdf file"
        Me.btnLocEmptyDB.UseVisualStyleBackColor = True
        '
        'tbEmptyDBSource
        '
        Me.tbEmptyDBSource.Location = New System.Drawing.Point(233, 101)
        Me.tbEmptyDBSource.Name = "tbEmptyDBSource"
        Me.tbEmptyDBSource.ReadOnly = True
        Me.tbEmptyDBSource.Size = New System.Drawing.Size(535, 20)
        Me.tbEmptyDBSource.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.tbEmptyDBSource, "Location of the empty DB file")
        '
        'tbDBFileHelp
        '
        Me.tbDBFileHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbDBFileHelp.Location = New System.Drawing.Point(8, 3)
        Me.tbDBFileHelp.Multiline = True
        Me.tbDBFileHelp.Name = "tbDBFileHelp"
        Me.tbDBFileHelp.ReadOnly = True
        Me.tbDBFileHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbDBFileHelp.Size = New System.Drawing.Size(760, 82)
        Me.tbDBFileHelp.TabIndex = 7
        Me.tbDBFileHelp.TabStop = False
        Me.tbDBFileHelp.Text = resources.GetString("tbDBFileHelp.Text")
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 131)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnNext)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnBack)
        Me.SplitContainer2.Size = New System.Drawing.Size(784, 431)
        Me.SplitContainer2.SplitterDistance = 367
        Me.SplitContainer2.TabIndex = 0
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(653, 23)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(537, 23)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "Back"
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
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
        'DBSetupWiz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "DBSetupWiz"
        Me.Text = "DBSetupWiz"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.gbShare.ResumeLayout(False)
        Me.gbShare.PerformLayout()
        Me.gbReg.ResumeLayout(False)
        Me.gbReg.PerformLayout()
        Me.gbInitDB.ResumeLayout(False)
        Me.gbInitDB.PerformLayout()
        Me.gbDBConn.ResumeLayout(False)
        Me.gbDBConn.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpgReg.ResumeLayout(False)
        Me.schdReg.Panel1.ResumeLayout(False)
        Me.schdReg.Panel1.PerformLayout()
        Me.schdReg.Panel2.ResumeLayout(False)
        CType(Me.schdReg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.schdReg.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.tpgShare.ResumeLayout(False)
        Me.schdShare.Panel1.ResumeLayout(False)
        Me.schdShare.Panel1.PerformLayout()
        Me.schdShare.Panel2.ResumeLayout(False)
        CType(Me.schdShare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.schdShare.ResumeLayout(False)
        Me.scShare.Panel1.ResumeLayout(False)
        Me.scShare.Panel1.PerformLayout()
        Me.scShare.Panel2.ResumeLayout(False)
        CType(Me.scShare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scShare.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tpgDBFile.ResumeLayout(False)
        Me.schdDBFile.Panel1.ResumeLayout(False)
        Me.schdDBFile.Panel1.PerformLayout()
        Me.schdDBFile.Panel2.ResumeLayout(False)
        CType(Me.schdDBFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.schdDBFile.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents gbShare As System.Windows.Forms.GroupBox
    Friend WithEvents gbReg As System.Windows.Forms.GroupBox
    Friend WithEvents gbInitDB As System.Windows.Forms.GroupBox
    Friend WithEvents gbDBConn As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpgReg As System.Windows.Forms.TabPage
    Friend WithEvents tpgShare As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnRegUpdate As System.Windows.Forms.Button
    Friend WithEvents lblRegCur As System.Windows.Forms.Label
    Friend WithEvents tbRegVal As System.Windows.Forms.TextBox
    Friend WithEvents tbRegHelp As System.Windows.Forms.TextBox
    Friend WithEvents scShare As System.Windows.Forms.SplitContainer
    Friend WithEvents tbShareHelp As System.Windows.Forms.TextBox
    Friend WithEvents lblShareName As System.Windows.Forms.Label
    Friend WithEvents tbShareName As System.Windows.Forms.TextBox
    Friend WithEvents lblShareDesc As System.Windows.Forms.Label
    Friend WithEvents tbShareDesc As System.Windows.Forms.TextBox
    Friend WithEvents lblShareCur As System.Windows.Forms.Label
    Friend WithEvents tbShareNameCur As System.Windows.Forms.TextBox
    Friend WithEvents tbSharePath As System.Windows.Forms.TextBox
    Friend WithEvents btnSharePath As System.Windows.Forms.Button
    Friend WithEvents btnShareUpdate As System.Windows.Forms.Button
    Friend WithEvents tpgDBFile As System.Windows.Forms.TabPage
    Friend WithEvents tbDBFileHelp As System.Windows.Forms.TextBox
    Friend WithEvents btnInitDB As System.Windows.Forms.Button
    Friend WithEvents btnLocEmptyDB As System.Windows.Forms.Button
    Friend WithEvents tbEmptyDBSource As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents schdDBFile As System.Windows.Forms.SplitContainer
    Friend WithEvents tlblDBFile As System.Windows.Forms.Label
    Friend WithEvents schdShare As System.Windows.Forms.SplitContainer
    Friend WithEvents tlblShare As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents schdReg As System.Windows.Forms.SplitContainer
    Friend WithEvents tlblReg As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ofdEmptyDB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tbStsReg As System.Windows.Forms.TextBox
    Friend WithEvents tbStsShare As System.Windows.Forms.TextBox
    Friend WithEvents tbStsDBFile As System.Windows.Forms.TextBox
    Friend WithEvents tbStsDBConn As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
