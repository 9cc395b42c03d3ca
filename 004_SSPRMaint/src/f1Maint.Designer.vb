Partial Class f1Maint
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f1Maint))
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle4 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle5 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle6 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnUpdaeUC = New System.Windows.Forms.Button()
        Me.btnCQsAdd = New System.Windows.Forms.Button()
        Me.btnCQsDiscard = New System.Windows.Forms.Button()
        Me.btnCQsSaveChanges = New System.Windows.Forms.Button()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.dgvCQs = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn5 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeleteTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsCQs = New System.Windows.Forms.BindingSource(Me.components)
        Me.bnCQs = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Disabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBackupDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiImportV2Database = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReconcileDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTestEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTestDBConnection = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTestLog4net = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiResetConfigDefaults = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripContainer2 = New System.Windows.Forms.ToolStripContainer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsslDbServer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tc1 = New System.Windows.Forms.TabControl()
        Me.tcPageConfig = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btnCfgDiscard = New System.Windows.Forms.Button()
        Me.btnCfgSave = New System.Windows.Forms.Button()
        Me.ToolStripContainer3 = New System.Windows.Forms.ToolStripContainer()
        Me.dgvConfig = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DefaultValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Required = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsConfig = New System.Windows.Forms.BindingSource(Me.components)
        Me.bnConfig = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem1 = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem1 = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem1 = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem1 = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem1 = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem1 = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tcPageDomains = New System.Windows.Forms.TabPage()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.btnAddDom = New System.Windows.Forms.Button()
        Me.btnDomDiscard = New System.Windows.Forms.Button()
        Me.btnDomSave = New System.Windows.Forms.Button()
        Me.ToolStripContainer4 = New System.Windows.Forms.ToolStripContainer()
        Me.dgvDoms = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsDomain = New System.Windows.Forms.BindingSource(Me.components)
        Me.bnDomain = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tcPageAlias = New System.Windows.Forms.TabPage()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.btnAddDA = New System.Windows.Forms.Button()
        Me.ToolStripContainer5 = New System.Windows.Forms.ToolStripContainer()
        Me.dgvDomAlias = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DisplayOrder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsDomAlias = New System.Windows.Forms.BindingSource(Me.components)
        Me.bnDomAliases = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox3 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tcPageCQs = New System.Windows.Forms.TabPage()
        Me.tcPageCustom = New System.Windows.Forms.TabPage()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.tbLastCFUser = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbLastSFUser = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbLastCF = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbLastSF = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.tbSecuredFolder = New System.Windows.Forms.TextBox()
        Me.btnLocFiles = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tcPageLic = New System.Windows.Forms.TabPage()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCurLic = New System.Windows.Forms.Label()
        Me.btnLicSave = New System.Windows.Forms.Button()
        Me.lblCurValid = New System.Windows.Forms.Label()
        Me.lblCurSupport = New System.Windows.Forms.Label()
        Me.lblCurTrial = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNewValid = New System.Windows.Forms.Label()
        Me.lblNewSupport = New System.Windows.Forms.Label()
        Me.lblNewTrial = New System.Windows.Forms.Label()
        Me.btnLicLoad = New System.Windows.Forms.Button()
        Me.btnLicCommit = New System.Windows.Forms.Button()
        Me.lblNewLic = New System.Windows.Forms.Label()
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
        Me.gbCurLic = New System.Windows.Forms.GroupBox()
        Me.tbCurLic = New System.Windows.Forms.TextBox()
        Me.gbNewLic = New System.Windows.Forms.GroupBox()
        Me.tbNewLic = New System.Windows.Forms.TextBox()
        Me.tcUsers = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.gbUserInfo = New System.Windows.Forms.GroupBox()
        Me.gbDBInfo = New System.Windows.Forms.GroupBox()
        Me.btnDelUserSQs = New System.Windows.Forms.Button()
        Me.btnDelUser = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnClrLOSetup = New System.Windows.Forms.Button()
        Me.tbSQCnt = New System.Windows.Forms.TextBox()
        Me.btnClrLOReset = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbLOReset = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbLOSetup = New System.Windows.Forms.TextBox()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.tbUserID = New System.Windows.Forms.TextBox()
        Me.ckbUserDisabled = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbEmailMain = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbEmailAddl = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbModified = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbCreated = New System.Windows.Forms.TextBox()
        Me.gbWindowsInfo = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.tbWinDisabled = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tbWinExists = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tbWinCreated = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tbWinEmail = New System.Windows.Forms.TextBox()
        Me.gbEM = New System.Windows.Forms.GroupBox()
        Me.ckbEMDisabled = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ckbEMEnabled = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CkbEMDelQs = New System.Windows.Forms.CheckBox()
        Me.tbEMDelQFN = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tbEMDelQsSubj = New System.Windows.Forms.TextBox()
        Me.cmsUsers = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiEMSubjDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.ckbEMRemove = New System.Windows.Forms.CheckBox()
        Me.tbEMRemFN = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tbEMRemoveSubj = New System.Windows.Forms.TextBox()
        Me.gbActivity = New System.Windows.Forms.GroupBox()
        Me.btnDisplay = New System.Windows.Forms.Button()
        Me.tbUACount = New System.Windows.Forms.TextBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.gbSelection = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblDomain = New System.Windows.Forms.Label()
        Me.cbDomain = New System.Windows.Forms.ComboBox()
        Me.bsDomVal = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.tbUsername = New System.Windows.Forms.TextBox()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ofdCustomFile = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmsDomain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiDomEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDomTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.bsFSpec = New System.Windows.Forms.BindingSource(Me.components)
        Me.fbdWebDir = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmsConfigDefault = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiApplyDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventLog1 = New System.Diagnostics.EventLog()
        Me.cmsCQ = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiCQDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofdLicLoad = New System.Windows.Forms.OpenFileDialog()
        Me.sfdLic = New System.Windows.Forms.SaveFileDialog()
        Me.ofdEMRemove = New System.Windows.Forms.OpenFileDialog()
        Me.ofdEMDelQs = New System.Windows.Forms.OpenFileDialog()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn44 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cfdMPHdrImg0 = New SSPRMaint.CustomFileDisplay()
        Me.CustomFileDisplay1 = New SSPRMaint.CustomFileDisplay()
        Me.cfdLogin = New SSPRMaint.CustomFileDisplay()
        Me.cfdNotEnrolled = New SSPRMaint.CustomFileDisplay()
        Me.cfdSetup = New SSPRMaint.CustomFileDisplay()
        Me.cfdReset = New SSPRMaint.CustomFileDisplay()
        Me.cfdTooFewQ = New SSPRMaint.CustomFileDisplay()
        Me.cfdEnroll = New SSPRMaint.CustomFileDisplay()
        Me.ModDisab = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DomainName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Server = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Port = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextOptions = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        CType(Me.dgvCQs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCQs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bnCQs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bnCQs.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStripContainer2.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer2.ContentPanel.SuspendLayout()
        Me.ToolStripContainer2.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.tc1.SuspendLayout()
        Me.tcPageConfig.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.ToolStripContainer3.ContentPanel.SuspendLayout()
        Me.ToolStripContainer3.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer3.SuspendLayout()
        CType(Me.dgvConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bnConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bnConfig.SuspendLayout()
        Me.tcPageDomains.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.ToolStripContainer4.ContentPanel.SuspendLayout()
        Me.ToolStripContainer4.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer4.SuspendLayout()
        CType(Me.dgvDoms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDomain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bnDomain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bnDomain.SuspendLayout()
        Me.tcPageAlias.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.ToolStripContainer5.ContentPanel.SuspendLayout()
        Me.ToolStripContainer5.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer5.SuspendLayout()
        CType(Me.dgvDomAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDomAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bnDomAliases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bnDomAliases.SuspendLayout()
        Me.tcPageCQs.SuspendLayout()
        Me.tcPageCustom.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tcPageLic.SuspendLayout()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer8.Panel1.SuspendLayout()
        Me.SplitContainer8.Panel2.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.gbCurLic.SuspendLayout()
        Me.gbNewLic.SuspendLayout()
        Me.tcUsers.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gbUserInfo.SuspendLayout()
        Me.gbDBInfo.SuspendLayout()
        Me.gbWindowsInfo.SuspendLayout()
        Me.gbEM.SuspendLayout()
        Me.cmsUsers.SuspendLayout()
        Me.gbActivity.SuspendLayout()
        Me.gbSelection.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.bsDomVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsDomain.SuspendLayout()
        CType(Me.bsFSpec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsConfigDefault.SuspendLayout()
        CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsCQ.SuspendLayout()
        Me.SuspendLayout()
        'SplitContainer1
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer1.Panel1
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnUpdaeUC)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnCQsAdd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnCQsDiscard)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnCQsSaveChanges)
        'SplitContainer1.Panel2
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStripContainer1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1026, 496)
        Me.SplitContainer1.SplitterDistance = 96
        Me.SplitContainer1.TabIndex = 0
        'btnUpdaeUC
        Me.btnUpdaeUC.AutoSize = True
        Me.btnUpdaeUC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUpdaeUC.Location = New System.Drawing.Point(233, 29)
        Me.btnUpdaeUC.Name = "btnUpdaeUC"
        Me.btnUpdaeUC.Size = New System.Drawing.Size(148, 54)
        Me.btnUpdaeUC.TabIndex = 4
        Me.btnUpdaeUC.Text = "Update Used-Counts"
        Me.ToolTip1.SetToolTip(Me.btnUpdaeUC, "Update Used-count for each question by checking actual usage")
        Me.btnUpdaeUC.UseVisualStyleBackColor = True
        'btnCQsAdd
        Me.btnCQsAdd.AutoSize = True
        Me.btnCQsAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCQsAdd.Location = New System.Drawing.Point(59, 29)
        Me.btnCQsAdd.Name = "btnCQsAdd"
        Me.btnCQsAdd.Size = New System.Drawing.Size(129, 54)
        Me.btnCQsAdd.TabIndex = 0
        Me.btnCQsAdd.Text = "Add New Question"
        Me.btnCQsAdd.UseVisualStyleBackColor = True
        'btnCQsDiscard
        Me.btnCQsDiscard.AutoSize = True
        Me.btnCQsDiscard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCQsDiscard.Location = New System.Drawing.Point(566, 29)
        Me.btnCQsDiscard.Name = "btnCQsDiscard"
        Me.btnCQsDiscard.Size = New System.Drawing.Size(148, 54)
        Me.btnCQsDiscard.TabIndex = 2
        Me.btnCQsDiscard.Text = "Discard Unsaved Changes"
        Me.btnCQsDiscard.UseVisualStyleBackColor = True
        'btnCQsSaveChanges
        Me.btnCQsSaveChanges.Location = New System.Drawing.Point(773, 29)
        Me.btnCQsSaveChanges.Name = "btnCQsSaveChanges"
        Me.btnCQsSaveChanges.Size = New System.Drawing.Size(194, 54)
        Me.btnCQsSaveChanges.TabIndex = 3
        Me.btnCQsSaveChanges.Text = "Save Canned-Qs Changes to DB"
        Me.btnCQsSaveChanges.UseVisualStyleBackColor = True
        'ToolStripContainer1
        'ToolStripContainer1.ContentPanel
        Me.ToolStripContainer1.ContentPanel.AutoScroll = True
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.dgvCQs)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1022, 367)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1022, 392)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        'ToolStripContainer1.TopToolStripPanel
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.bnCQs)
        'dgvCQs
        Me.dgvCQs.AllowUserToAddRows = False
        Me.dgvCQs.AllowUserToDeleteRows = False
        Me.dgvCQs.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvCQs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCQs.AutoGenerateColumns = False
        Me.dgvCQs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCQs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn31, Me.DataGridViewCheckBoxColumn5, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn29, Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn24, Me.DeleteTime})
        Me.dgvCQs.DataSource = Me.bsCQs
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Info
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCQs.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvCQs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCQs.Location = New System.Drawing.Point(0, 0)
        Me.dgvCQs.Name = "dgvCQs"
        Me.dgvCQs.RowHeadersVisible = False
        Me.dgvCQs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvCQs.Size = New System.Drawing.Size(1022, 367)
        Me.dgvCQs.TabIndex = 4
        'DataGridViewTextBoxColumn31
        Me.DataGridViewTextBoxColumn31.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn31.DataPropertyName = "ModUsed"
        Me.DataGridViewTextBoxColumn31.HeaderText = "Mod used"
        Me.DataGridViewTextBoxColumn31.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        Me.DataGridViewTextBoxColumn31.ReadOnly = True
        Me.DataGridViewTextBoxColumn31.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn31.ToolTipText = "When Used was last modified"
        Me.DataGridViewTextBoxColumn31.Width = 79
        'DataGridViewCheckBoxColumn5
        Me.DataGridViewCheckBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn5.DataPropertyName = "Idisabled"
        Me.DataGridViewCheckBoxColumn5.HeaderText = "Disabled"
        Me.DataGridViewCheckBoxColumn5.Name = "DataGridViewCheckBoxColumn5"
        Me.DataGridViewCheckBoxColumn5.ToolTipText = "Disabled"
        Me.DataGridViewCheckBoxColumn5.Width = 54
        'DataGridViewTextBoxColumn25
        Me.DataGridViewTextBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn25.DataPropertyName = "IdisplayOrder"
        Me.DataGridViewTextBoxColumn25.HeaderText = "Display order"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ToolTipText = "Display order"
        Me.DataGridViewTextBoxColumn25.Width = 93
        'DataGridViewTextBoxColumn32
        Me.DataGridViewTextBoxColumn32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn32.DataPropertyName = "CreateTime"
        Me.DataGridViewTextBoxColumn32.HeaderText = "Create time"
        Me.DataGridViewTextBoxColumn32.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.ReadOnly = True
        Me.DataGridViewTextBoxColumn32.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn32.ToolTipText = "Creation time"
        Me.DataGridViewTextBoxColumn32.Width = 85
        'DataGridViewTextBoxColumn26
        Me.DataGridViewTextBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn26.DataPropertyName = "Question"
        Me.DataGridViewTextBoxColumn26.HeaderText = "Question"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ToolTipText = "Question"
        Me.DataGridViewTextBoxColumn26.Width = 74
        'DataGridViewTextBoxColumn27
        Me.DataGridViewTextBoxColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn27.DataPropertyName = "UsedCount"
        Me.DataGridViewTextBoxColumn27.HeaderText = "Used-Count"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.ReadOnly = True
        Me.DataGridViewTextBoxColumn27.ToolTipText = "# of times used"
        Me.DataGridViewTextBoxColumn27.Width = 88
        'DataGridViewTextBoxColumn28
        Me.DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "ModQuest"
        Me.DataGridViewTextBoxColumn28.HeaderText = "Mod quest"
        Me.DataGridViewTextBoxColumn28.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.ReadOnly = True
        Me.DataGridViewTextBoxColumn28.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn28.ToolTipText = "When question was last modified"
        Me.DataGridViewTextBoxColumn28.Width = 82
        'DataGridViewTextBoxColumn29
        Me.DataGridViewTextBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn29.DataPropertyName = "ModDisab"
        Me.DataGridViewTextBoxColumn29.HeaderText = "Mod disab"
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.ReadOnly = True
        Me.DataGridViewTextBoxColumn29.ToolTipText = "When Disabled was last modified"
        Me.DataGridViewTextBoxColumn29.Width = 81
        'DataGridViewTextBoxColumn30
        Me.DataGridViewTextBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn30.DataPropertyName = "ModDispOrd"
        Me.DataGridViewTextBoxColumn30.HeaderText = "Mod disp order"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.ReadOnly = True
        Me.DataGridViewTextBoxColumn30.ToolTipText = "When Display Order was last modified"
        Me.DataGridViewTextBoxColumn30.Width = 102
        'DataGridViewTextBoxColumn24
        Me.DataGridViewTextBoxColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn24.DataPropertyName = "Iid"
        Me.DataGridViewTextBoxColumn24.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn24.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn24.ToolTipText = "Question ID"
        Me.DataGridViewTextBoxColumn24.Visible = False
        'DeleteTime
        Me.DeleteTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DeleteTime.DataPropertyName = "DeleteTime"
        Me.DeleteTime.HeaderText = "DeleteTime"
        Me.DeleteTime.Name = "DeleteTime"
        Me.DeleteTime.ReadOnly = True
        Me.DeleteTime.Width = 86
        'bsCQs
        Me.bsCQs.DataSource = GetType(SSPRMaint.CannedQuestion)
        Me.bsCQs.Sort = ""
        'bnCQs
        Me.bnCQs.AddNewItem = Nothing
        Me.bnCQs.BindingSource = Me.bsCQs
        Me.bnCQs.CountItem = Me.BindingNavigatorCountItem
        Me.bnCQs.DeleteItem = Nothing
        Me.bnCQs.Dock = System.Windows.Forms.DockStyle.None
        Me.bnCQs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2})
        Me.bnCQs.Location = New System.Drawing.Point(3, 0)
        Me.bnCQs.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.bnCQs.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.bnCQs.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.bnCQs.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.bnCQs.Name = "bnCQs"
        Me.bnCQs.PositionItem = Me.BindingNavigatorPositionItem
        Me.bnCQs.Size = New System.Drawing.Size(209, 25)
        Me.bnCQs.TabIndex = 1
        Me.bnCQs.TabStop = True
        Me.bnCQs.Text = "BindingNavigator1"
        'BindingNavigatorCountItem
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
        'BindingNavigatorMoveFirstItem
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        'BindingNavigatorMovePreviousItem
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        'BindingNavigatorSeparator
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        'BindingNavigatorPositionItem
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 23)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Current position"
        'BindingNavigatorSeparator1
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        'BindingNavigatorMoveNextItem
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        'BindingNavigatorMoveLastItem
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        'BindingNavigatorSeparator2
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        'Disabled
        Me.Disabled.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Disabled.DataPropertyName = "Idisabled"
        Me.Disabled.HeaderText = "Disabled"
        Me.Disabled.Name = "Disabled"
        Me.Disabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        'MenuStrip1
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1040, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.TabStop = True
        Me.MenuStrip1.Text = "MenuStrip1"
        'FileToolStripMenuItem
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.toolStripSeparator1, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.toolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        'NewToolStripMenuItem
        Me.NewToolStripMenuItem.Enabled = False
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        'OpenToolStripMenuItem
        Me.OpenToolStripMenuItem.Enabled = False
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        'toolStripSeparator
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(143, 6)
        'SaveToolStripMenuItem
        Me.SaveToolStripMenuItem.Enabled = False
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        'SaveAsToolStripMenuItem
        Me.SaveAsToolStripMenuItem.Enabled = False
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        'toolStripSeparator1
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(143, 6)
        'PrintToolStripMenuItem
        Me.PrintToolStripMenuItem.Enabled = False
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        'PrintPreviewToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem.Enabled = False
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        'toolStripSeparator2
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(143, 6)
        'ExitToolStripMenuItem
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        'EditToolStripMenuItem
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.toolStripSeparator3, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.toolStripSeparator4, Me.SelectAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        'UndoToolStripMenuItem
        Me.UndoToolStripMenuItem.Enabled = False
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.UndoToolStripMenuItem.Text = "&Undo"
        'RedoToolStripMenuItem
        Me.RedoToolStripMenuItem.Enabled = False
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.RedoToolStripMenuItem.Text = "&Redo"
        'toolStripSeparator3
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(141, 6)
        'CutToolStripMenuItem
        Me.CutToolStripMenuItem.Enabled = False
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CutToolStripMenuItem.Text = "Cu&t"
        Me.CutToolStripMenuItem.Visible = False
        'CopyToolStripMenuItem
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        'PasteToolStripMenuItem
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        'toolStripSeparator4
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(141, 6)
        'SelectAllToolStripMenuItem
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        'ToolsToolStripMenuItem
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBackupDB, Me.tsmiImportV2Database, Me.tsmiOptions, Me.tsmiReconcileDB, Me.tsmiTestEmail, Me.tsmiTestDBConnection, Me.tsmiTestLog4net})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        'tsmiBackupDB
        Me.tsmiBackupDB.Name = "tsmiBackupDB"
        Me.tsmiBackupDB.Size = New System.Drawing.Size(188, 22)
        Me.tsmiBackupDB.Text = "Backup DB"
        'tsmiImportV2Database
        Me.tsmiImportV2Database.Name = "tsmiImportV2Database"
        Me.tsmiImportV2Database.Size = New System.Drawing.Size(188, 22)
        Me.tsmiImportV2Database.Text = "Import V2 Database"
        'tsmiOptions
        Me.tsmiOptions.Enabled = False
        Me.tsmiOptions.Name = "tsmiOptions"
        Me.tsmiOptions.Size = New System.Drawing.Size(188, 22)
        Me.tsmiOptions.Text = "&Options"
        Me.tsmiOptions.Visible = False
        'tsmiReconcileDB
        Me.tsmiReconcileDB.Name = "tsmiReconcileDB"
        Me.tsmiReconcileDB.Size = New System.Drawing.Size(188, 22)
        Me.tsmiReconcileDB.Text = "Reconcile DB with AD"
        'tsmiTestEmail
        Me.tsmiTestEmail.Name = "tsmiTestEmail"
        Me.tsmiTestEmail.Size = New System.Drawing.Size(188, 22)
        Me.tsmiTestEmail.Text = "Send Test Email"
        'tsmiTestDBConnection
        Me.tsmiTestDBConnection.Name = "tsmiTestDBConnection"
        Me.tsmiTestDBConnection.Size = New System.Drawing.Size(188, 22)
        Me.tsmiTestDBConnection.Text = "Test DB Connection"
        'tsmiTestLog4net
        Me.tsmiTestLog4net.Name = "tsmiTestLog4net"
        Me.tsmiTestLog4net.Size = New System.Drawing.Size(188, 22)
        Me.tsmiTestLog4net.Text = "Test Log4net Config"
        'HelpToolStripMenuItem
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.toolStripSeparator5, Me.tsmiResetConfigDefaults, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        'ContentsToolStripMenuItem
        Me.ContentsToolStripMenuItem.Enabled = False
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        'IndexToolStripMenuItem
        Me.IndexToolStripMenuItem.Enabled = False
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        'SearchToolStripMenuItem
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.SearchToolStripMenuItem.Text = "&Search"
        Me.SearchToolStripMenuItem.Visible = False
        'toolStripSeparator5
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(184, 6)
        'tsmiResetConfigDefaults
        Me.tsmiResetConfigDefaults.Name = "tsmiResetConfigDefaults"
        Me.tsmiResetConfigDefaults.Size = New System.Drawing.Size(187, 22)
        Me.tsmiResetConfigDefaults.Text = "Reset Config Defaults"
        Me.tsmiResetConfigDefaults.ToolTipText = "Reset Config tab values to their defaults. (Only affects Config values that have " &
            "defaults.)"
        'AboutToolStripMenuItem
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        'ToolStripContainer2
        'ToolStripContainer2.BottomToolStripPanel
        Me.ToolStripContainer2.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
        'ToolStripContainer2.ContentPanel
        Me.ToolStripContainer2.ContentPanel.AutoScroll = True
        Me.ToolStripContainer2.ContentPanel.Controls.Add(Me.tc1)
        Me.ToolStripContainer2.ContentPanel.Size = New System.Drawing.Size(1040, 528)
        Me.ToolStripContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer2.LeftToolStripPanelVisible = False
        Me.ToolStripContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer2.Name = "ToolStripContainer2"
        Me.ToolStripContainer2.RightToolStripPanelVisible = False
        Me.ToolStripContainer2.Size = New System.Drawing.Size(1040, 574)
        Me.ToolStripContainer2.TabIndex = 5
        Me.ToolStripContainer2.Text = "ToolStripContainer2"
        'ToolStripContainer2.TopToolStripPanel
        Me.ToolStripContainer2.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        'StatusStrip1
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslDbServer})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1040, 22)
        Me.StatusStrip1.TabIndex = 0
        'tsslDbServer
        Me.tsslDbServer.Name = "tsslDbServer"
        Me.tsslDbServer.Size = New System.Drawing.Size(120, 17)
        Me.tsslDbServer.Text = "DB connection: None"
        'tc1
        Me.tc1.Controls.Add(Me.tcPageConfig)
        Me.tc1.Controls.Add(Me.tcPageDomains)
        Me.tc1.Controls.Add(Me.tcPageAlias)
        Me.tc1.Controls.Add(Me.tcPageCQs)
        Me.tc1.Controls.Add(Me.tcPageCustom)
        Me.tc1.Controls.Add(Me.tcPageLic)
        Me.tc1.Controls.Add(Me.tcUsers)
        Me.tc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc1.Location = New System.Drawing.Point(0, 0)
        Me.tc1.Name = "tc1"
        Me.tc1.SelectedIndex = 0
        Me.tc1.Size = New System.Drawing.Size(1040, 528)
        Me.tc1.TabIndex = 5
        'tcPageConfig
        Me.tcPageConfig.Controls.Add(Me.SplitContainer2)
        Me.tcPageConfig.Location = New System.Drawing.Point(4, 22)
        Me.tcPageConfig.Name = "tcPageConfig"
        Me.tcPageConfig.Padding = New System.Windows.Forms.Padding(3)
        Me.tcPageConfig.Size = New System.Drawing.Size(1032, 502)
        Me.tcPageConfig.TabIndex = 0
        Me.tcPageConfig.Text = "Config"
        Me.tcPageConfig.ToolTipText = "Configuration"
        Me.tcPageConfig.UseVisualStyleBackColor = True
        'SplitContainer2
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer2.Panel1
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnCfgDiscard)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnCfgSave)
        'SplitContainer2.Panel2
        Me.SplitContainer2.Panel2.Controls.Add(Me.ToolStripContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(1026, 496)
        Me.SplitContainer2.SplitterDistance = 66
        Me.SplitContainer2.TabIndex = 0
        'btnCfgDiscard
        Me.btnCfgDiscard.AutoSize = True
        Me.btnCfgDiscard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCfgDiscard.Location = New System.Drawing.Point(473, 11)
        Me.btnCfgDiscard.Name = "btnCfgDiscard"
        Me.btnCfgDiscard.Size = New System.Drawing.Size(148, 54)
        Me.btnCfgDiscard.TabIndex = 4
        Me.btnCfgDiscard.Text = "Discard Unsaved Changes"
        Me.btnCfgDiscard.UseVisualStyleBackColor = True
        'btnCfgSave
        Me.btnCfgSave.Location = New System.Drawing.Point(680, 11)
        Me.btnCfgSave.Name = "btnCfgSave"
        Me.btnCfgSave.Size = New System.Drawing.Size(194, 54)
        Me.btnCfgSave.TabIndex = 5
        Me.btnCfgSave.Text = "Save Config-Tab Changes to DB"
        Me.btnCfgSave.UseVisualStyleBackColor = True
        'ToolStripContainer3
        'ToolStripContainer3.ContentPanel
        Me.ToolStripContainer3.ContentPanel.Controls.Add(Me.dgvConfig)
        Me.ToolStripContainer3.ContentPanel.Size = New System.Drawing.Size(1026, 401)
        Me.ToolStripContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer3.Name = "ToolStripContainer3"
        Me.ToolStripContainer3.Size = New System.Drawing.Size(1026, 426)
        Me.ToolStripContainer3.TabIndex = 0
        Me.ToolStripContainer3.Text = "ToolStripContainer3"
        'ToolStripContainer3.TopToolStripPanel
        Me.ToolStripContainer3.TopToolStripPanel.Controls.Add(Me.bnConfig)
        'dgvConfig
        Me.dgvConfig.AllowUserToAddRows = False
        Me.dgvConfig.AllowUserToDeleteRows = False
        Me.dgvConfig.AllowUserToOrderColumns = True
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.dgvConfig.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvConfig.AutoGenerateColumns = False
        Me.dgvConfig.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConfig.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn10, Me.Value, Me.DefaultValue, Me.Required, Me.DataGridViewTextBoxColumn11})
        Me.dgvConfig.DataSource = Me.bsConfig
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(223, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvConfig.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvConfig.Location = New System.Drawing.Point(0, 0)
        Me.dgvConfig.Name = "dgvConfig"
        Me.dgvConfig.RowHeadersVisible = False
        Me.dgvConfig.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvConfig.Size = New System.Drawing.Size(1026, 401)
        Me.dgvConfig.TabIndex = 0
        'DataGridViewCheckBoxColumn2
        Me.DataGridViewCheckBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn2.DataPropertyName = "Idisabled"
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Disabled"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.ReadOnly = True
        Me.DataGridViewCheckBoxColumn2.Visible = False
        'DataGridViewTextBoxColumn4
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Iid"
        Me.DataGridViewTextBoxColumn4.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 43
        'DataGridViewTextBoxColumn9
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "IdisplayOrder"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Display order"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 93
        'DataGridViewTextBoxColumn5
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Setting"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Setting"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 65
        'DataGridViewTextBoxColumn8
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "Description"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 85
        'DataGridViewTextBoxColumn6
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DType"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Data type"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 78
        'DataGridViewTextBoxColumn10
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "ModifyTime"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Modify time"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 85
        'Value
        Me.Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Value.DataPropertyName = "StrValue"
        Me.Value.HeaderText = "Value"
        Me.Value.Name = "Value"
        Me.Value.Width = 59
        'DefaultValue
        Me.DefaultValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DefaultValue.DataPropertyName = "DefaultValue"
        Me.DefaultValue.HeaderText = "Default value"
        Me.DefaultValue.Name = "DefaultValue"
        Me.DefaultValue.ReadOnly = True
        Me.DefaultValue.Width = 95
        'Required
        Me.Required.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Required.DataPropertyName = "Required"
        Me.Required.HeaderText = "Required"
        Me.Required.MinimumWidth = 20
        Me.Required.Name = "Required"
        Me.Required.ReadOnly = True
        Me.Required.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Required.Width = 75
        'DataGridViewTextBoxColumn11
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "CreateTime"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Create time"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 85
        'bsConfig
        Me.bsConfig.AllowNew = False
        Me.bsConfig.DataSource = GetType(SSPRMaint.Config)
        'bnConfig
        Me.bnConfig.AddNewItem = Nothing
        Me.bnConfig.BindingSource = Me.bsConfig
        Me.bnConfig.CountItem = Me.BindingNavigatorCountItem1
        Me.bnConfig.DeleteItem = Nothing
        Me.bnConfig.Dock = System.Windows.Forms.DockStyle.None
        Me.bnConfig.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem1, Me.BindingNavigatorMovePreviousItem1, Me.BindingNavigatorSeparator3, Me.BindingNavigatorPositionItem1, Me.BindingNavigatorCountItem1, Me.BindingNavigatorSeparator4, Me.BindingNavigatorMoveNextItem1, Me.BindingNavigatorMoveLastItem1, Me.BindingNavigatorSeparator5})
        Me.bnConfig.Location = New System.Drawing.Point(3, 0)
        Me.bnConfig.MoveFirstItem = Me.BindingNavigatorMoveFirstItem1
        Me.bnConfig.MoveLastItem = Me.BindingNavigatorMoveLastItem1
        Me.bnConfig.MoveNextItem = Me.BindingNavigatorMoveNextItem1
        Me.bnConfig.MovePreviousItem = Me.BindingNavigatorMovePreviousItem1
        Me.bnConfig.Name = "bnConfig"
        Me.bnConfig.PositionItem = Me.BindingNavigatorPositionItem1
        Me.bnConfig.Size = New System.Drawing.Size(209, 25)
        Me.bnConfig.TabIndex = 0
        'BindingNavigatorCountItem1
        Me.BindingNavigatorCountItem1.Name = "BindingNavigatorCountItem1"
        Me.BindingNavigatorCountItem1.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem1.Text = "of {0}"
        Me.BindingNavigatorCountItem1.ToolTipText = "Total number of items"
        'BindingNavigatorMoveFirstItem1
        Me.BindingNavigatorMoveFirstItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem1.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem1.Name = "BindingNavigatorMoveFirstItem1"
        Me.BindingNavigatorMoveFirstItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem1.Text = "Move first"
        'BindingNavigatorMovePreviousItem1
        Me.BindingNavigatorMovePreviousItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem1.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem1.Name = "BindingNavigatorMovePreviousItem1"
        Me.BindingNavigatorMovePreviousItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem1.Text = "Move previous"
        'BindingNavigatorSeparator3
        Me.BindingNavigatorSeparator3.Name = "BindingNavigatorSeparator3"
        Me.BindingNavigatorSeparator3.Size = New System.Drawing.Size(6, 25)
        'BindingNavigatorPositionItem1
        Me.BindingNavigatorPositionItem1.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem1.AutoSize = False
        Me.BindingNavigatorPositionItem1.Name = "BindingNavigatorPositionItem1"
        Me.BindingNavigatorPositionItem1.Size = New System.Drawing.Size(50, 23)
        Me.BindingNavigatorPositionItem1.Text = "0"
        Me.BindingNavigatorPositionItem1.ToolTipText = "Current position"
        'BindingNavigatorSeparator4
        Me.BindingNavigatorSeparator4.Name = "BindingNavigatorSeparator4"
        Me.BindingNavigatorSeparator4.Size = New System.Drawing.Size(6, 25)
        'BindingNavigatorMoveNextItem1
        Me.BindingNavigatorMoveNextItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem1.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem1.Name = "BindingNavigatorMoveNextItem1"
        Me.BindingNavigatorMoveNextItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem1.Text = "Move next"
        'BindingNavigatorMoveLastItem1
        Me.BindingNavigatorMoveLastItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem1.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem1.Name = "BindingNavigatorMoveLastItem1"
        Me.BindingNavigatorMoveLastItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem1.Text = "Move last"
        'BindingNavigatorSeparator5
        Me.BindingNavigatorSeparator5.Name = "BindingNavigatorSeparator5"
        Me.BindingNavigatorSeparator5.Size = New System.Drawing.Size(6, 25)
        'tcPageDomains
        Me.tcPageDomains.Controls.Add(Me.SplitContainer3)
        Me.tcPageDomains.Location = New System.Drawing.Point(4, 22)
        Me.tcPageDomains.Name = "tcPageDomains"
        Me.tcPageDomains.Padding = New System.Windows.Forms.Padding(3)
        Me.tcPageDomains.Size = New System.Drawing.Size(1032, 502)
        Me.tcPageDomains.TabIndex = 2
        Me.tcPageDomains.Text = "Domains"
        Me.tcPageDomains.ToolTipText = "Domain configuration"
        Me.tcPageDomains.UseVisualStyleBackColor = True
        'SplitContainer3
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer3.Panel1
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnAddDom)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnDomDiscard)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnDomSave)
        'SplitContainer3.Panel2
        Me.SplitContainer3.Panel2.AutoScroll = True
        Me.SplitContainer3.Panel2.Controls.Add(Me.ToolStripContainer4)
        Me.SplitContainer3.Size = New System.Drawing.Size(1026, 496)
        Me.SplitContainer3.SplitterDistance = 96
        Me.SplitContainer3.TabIndex = 0
        'btnAddDom
        Me.btnAddDom.AutoSize = True
        Me.btnAddDom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddDom.Location = New System.Drawing.Point(59, 29)
        Me.btnAddDom.Name = "btnAddDom"
        Me.btnAddDom.Size = New System.Drawing.Size(129, 54)
        Me.btnAddDom.TabIndex = 0
        Me.btnAddDom.Text = "Add New Domain"
        Me.btnAddDom.UseVisualStyleBackColor = True
        'btnDomDiscard
        Me.btnDomDiscard.AutoSize = True
        Me.btnDomDiscard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDomDiscard.Location = New System.Drawing.Point(566, 29)
        Me.btnDomDiscard.Name = "btnDomDiscard"
        Me.btnDomDiscard.Size = New System.Drawing.Size(148, 54)
        Me.btnDomDiscard.TabIndex = 2
        Me.btnDomDiscard.Text = "Discard Unsaved Changes"
        Me.btnDomDiscard.UseVisualStyleBackColor = True
        'btnDomSave
        Me.btnDomSave.Location = New System.Drawing.Point(773, 29)
        Me.btnDomSave.Name = "btnDomSave"
        Me.btnDomSave.Size = New System.Drawing.Size(194, 54)
        Me.btnDomSave.TabIndex = 3
        Me.btnDomSave.Text = "Save Domains-Tab Changes to DB"
        Me.btnDomSave.UseVisualStyleBackColor = True
        'ToolStripContainer4
        'ToolStripContainer4.ContentPanel
        Me.ToolStripContainer4.ContentPanel.AutoScroll = True
        Me.ToolStripContainer4.ContentPanel.Controls.Add(Me.dgvDoms)
        Me.ToolStripContainer4.ContentPanel.Size = New System.Drawing.Size(1022, 367)
        Me.ToolStripContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer4.Name = "ToolStripContainer4"
        Me.ToolStripContainer4.Size = New System.Drawing.Size(1022, 392)
        Me.ToolStripContainer4.TabIndex = 0
        Me.ToolStripContainer4.Text = "ToolStripContainer4"
        'ToolStripContainer4.TopToolStripPanel
        Me.ToolStripContainer4.TopToolStripPanel.Controls.Add(Me.bnDomain)
        'dgvDoms
        Me.dgvDoms.AllowUserToAddRows = False
        Me.dgvDoms.AllowUserToDeleteRows = False
        Me.dgvDoms.AllowUserToOrderColumns = True
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvDoms.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDoms.AutoGenerateColumns = False
        Me.dgvDoms.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDoms.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn12, Me.DataGridViewCheckBoxColumn4, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23})
        Me.dgvDoms.DataSource = Me.bsDomain
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(187, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDoms.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvDoms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDoms.Location = New System.Drawing.Point(0, 0)
        Me.dgvDoms.Name = "dgvDoms"
        Me.dgvDoms.RowHeadersVisible = False
        Me.dgvDoms.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvDoms.Size = New System.Drawing.Size(1022, 367)
        Me.dgvDoms.TabIndex = 4
        'DataGridViewTextBoxColumn12
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "Iid"
        Me.DataGridViewTextBoxColumn12.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.ToolTipText = "Domain ID"
        Me.DataGridViewTextBoxColumn12.Width = 43
        'DataGridViewCheckBoxColumn4
        Me.DataGridViewCheckBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewCheckBoxColumn4.DataPropertyName = "Idisabled"
        Me.DataGridViewCheckBoxColumn4.HeaderText = "Disabled"
        Me.DataGridViewCheckBoxColumn4.MinimumWidth = 20
        Me.DataGridViewCheckBoxColumn4.Name = "DataGridViewCheckBoxColumn4"
        Me.DataGridViewCheckBoxColumn4.ToolTipText = "Disabled"
        Me.DataGridViewCheckBoxColumn4.Width = 54
        'DataGridViewTextBoxColumn13
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "IdisplayOrder"
        Me.DataGridViewTextBoxColumn13.HeaderText = "Display order"
        Me.DataGridViewTextBoxColumn13.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ToolTipText = "Display order"
        Me.DataGridViewTextBoxColumn13.Width = 86
        'DataGridViewTextBoxColumn14
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "ContextType"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Context type"
        Me.DataGridViewTextBoxColumn14.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.ToolTipText = "Context type"
        Me.DataGridViewTextBoxColumn14.Width = 84
        'DataGridViewTextBoxColumn15
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "Server"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Server"
        Me.DataGridViewTextBoxColumn15.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.ToolTipText = "Server"
        Me.DataGridViewTextBoxColumn15.Width = 63
        'DataGridViewTextBoxColumn16
        Me.DataGridViewTextBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "Port"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Port"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Width = 51
        'DataGridViewTextBoxColumn17
        Me.DataGridViewTextBoxColumn17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "ContainerDN"
        Me.DataGridViewTextBoxColumn17.HeaderText = "ContainerDN"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.ToolTipText = "Container Distinguished Name"
        Me.DataGridViewTextBoxColumn17.Width = 93
        'DataGridViewTextBoxColumn18
        Me.DataGridViewTextBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "ContextOptions"
        Me.DataGridViewTextBoxColumn18.HeaderText = "Context options"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Width = 96
        'DataGridViewTextBoxColumn19
        Me.DataGridViewTextBoxColumn19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "Username"
        Me.DataGridViewTextBoxColumn19.HeaderText = "Username"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Width = 80
        'DataGridViewTextBoxColumn20
        Me.DataGridViewTextBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "Password"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Password"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Width = 78
        'DataGridViewTextBoxColumn21
        Me.DataGridViewTextBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "DomainName"
        Me.DataGridViewTextBoxColumn21.HeaderText = "Domain name"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Width = 89
        'DataGridViewTextBoxColumn22
        Me.DataGridViewTextBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn22.DataPropertyName = "ModifyTime"
        Me.DataGridViewTextBoxColumn22.HeaderText = "Modify time"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.Width = 78
        'DataGridViewTextBoxColumn23
        Me.DataGridViewTextBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "CreateTime"
        Me.DataGridViewTextBoxColumn23.HeaderText = "Create time"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Width = 78
        'bsDomain
        Me.bsDomain.AllowNew = False
        Me.bsDomain.DataSource = GetType(SSPRMaint.Domain)
        'bnDomain
        Me.bnDomain.AddNewItem = Nothing
        Me.bnDomain.BindingSource = Me.bsDomain
        Me.bnDomain.CountItem = Me.ToolStripLabel1
        Me.bnDomain.DeleteItem = Nothing
        Me.bnDomain.Dock = System.Windows.Forms.DockStyle.None
        Me.bnDomain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator6, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator7, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator8})
        Me.bnDomain.Location = New System.Drawing.Point(3, 0)
        Me.bnDomain.MoveFirstItem = Me.ToolStripButton1
        Me.bnDomain.MoveLastItem = Me.ToolStripButton4
        Me.bnDomain.MoveNextItem = Me.ToolStripButton3
        Me.bnDomain.MovePreviousItem = Me.ToolStripButton2
        Me.bnDomain.Name = "bnDomain"
        Me.bnDomain.PositionItem = Me.ToolStripTextBox1
        Me.bnDomain.Size = New System.Drawing.Size(209, 25)
        Me.bnDomain.TabIndex = 1
        Me.bnDomain.TabStop = True
        Me.bnDomain.Text = "BindingNavigator1"
        'ToolStripLabel1
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "of {0}"
        Me.ToolStripLabel1.ToolTipText = "Total number of items"
        'ToolStripButton1
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Move first"
        'ToolStripButton2
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Move previous"
        'ToolStripSeparator6
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        'ToolStripTextBox1
        Me.ToolStripTextBox1.AccessibleName = "Position"
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(50, 23)
        Me.ToolStripTextBox1.Text = "0"
        Me.ToolStripTextBox1.ToolTipText = "Current position"
        'ToolStripSeparator7
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        'ToolStripButton3
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Move next"
        'ToolStripButton4
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Move last"
        'ToolStripSeparator8
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        'tcPageAlias
        Me.tcPageAlias.Controls.Add(Me.SplitContainer4)
        Me.tcPageAlias.Location = New System.Drawing.Point(4, 22)
        Me.tcPageAlias.Name = "tcPageAlias"
        Me.tcPageAlias.Padding = New System.Windows.Forms.Padding(3)
        Me.tcPageAlias.Size = New System.Drawing.Size(1032, 502)
        Me.tcPageAlias.TabIndex = 3
        Me.tcPageAlias.Text = "Domain Aliases"
        Me.tcPageAlias.ToolTipText = "Domain aliases"
        Me.tcPageAlias.UseVisualStyleBackColor = True
        'SplitContainer4
        Me.SplitContainer4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.IsSplitterFixed = True
        Me.SplitContainer4.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer4.Panel1
        Me.SplitContainer4.Panel1.Controls.Add(Me.btnAddDA)
        'SplitContainer4.Panel2
        Me.SplitContainer4.Panel2.AutoScroll = True
        Me.SplitContainer4.Panel2.Controls.Add(Me.ToolStripContainer5)
        Me.SplitContainer4.Size = New System.Drawing.Size(1026, 496)
        Me.SplitContainer4.SplitterDistance = 96
        Me.SplitContainer4.TabIndex = 0
        'btnAddDA
        Me.btnAddDA.AutoSize = True
        Me.btnAddDA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddDA.Location = New System.Drawing.Point(59, 29)
        Me.btnAddDA.Name = "btnAddDA"
        Me.btnAddDA.Size = New System.Drawing.Size(129, 54)
        Me.btnAddDA.TabIndex = 0
        Me.btnAddDA.Text = "Add New Domain Alias"
        Me.btnAddDA.UseVisualStyleBackColor = True
        'ToolStripContainer5
        'ToolStripContainer5.ContentPanel
        Me.ToolStripContainer5.ContentPanel.AutoScroll = True
        Me.ToolStripContainer5.ContentPanel.Controls.Add(Me.dgvDomAlias)
        Me.ToolStripContainer5.ContentPanel.Size = New System.Drawing.Size(1022, 367)
        Me.ToolStripContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer5.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer5.Name = "ToolStripContainer5"
        Me.ToolStripContainer5.Size = New System.Drawing.Size(1022, 392)
        Me.ToolStripContainer5.TabIndex = 0
        Me.ToolStripContainer5.Text = "ToolStripContainer5"
        'ToolStripContainer5.TopToolStripPanel
        Me.ToolStripContainer5.TopToolStripPanel.Controls.Add(Me.bnDomAliases)
        'dgvDomAlias
        Me.dgvDomAlias.AllowUserToAddRows = False
        Me.dgvDomAlias.AllowUserToDeleteRows = False
        Me.dgvDomAlias.AllowUserToOrderColumns = True
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvDomAlias.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvDomAlias.AutoGenerateColumns = False
        Me.dgvDomAlias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDomAlias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn3, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn33, Me.DisplayOrder, Me.DataGridViewTextBoxColumn34, Me.DataGridViewTextBoxColumn35, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn36})
        Me.dgvDomAlias.DataSource = Me.bsDomAlias
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Info
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDomAlias.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvDomAlias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDomAlias.Location = New System.Drawing.Point(0, 0)
        Me.dgvDomAlias.Name = "dgvDomAlias"
        Me.dgvDomAlias.RowHeadersVisible = False
        Me.dgvDomAlias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvDomAlias.Size = New System.Drawing.Size(1022, 367)
        Me.dgvDomAlias.TabIndex = 4
        'DataGridViewCheckBoxColumn3
        Me.DataGridViewCheckBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn3.DataPropertyName = "Idisabled"
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Disabled"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn3.Width = 73
        'DataGridViewTextBoxColumn7
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "ModDisab"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Mod disab"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn7.ToolTipText = "When Disabled was last modified"
        Me.DataGridViewTextBoxColumn7.Width = 81
        'DataGridViewTextBoxColumn33
        Me.DataGridViewTextBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn33.DataPropertyName = "Iid"
        Me.DataGridViewTextBoxColumn33.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.ReadOnly = True
        Me.DataGridViewTextBoxColumn33.Width = 43
        'DisplayOrder
        Me.DisplayOrder.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DisplayOrder.DataPropertyName = "IdisplayOrder"
        Me.DisplayOrder.HeaderText = "Search order"
        Me.DisplayOrder.Name = "DisplayOrder"
        Me.DisplayOrder.ReadOnly = True
        Me.DisplayOrder.Visible = False
        'DataGridViewTextBoxColumn34
        Me.DataGridViewTextBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn34.DataPropertyName = "Alias"
        Me.DataGridViewTextBoxColumn34.HeaderText = "Alias"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.ReadOnly = True
        Me.DataGridViewTextBoxColumn34.Width = 54
        'DataGridViewTextBoxColumn35
        Me.DataGridViewTextBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn35.DataPropertyName = "DomainID"
        Me.DataGridViewTextBoxColumn35.HeaderText = "DomainID"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        Me.DataGridViewTextBoxColumn35.ReadOnly = True
        Me.DataGridViewTextBoxColumn35.Width = 79
        'DataGridViewTextBoxColumn37
        Me.DataGridViewTextBoxColumn37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn37.DataPropertyName = "ModifyTime"
        Me.DataGridViewTextBoxColumn37.HeaderText = "Modify time"
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.ReadOnly = True
        Me.DataGridViewTextBoxColumn37.Width = 85
        'DataGridViewTextBoxColumn36
        Me.DataGridViewTextBoxColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn36.DataPropertyName = "CreateTime"
        Me.DataGridViewTextBoxColumn36.HeaderText = "Create time"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.ReadOnly = True
        Me.DataGridViewTextBoxColumn36.Width = 85
        'bsDomAlias
        Me.bsDomAlias.AllowNew = False
        Me.bsDomAlias.DataSource = GetType(SSPRMaint.DomainAlias)
        'bnDomAliases
        Me.bnDomAliases.AddNewItem = Nothing
        Me.bnDomAliases.BindingSource = Me.bsDomAlias
        Me.bnDomAliases.CountItem = Me.ToolStripLabel3
        Me.bnDomAliases.DeleteItem = Nothing
        Me.bnDomAliases.Dock = System.Windows.Forms.DockStyle.None
        Me.bnDomAliases.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripSeparator12, Me.ToolStripTextBox3, Me.ToolStripLabel3, Me.ToolStripSeparator13, Me.ToolStripButton11, Me.ToolStripButton12, Me.ToolStripSeparator14})
        Me.bnDomAliases.Location = New System.Drawing.Point(3, 0)
        Me.bnDomAliases.MoveFirstItem = Me.ToolStripButton9
        Me.bnDomAliases.MoveLastItem = Me.ToolStripButton12
        Me.bnDomAliases.MoveNextItem = Me.ToolStripButton11
        Me.bnDomAliases.MovePreviousItem = Me.ToolStripButton10
        Me.bnDomAliases.Name = "bnDomAliases"
        Me.bnDomAliases.PositionItem = Me.ToolStripTextBox3
        Me.bnDomAliases.Size = New System.Drawing.Size(209, 25)
        Me.bnDomAliases.TabIndex = 1
        Me.bnDomAliases.TabStop = True
        Me.bnDomAliases.Text = "BindingNavigator1"
        'ToolStripLabel3
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel3.Text = "of {0}"
        Me.ToolStripLabel3.ToolTipText = "Total number of items"
        'ToolStripButton9
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton9.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton9.Text = "Move first"
        'ToolStripButton10
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton10.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton10.Text = "Move previous"
        'ToolStripSeparator12
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        'ToolStripTextBox3
        Me.ToolStripTextBox3.AccessibleName = "Position"
        Me.ToolStripTextBox3.AutoSize = False
        Me.ToolStripTextBox3.Name = "ToolStripTextBox3"
        Me.ToolStripTextBox3.Size = New System.Drawing.Size(50, 23)
        Me.ToolStripTextBox3.Text = "0"
        Me.ToolStripTextBox3.ToolTipText = "Current position"
        'ToolStripSeparator13
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        'ToolStripButton11
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton11.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton11.Text = "Move next"
        'ToolStripButton12
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton12.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton12.Text = "Move last"
        'ToolStripSeparator14
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        'tcPageCQs
        Me.tcPageCQs.Controls.Add(Me.SplitContainer1)
        Me.tcPageCQs.Location = New System.Drawing.Point(4, 22)
        Me.tcPageCQs.Name = "tcPageCQs"
        Me.tcPageCQs.Padding = New System.Windows.Forms.Padding(3)
        Me.tcPageCQs.Size = New System.Drawing.Size(1032, 502)
        Me.tcPageCQs.TabIndex = 1
        Me.tcPageCQs.Text = "Canned Qs"
        Me.tcPageCQs.ToolTipText = "Prepared questions"
        Me.tcPageCQs.UseVisualStyleBackColor = True
        'tcPageCustom
        Me.tcPageCustom.AutoScroll = True
        Me.tcPageCustom.AutoScrollMinSize = New System.Drawing.Size(1026, 400)
        Me.tcPageCustom.Controls.Add(Me.SplitContainer5)
        Me.tcPageCustom.Location = New System.Drawing.Point(4, 22)
        Me.tcPageCustom.Name = "tcPageCustom"
        Me.tcPageCustom.Padding = New System.Windows.Forms.Padding(3)
        Me.tcPageCustom.Size = New System.Drawing.Size(1032, 502)
        Me.tcPageCustom.TabIndex = 4
        Me.tcPageCustom.Text = "Customize"
        Me.tcPageCustom.ToolTipText = "Webpage customization"
        Me.tcPageCustom.UseVisualStyleBackColor = True
        'SplitContainer5
        Me.SplitContainer5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer5.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer5.Panel1
        Me.SplitContainer5.Panel1.AutoScroll = True
        Me.SplitContainer5.Panel1.Controls.Add(Me.tbLastCFUser)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer5.Panel1.Controls.Add(Me.tbLastSFUser)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer5.Panel1.Controls.Add(Me.tbLastCF)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer5.Panel1.Controls.Add(Me.tbLastSF)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer5.Panel1.Controls.Add(Me.lblPath)
        Me.SplitContainer5.Panel1.Controls.Add(Me.tbSecuredFolder)
        Me.SplitContainer5.Panel1.Controls.Add(Me.btnLocFiles)
        'SplitContainer5.Panel2
        Me.SplitContainer5.Panel2.AutoScroll = True
        Me.SplitContainer5.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer5.Size = New System.Drawing.Size(1026, 496)
        Me.SplitContainer5.SplitterDistance = 76
        Me.SplitContainer5.TabIndex = 0
        'tbLastCFUser
        Me.tbLastCFUser.Location = New System.Drawing.Point(624, 38)
        Me.tbLastCFUser.Name = "tbLastCFUser"
        Me.tbLastCFUser.ReadOnly = True
        Me.tbLastCFUser.Size = New System.Drawing.Size(163, 20)
        Me.tbLastCFUser.TabIndex = 21
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(505, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Last Custrom File user:"
        'tbLastSFUser
        Me.tbLastSFUser.Location = New System.Drawing.Point(127, 38)
        Me.tbLastSFUser.Name = "tbLastSFUser"
        Me.tbLastSFUser.ReadOnly = True
        Me.tbLastSFUser.Size = New System.Drawing.Size(163, 20)
        Me.tbLastSFUser.TabIndex = 19
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Last Secured File user:"
        'tbLastCF
        Me.tbLastCF.Location = New System.Drawing.Point(842, 38)
        Me.tbLastCF.Name = "tbLastCF"
        Me.tbLastCF.ReadOnly = True
        Me.tbLastCF.Size = New System.Drawing.Size(122, 20)
        Me.tbLastCF.TabIndex = 17
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(792, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "System:"
        'tbLastSF
        Me.tbLastSF.Location = New System.Drawing.Point(343, 38)
        Me.tbLastSF.Name = "tbLastSF"
        Me.tbLastSF.ReadOnly = True
        Me.tbLastSF.Size = New System.Drawing.Size(122, 20)
        Me.tbLastSF.TabIndex = 15
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(293, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "System:"
        'lblPath
        Me.lblPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPath.Location = New System.Drawing.Point(903, 13)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(96, 16)
        Me.lblPath.TabIndex = 13
        Me.lblPath.Text = "Path not valid"
        'tbSecuredFolder
        Me.tbSecuredFolder.Location = New System.Drawing.Point(136, 12)
        Me.tbSecuredFolder.Name = "tbSecuredFolder"
        Me.tbSecuredFolder.ReadOnly = True
        Me.tbSecuredFolder.Size = New System.Drawing.Size(761, 20)
        Me.tbSecuredFolder.TabIndex = 12
        'btnLocFiles
        Me.btnLocFiles.Location = New System.Drawing.Point(8, 10)
        Me.btnLocFiles.Name = "btnLocFiles"
        Me.btnLocFiles.Size = New System.Drawing.Size(122, 23)
        Me.btnLocFiles.TabIndex = 11
        Me.btnLocFiles.Text = "Locate Secured  Files"
        Me.ToolTip1.SetToolTip(Me.btnLocFiles, "Provide ASP.NET application location" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(read/" &
        "write access required)")
        Me.btnLocFiles.UseVisualStyleBackColor = True
        'Panel1
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1026, 391)
        Me.Panel1.TabIndex = 0
        'TableLayoutPanel1
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1026, 391)
        Me.TableLayoutPanel1.TabIndex = 24
        'tcPageLic
        Me.tcPageLic.Controls.Add(Me.SplitContainer6)
        Me.tcPageLic.Location = New System.Drawing.Point(4, 22)
        Me.tcPageLic.Name = "tcPageLic"
        Me.tcPageLic.Size = New System.Drawing.Size(1032, 502)
        Me.tcPageLic.TabIndex = 5
        Me.tcPageLic.Text = "License"
        Me.tcPageLic.ToolTipText = "Licensing"
        Me.tcPageLic.UseVisualStyleBackColor = True
        'SplitContainer6
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        'SplitContainer6.Panel1
        Me.SplitContainer6.Panel1.Controls.Add(Me.SplitContainer8)
        'SplitContainer6.Panel2
        Me.SplitContainer6.Panel2.Controls.Add(Me.SplitContainer7)
        Me.SplitContainer6.Size = New System.Drawing.Size(1032, 502)
        Me.SplitContainer6.SplitterDistance = 124
        Me.SplitContainer6.TabIndex = 0
        'SplitContainer8
        Me.SplitContainer8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer8.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer8.Name = "SplitContainer8"
        Me.SplitContainer8.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer8.Panel1
        Me.SplitContainer8.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer8.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer8.Panel1.Controls.Add(Me.lblCurLic)
        Me.SplitContainer8.Panel1.Controls.Add(Me.btnLicSave)
        Me.SplitContainer8.Panel1.Controls.Add(Me.lblCurValid)
        Me.SplitContainer8.Panel1.Controls.Add(Me.lblCurSupport)
        Me.SplitContainer8.Panel1.Controls.Add(Me.lblCurTrial)
        'SplitContainer8.Panel2
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer8.Panel2.Controls.Add(Me.lblNewValid)
        Me.SplitContainer8.Panel2.Controls.Add(Me.lblNewSupport)
        Me.SplitContainer8.Panel2.Controls.Add(Me.lblNewTrial)
        Me.SplitContainer8.Panel2.Controls.Add(Me.btnLicLoad)
        Me.SplitContainer8.Panel2.Controls.Add(Me.btnLicCommit)
        Me.SplitContainer8.Panel2.Controls.Add(Me.lblNewLic)
        Me.SplitContainer8.Size = New System.Drawing.Size(124, 502)
        Me.SplitContainer8.SplitterDistance = 217
        Me.SplitContainer8.TabIndex = 8
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Support until:"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Licensed until:"
        'lblCurLic
        Me.lblCurLic.AutoSize = True
        Me.lblCurLic.Location = New System.Drawing.Point(15, 9)
        Me.lblCurLic.Name = "lblCurLic"
        Me.lblCurLic.Size = New System.Drawing.Size(77, 13)
        Me.lblCurLic.TabIndex = 3
        Me.lblCurLic.Text = "Current license"
        'btnLicSave
        Me.btnLicSave.AutoSize = True
        Me.btnLicSave.Location = New System.Drawing.Point(19, 161)
        Me.btnLicSave.Name = "btnLicSave"
        Me.btnLicSave.Size = New System.Drawing.Size(80, 23)
        Me.btnLicSave.TabIndex = 1
        Me.btnLicSave.Text = "Save to file"
        Me.btnLicSave.UseVisualStyleBackColor = True
        'lblCurValid
        Me.lblCurValid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurValid.BackColor = System.Drawing.Color.MistyRose
        Me.lblCurValid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurValid.Location = New System.Drawing.Point(16, 26)
        Me.lblCurValid.Name = "lblCurValid"
        Me.lblCurValid.Size = New System.Drawing.Size(92, 20)
        Me.lblCurValid.TabIndex = 5
        Me.lblCurValid.Text = "Not valid"
        Me.lblCurValid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCurSupport
        Me.lblCurSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurSupport.BackColor = System.Drawing.Color.MistyRose
        Me.lblCurSupport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurSupport.Location = New System.Drawing.Point(13, 130)
        Me.lblCurSupport.Name = "lblCurSupport"
        Me.lblCurSupport.Size = New System.Drawing.Size(92, 20)
        Me.lblCurSupport.TabIndex = 6
        Me.lblCurSupport.Text = "Not valid"
        Me.lblCurSupport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblCurTrial
        Me.lblCurTrial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurTrial.BackColor = System.Drawing.Color.MistyRose
        Me.lblCurTrial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurTrial.Location = New System.Drawing.Point(13, 78)
        Me.lblCurTrial.Name = "lblCurTrial"
        Me.lblCurTrial.Size = New System.Drawing.Size(92, 20)
        Me.lblCurTrial.TabIndex = 7
        Me.lblCurTrial.Text = "Not valid"
        Me.lblCurTrial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 162)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Support until:"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Licensed until:"
        'lblNewValid
        Me.lblNewValid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNewValid.BackColor = System.Drawing.Color.MistyRose
        Me.lblNewValid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNewValid.Location = New System.Drawing.Point(16, 70)
        Me.lblNewValid.Name = "lblNewValid"
        Me.lblNewValid.Size = New System.Drawing.Size(92, 20)
        Me.lblNewValid.TabIndex = 10
        Me.lblNewValid.Text = "Not valid"
        Me.lblNewValid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblNewSupport
        Me.lblNewSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNewSupport.BackColor = System.Drawing.Color.MistyRose
        Me.lblNewSupport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNewSupport.Location = New System.Drawing.Point(16, 175)
        Me.lblNewSupport.Name = "lblNewSupport"
        Me.lblNewSupport.Size = New System.Drawing.Size(92, 20)
        Me.lblNewSupport.TabIndex = 11
        Me.lblNewSupport.Text = "Not valid"
        Me.lblNewSupport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblNewTrial
        Me.lblNewTrial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNewTrial.BackColor = System.Drawing.Color.MistyRose
        Me.lblNewTrial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNewTrial.Location = New System.Drawing.Point(16, 124)
        Me.lblNewTrial.Name = "lblNewTrial"
        Me.lblNewTrial.Size = New System.Drawing.Size(92, 20)
        Me.lblNewTrial.TabIndex = 12
        Me.lblNewTrial.Text = "Not valid"
        Me.lblNewTrial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'btnLicLoad
        Me.btnLicLoad.AutoSize = True
        Me.btnLicLoad.Location = New System.Drawing.Point(18, 34)
        Me.btnLicLoad.Name = "btnLicLoad"
        Me.btnLicLoad.Size = New System.Drawing.Size(80, 23)
        Me.btnLicLoad.TabIndex = 0
        Me.btnLicLoad.Text = "Load from file"
        Me.btnLicLoad.UseVisualStyleBackColor = True
        'btnLicCommit
        Me.btnLicCommit.AutoSize = True
        Me.btnLicCommit.Location = New System.Drawing.Point(18, 229)
        Me.btnLicCommit.Name = "btnLicCommit"
        Me.btnLicCommit.Size = New System.Drawing.Size(81, 23)
        Me.btnLicCommit.TabIndex = 2
        Me.btnLicCommit.Text = "Commit to DB"
        Me.btnLicCommit.UseVisualStyleBackColor = True
        'lblNewLic
        Me.lblNewLic.AutoSize = True
        Me.lblNewLic.Location = New System.Drawing.Point(16, 9)
        Me.lblNewLic.Name = "lblNewLic"
        Me.lblNewLic.Size = New System.Drawing.Size(65, 13)
        Me.lblNewLic.TabIndex = 4
        Me.lblNewLic.Text = "New license"
        'SplitContainer7
        Me.SplitContainer7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer7.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer7.Name = "SplitContainer7"
        'SplitContainer7.Panel1
        Me.SplitContainer7.Panel1.Controls.Add(Me.gbCurLic)
        Me.SplitContainer7.Panel1.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        'SplitContainer7.Panel2
        Me.SplitContainer7.Panel2.Controls.Add(Me.gbNewLic)
        Me.SplitContainer7.Panel2.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.SplitContainer7.Size = New System.Drawing.Size(904, 502)
        Me.SplitContainer7.SplitterDistance = 450
        Me.SplitContainer7.TabIndex = 1
        'gbCurLic
        Me.gbCurLic.Controls.Add(Me.tbCurLic)
        Me.gbCurLic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbCurLic.Location = New System.Drawing.Point(0, 10)
        Me.gbCurLic.Name = "gbCurLic"
        Me.gbCurLic.Size = New System.Drawing.Size(450, 492)
        Me.gbCurLic.TabIndex = 1
        Me.gbCurLic.TabStop = False
        Me.gbCurLic.Text = "Current license"
        'tbCurLic
        Me.tbCurLic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbCurLic.Location = New System.Drawing.Point(3, 16)
        Me.tbCurLic.Multiline = True
        Me.tbCurLic.Name = "tbCurLic"
        Me.tbCurLic.ReadOnly = True
        Me.tbCurLic.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbCurLic.Size = New System.Drawing.Size(444, 473)
        Me.tbCurLic.TabIndex = 0
        Me.tbCurLic.WordWrap = False
        'gbNewLic
        Me.gbNewLic.Controls.Add(Me.tbNewLic)
        Me.gbNewLic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbNewLic.Location = New System.Drawing.Point(0, 10)
        Me.gbNewLic.Name = "gbNewLic"
        Me.gbNewLic.Size = New System.Drawing.Size(450, 492)
        Me.gbNewLic.TabIndex = 2
        Me.gbNewLic.TabStop = False
        Me.gbNewLic.Text = "New license"
        'tbNewLic
        Me.tbNewLic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbNewLic.Location = New System.Drawing.Point(3, 16)
        Me.tbNewLic.Multiline = True
        Me.tbNewLic.Name = "tbNewLic"
        Me.tbNewLic.ReadOnly = True
        Me.tbNewLic.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbNewLic.Size = New System.Drawing.Size(444, 473)
        Me.tbNewLic.TabIndex = 0
        Me.tbNewLic.WordWrap = False
        'tcUsers
        Me.tcUsers.Controls.Add(Me.Panel5)
        Me.tcUsers.Location = New System.Drawing.Point(4, 22)
        Me.tcUsers.Name = "tcUsers"
        Me.tcUsers.Size = New System.Drawing.Size(1032, 502)
        Me.tcUsers.TabIndex = 6
        Me.tcUsers.Text = "Users"
        Me.tcUsers.ToolTipText = "User information"
        Me.tcUsers.UseVisualStyleBackColor = True
        'Panel5
        Me.Panel5.AutoScroll = True
        Me.Panel5.Controls.Add(Me.Panel3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1032, 502)
        Me.Panel5.TabIndex = 72
        'Panel3
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Controls.Add(Me.gbActivity)
        Me.Panel3.Controls.Add(Me.gbSelection)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.MinimumSize = New System.Drawing.Size(1032, 474)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1032, 499)
        Me.Panel3.TabIndex = 28
        'Panel2
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.gbUserInfo)
        Me.Panel2.Controls.Add(Me.gbEM)
        Me.Panel2.Location = New System.Drawing.Point(3, 84)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1021, 412)
        Me.Panel2.TabIndex = 52
        'gbUserInfo
        Me.gbUserInfo.Controls.Add(Me.gbDBInfo)
        Me.gbUserInfo.Controls.Add(Me.gbWindowsInfo)
        Me.gbUserInfo.Location = New System.Drawing.Point(3, 3)
        Me.gbUserInfo.Name = "gbUserInfo"
        Me.gbUserInfo.Size = New System.Drawing.Size(1021, 219)
        Me.gbUserInfo.TabIndex = 70
        Me.gbUserInfo.TabStop = False
        Me.gbUserInfo.Text = "User Info"
        'gbDBInfo
        Me.gbDBInfo.Controls.Add(Me.btnDelUserSQs)
        Me.gbDBInfo.Controls.Add(Me.btnDelUser)
        Me.gbDBInfo.Controls.Add(Me.Label15)
        Me.gbDBInfo.Controls.Add(Me.btnClrLOSetup)
        Me.gbDBInfo.Controls.Add(Me.tbSQCnt)
        Me.gbDBInfo.Controls.Add(Me.btnClrLOReset)
        Me.gbDBInfo.Controls.Add(Me.Label16)
        Me.gbDBInfo.Controls.Add(Me.Label11)
        Me.gbDBInfo.Controls.Add(Me.tbLOReset)
        Me.gbDBInfo.Controls.Add(Me.Label12)
        Me.gbDBInfo.Controls.Add(Me.tbLOSetup)
        Me.gbDBInfo.Controls.Add(Me.lblUserID)
        Me.gbDBInfo.Controls.Add(Me.tbUserID)
        Me.gbDBInfo.Controls.Add(Me.ckbUserDisabled)
        Me.gbDBInfo.Controls.Add(Me.Label9)
        Me.gbDBInfo.Controls.Add(Me.tbEmailMain)
        Me.gbDBInfo.Controls.Add(Me.Label10)
        Me.gbDBInfo.Controls.Add(Me.tbEmailAddl)
        Me.gbDBInfo.Controls.Add(Me.Label13)
        Me.gbDBInfo.Controls.Add(Me.tbModified)
        Me.gbDBInfo.Controls.Add(Me.Label14)
        Me.gbDBInfo.Controls.Add(Me.tbCreated)
        Me.gbDBInfo.Location = New System.Drawing.Point(2, 26)
        Me.gbDBInfo.Name = "gbDBInfo"
        Me.gbDBInfo.Size = New System.Drawing.Size(1016, 124)
        Me.gbDBInfo.TabIndex = 110
        Me.gbDBInfo.TabStop = False
        Me.gbDBInfo.Text = "SSPR DB Info"
        'btnDelUserSQs
        Me.btnDelUserSQs.Location = New System.Drawing.Point(819, 54)
        Me.btnDelUserSQs.Name = "btnDelUserSQs"
        Me.btnDelUserSQs.Size = New System.Drawing.Size(154, 23)
        Me.btnDelUserSQs.TabIndex = 133
        Me.btnDelUserSQs.Text = "Delete user's SQs from DB"
        Me.ToolTip1.SetToolTip(Me.btnDelUserSQs, "Delete user's security-question answers from the SSPR database")
        Me.btnDelUserSQs.UseVisualStyleBackColor = True
        'btnDelUser
        Me.btnDelUser.Location = New System.Drawing.Point(818, 83)
        Me.btnDelUser.Name = "btnDelUser"
        Me.btnDelUser.Size = New System.Drawing.Size(155, 23)
        Me.btnDelUser.TabIndex = 132
        Me.btnDelUser.Text = "Remove user from DB entirely"
        Me.ToolTip1.SetToolTip(Me.btnDelUser, "Delete all user data from the SSPR database including all past user activity")
        Me.btnDelUser.UseVisualStyleBackColor = True
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(792, 29)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 113
        Me.Label15.Text = "SQ Count"
        Me.ToolTip1.SetToolTip(Me.Label15, "Number of security questions defined")
        'btnClrLOSetup
        Me.btnClrLOSetup.Location = New System.Drawing.Point(710, 85)
        Me.btnClrLOSetup.Name = "btnClrLOSetup"
        Me.btnClrLOSetup.Size = New System.Drawing.Size(75, 23)
        Me.btnClrLOSetup.TabIndex = 129
        Me.btnClrLOSetup.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btnClrLOSetup, "Clear Setup lockout")
        Me.btnClrLOSetup.UseVisualStyleBackColor = True
        'tbSQCnt
        Me.tbSQCnt.Location = New System.Drawing.Point(851, 26)
        Me.tbSQCnt.Name = "tbSQCnt"
        Me.tbSQCnt.ReadOnly = True
        Me.tbSQCnt.Size = New System.Drawing.Size(122, 20)
        Me.tbSQCnt.TabIndex = 114
        'btnClrLOReset
        Me.btnClrLOReset.Location = New System.Drawing.Point(345, 85)
        Me.btnClrLOReset.Name = "btnClrLOReset"
        Me.btnClrLOReset.Size = New System.Drawing.Size(75, 23)
        Me.btnClrLOReset.TabIndex = 128
        Me.btnClrLOReset.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btnClrLOReset, "Clear Reset lockout")
        Me.btnClrLOReset.UseVisualStyleBackColor = True
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(17, 90)
        Me.Label16.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(71, 13)
        Me.Label16.TabIndex = 127
        Me.Label16.Text = "Lockout until:"
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(89, 90)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 124
        Me.Label11.Text = "Reset"
        'tbLOReset
        Me.tbLOReset.Location = New System.Drawing.Point(130, 87)
        Me.tbLOReset.Name = "tbLOReset"
        Me.tbLOReset.ReadOnly = True
        Me.tbLOReset.Size = New System.Drawing.Size(209, 20)
        Me.tbLOReset.TabIndex = 123
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(450, 88)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 126
        Me.Label12.Text = "Setup"
        'tbLOSetup
        Me.tbLOSetup.Location = New System.Drawing.Point(495, 85)
        Me.tbLOSetup.Name = "tbLOSetup"
        Me.tbLOSetup.ReadOnly = True
        Me.tbLOSetup.Size = New System.Drawing.Size(209, 20)
        Me.tbLOSetup.TabIndex = 125
        'lblUserID
        Me.lblUserID.AutoSize = True
        Me.lblUserID.Location = New System.Drawing.Point(26, 59)
        Me.lblUserID.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(43, 13)
        Me.lblUserID.TabIndex = 110
        Me.lblUserID.Text = "UserID:"
        Me.ToolTip1.SetToolTip(Me.lblUserID, "UserID in database")
        'tbUserID
        Me.tbUserID.Location = New System.Drawing.Point(75, 56)
        Me.tbUserID.Name = "tbUserID"
        Me.tbUserID.ReadOnly = True
        Me.tbUserID.Size = New System.Drawing.Size(132, 20)
        Me.tbUserID.TabIndex = 111
        'ckbUserDisabled
        Me.ckbUserDisabled.AutoCheck = False
        Me.ckbUserDisabled.AutoSize = True
        Me.ckbUserDisabled.Location = New System.Drawing.Point(24, 28)
        Me.ckbUserDisabled.Name = "ckbUserDisabled"
        Me.ckbUserDisabled.Size = New System.Drawing.Size(110, 17)
        Me.ckbUserDisabled.TabIndex = 112
        Me.ckbUserDisabled.Text = "Disabled in SSPR"
        Me.ToolTip1.SetToolTip(Me.ckbUserDisabled, "Enable/Disable user")
        Me.ckbUserDisabled.UseVisualStyleBackColor = True
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(229, 29)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 116
        Me.Label9.Text = "Main Email"
        Me.ToolTip1.SetToolTip(Me.Label9, "Main AD email")
        'tbEmailMain
        Me.tbEmailMain.BackColor = System.Drawing.SystemColors.Control
        Me.tbEmailMain.Location = New System.Drawing.Point(290, 26)
        Me.tbEmailMain.Name = "tbEmailMain"
        Me.tbEmailMain.ReadOnly = True
        Me.tbEmailMain.Size = New System.Drawing.Size(209, 20)
        Me.tbEmailMain.TabIndex = 115
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(504, 29)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 118
        Me.Label10.Text = "Addl Email"
        Me.ToolTip1.SetToolTip(Me.Label10, "Additional email(s)")
        'tbEmailAddl
        Me.tbEmailAddl.Location = New System.Drawing.Point(566, 26)
        Me.tbEmailAddl.Name = "tbEmailAddl"
        Me.tbEmailAddl.ReadOnly = True
        Me.tbEmailAddl.Size = New System.Drawing.Size(209, 20)
        Me.tbEmailAddl.TabIndex = 117
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(240, 59)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 13)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Modified"
        Me.ToolTip1.SetToolTip(Me.Label13, "User last modified")
        'tbModified
        Me.tbModified.Location = New System.Drawing.Point(290, 56)
        Me.tbModified.Name = "tbModified"
        Me.tbModified.ReadOnly = True
        Me.tbModified.Size = New System.Drawing.Size(209, 20)
        Me.tbModified.TabIndex = 119
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(516, 59)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 13)
        Me.Label14.TabIndex = 122
        Me.Label14.Text = "Created"
        Me.ToolTip1.SetToolTip(Me.Label14, "User created")
        'tbCreated
        Me.tbCreated.Location = New System.Drawing.Point(566, 56)
        Me.tbCreated.Name = "tbCreated"
        Me.tbCreated.ReadOnly = True
        Me.tbCreated.Size = New System.Drawing.Size(209, 20)
        Me.tbCreated.TabIndex = 121
        'gbWindowsInfo
        Me.gbWindowsInfo.Controls.Add(Me.Label20)
        Me.gbWindowsInfo.Controls.Add(Me.tbWinDisabled)
        Me.gbWindowsInfo.Controls.Add(Me.Label19)
        Me.gbWindowsInfo.Controls.Add(Me.tbWinExists)
        Me.gbWindowsInfo.Controls.Add(Me.Label18)
        Me.gbWindowsInfo.Controls.Add(Me.tbWinCreated)
        Me.gbWindowsInfo.Controls.Add(Me.Label17)
        Me.gbWindowsInfo.Controls.Add(Me.tbWinEmail)
        Me.gbWindowsInfo.Location = New System.Drawing.Point(6, 156)
        Me.gbWindowsInfo.Name = "gbWindowsInfo"
        Me.gbWindowsInfo.Size = New System.Drawing.Size(1015, 63)
        Me.gbWindowsInfo.TabIndex = 0
        Me.gbWindowsInfo.TabStop = False
        Me.gbWindowsInfo.Text = "Windows Account Info"
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(107, 30)
        Me.Label20.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 124
        Me.Label20.Text = "Disabled:"
        Me.ToolTip1.SetToolTip(Me.Label20, "UserID in database")
        'tbWinDisabled
        Me.tbWinDisabled.Location = New System.Drawing.Point(164, 27)
        Me.tbWinDisabled.Name = "tbWinDisabled"
        Me.tbWinDisabled.ReadOnly = True
        Me.tbWinDisabled.Size = New System.Drawing.Size(49, 20)
        Me.tbWinDisabled.TabIndex = 123
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(0, 30)
        Me.Label19.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 13)
        Me.Label19.TabIndex = 122
        Me.Label19.Text = "Exists:"
        Me.ToolTip1.SetToolTip(Me.Label19, "UserID in database")
        'tbWinExists
        Me.tbWinExists.Location = New System.Drawing.Point(43, 27)
        Me.tbWinExists.Name = "tbWinExists"
        Me.tbWinExists.ReadOnly = True
        Me.tbWinExists.Size = New System.Drawing.Size(49, 20)
        Me.tbWinExists.TabIndex = 121
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(226, 30)
        Me.Label18.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 13)
        Me.Label18.TabIndex = 120
        Me.Label18.Text = "Created"
        Me.ToolTip1.SetToolTip(Me.Label18, "Main AD email")
        'tbWinCreated
        Me.tbWinCreated.Location = New System.Drawing.Point(276, 27)
        Me.tbWinCreated.Name = "tbWinCreated"
        Me.tbWinCreated.ReadOnly = True
        Me.tbWinCreated.Size = New System.Drawing.Size(209, 20)
        Me.tbWinCreated.TabIndex = 119
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(504, 30)
        Me.Label17.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 13)
        Me.Label17.TabIndex = 118
        Me.Label17.Text = "Main Email"
        Me.ToolTip1.SetToolTip(Me.Label17, "Main AD email")
        'tbWinEmail
        Me.tbWinEmail.Location = New System.Drawing.Point(565, 27)
        Me.tbWinEmail.Name = "tbWinEmail"
        Me.tbWinEmail.ReadOnly = True
        Me.tbWinEmail.Size = New System.Drawing.Size(209, 20)
        Me.tbWinEmail.TabIndex = 117
        'gbEM
        Me.gbEM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbEM.Controls.Add(Me.ckbEMDisabled)
        Me.gbEM.Controls.Add(Me.Label23)
        Me.gbEM.Controls.Add(Me.ckbEMEnabled)
        Me.gbEM.Controls.Add(Me.Label24)
        Me.gbEM.Controls.Add(Me.CkbEMDelQs)
        Me.gbEM.Controls.Add(Me.tbEMDelQFN)
        Me.gbEM.Controls.Add(Me.Label22)
        Me.gbEM.Controls.Add(Me.tbEMDelQsSubj)
        Me.gbEM.Controls.Add(Me.ckbEMRemove)
        Me.gbEM.Controls.Add(Me.tbEMRemFN)
        Me.gbEM.Controls.Add(Me.Label21)
        Me.gbEM.Controls.Add(Me.tbEMRemoveSubj)
        Me.gbEM.Location = New System.Drawing.Point(3, 229)
        Me.gbEM.Name = "gbEM"
        Me.gbEM.Size = New System.Drawing.Size(1021, 180)
        Me.gbEM.TabIndex = 71
        Me.gbEM.TabStop = False
        Me.gbEM.Text = "Alert Emails"
        'ckbEMDisabled
        Me.ckbEMDisabled.AutoSize = True
        Me.ckbEMDisabled.Location = New System.Drawing.Point(14, 34)
        Me.ckbEMDisabled.Name = "ckbEMDisabled"
        Me.ckbEMDisabled.Size = New System.Drawing.Size(98, 17)
        Me.ckbEMDisabled.TabIndex = 40
        Me.ckbEMDisabled.Text = "Email- Disabled"
        Me.ToolTip1.SetToolTip(Me.ckbEMDisabled, "Send an alert email for Disabled")
        Me.ckbEMDisabled.UseVisualStyleBackColor = True
        'Label23
        Me.Label23.Location = New System.Drawing.Point(129, 35)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(874, 23)
        Me.Label23.TabIndex = 41
        Me.Label23.Text = "The email subject and body for a Disabled-alert email are defined in the database" &
    " Settings table. These values can be changed using SQL Server Management Studio." &
    ""
        'ckbEMEnabled
        Me.ckbEMEnabled.AutoSize = True
        Me.ckbEMEnabled.Location = New System.Drawing.Point(14, 69)
        Me.ckbEMEnabled.Name = "ckbEMEnabled"
        Me.ckbEMEnabled.Size = New System.Drawing.Size(96, 17)
        Me.ckbEMEnabled.TabIndex = 42
        Me.ckbEMEnabled.Text = "Email- Enabled"
        Me.ToolTip1.SetToolTip(Me.ckbEMEnabled, "Send an alert email for Enabled")
        Me.ckbEMEnabled.UseVisualStyleBackColor = True
        'Label24
        Me.Label24.Location = New System.Drawing.Point(129, 70)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(874, 23)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "The email subject and body for an Enabled-alert email are defined in the database" &
    " Settings table. These values can be changed using SQL Server Management Studio." &
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        'CkbEMDelQs
        Me.CkbEMDelQs.AutoSize = True
        Me.CkbEMDelQs.Location = New System.Drawing.Point(14, 104)
        Me.CkbEMDelQs.Name = "CkbEMDelQs"
        Me.CkbEMDelQs.Size = New System.Drawing.Size(115, 17)
        Me.CkbEMDelQs.TabIndex = 36
        Me.CkbEMDelQs.Text = "Email- SQs deleted"
        Me.ToolTip1.SetToolTip(Me.CkbEMDelQs, resources.GetString("CkbEMDelQs.ToolTip"))
        Me.CkbEMDelQs.UseVisualStyleBackColor = True
        'tbEMDelQFN
        Me.tbEMDelQFN.Location = New System.Drawing.Point(132, 102)
        Me.tbEMDelQFN.Name = "tbEMDelQFN"
        Me.tbEMDelQFN.ReadOnly = True
        Me.tbEMDelQFN.Size = New System.Drawing.Size(383, 20)
        Me.tbEMDelQFN.TabIndex = 37
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(548, 100)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 13)
        Me.Label22.TabIndex = 34
        Me.Label22.Text = "Email 1 subject line:"
        'tbEMDelQsSubj
        Me.tbEMDelQsSubj.ContextMenuStrip = Me.cmsUsers
        Me.tbEMDelQsSubj.Enabled = False
        Me.tbEMDelQsSubj.Location = New System.Drawing.Point(657, 97)
        Me.tbEMDelQsSubj.Name = "tbEMDelQsSubj"
        Me.tbEMDelQsSubj.Size = New System.Drawing.Size(349, 20)
        Me.tbEMDelQsSubj.TabIndex = 39
        Me.tbEMDelQsSubj.Tag = "Self-Service Password-Reset Questions Deleted for {0}"
        Me.tbEMDelQsSubj.Text = "Self-Service Password-Reset Questions Deleted for {0}"
        'cmsUsers
        Me.cmsUsers.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiEMSubjDefault})
        Me.cmsUsers.Name = "cmsUsers"
        Me.cmsUsers.Size = New System.Drawing.Size(157, 26)
        'tsmiEMSubjDefault
        Me.tsmiEMSubjDefault.Name = "tsmiEMSubjDefault"
        Me.tsmiEMSubjDefault.Size = New System.Drawing.Size(156, 22)
        Me.tsmiEMSubjDefault.Text = "Reset to default"
        'ckbEMRemove
        Me.ckbEMRemove.AutoSize = True
        Me.ckbEMRemove.Location = New System.Drawing.Point(14, 139)
        Me.ckbEMRemove.Name = "ckbEMRemove"
        Me.ckbEMRemove.Size = New System.Drawing.Size(106, 17)
        Me.ckbEMRemove.TabIndex = 32
        Me.ckbEMRemove.Text = "Email - Removed"
        Me.ToolTip1.SetToolTip(Me.ckbEMRemove, resources.GetString("ckbEMRemove.ToolTip"))
        Me.ckbEMRemove.UseVisualStyleBackColor = True
        'tbEMRemFN
        Me.tbEMRemFN.Location = New System.Drawing.Point(132, 137)
        Me.tbEMRemFN.Name = "tbEMRemFN"
        Me.tbEMRemFN.ReadOnly = True
        Me.tbEMRemFN.Size = New System.Drawing.Size(383, 20)
        Me.tbEMRemFN.TabIndex = 33
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(548, 136)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 13)
        Me.Label21.TabIndex = 38
        Me.Label21.Text = "Email 2 subject line:"
        'tbEMRemoveSubj
        Me.tbEMRemoveSubj.ContextMenuStrip = Me.cmsUsers
        Me.tbEMRemoveSubj.Enabled = False
        Me.tbEMRemoveSubj.Location = New System.Drawing.Point(657, 133)
        Me.tbEMRemoveSubj.Name = "tbEMRemoveSubj"
        Me.tbEMRemoveSubj.Size = New System.Drawing.Size(349, 20)
        Me.tbEMRemoveSubj.TabIndex = 35
        Me.tbEMRemoveSubj.Tag = "User {0} removed from Self-Service Password Reset "
        Me.tbEMRemoveSubj.Text = "User {0} removed from Self-Service Password Reset "
        'gbActivity
        Me.gbActivity.Controls.Add(Me.btnDisplay)
        Me.gbActivity.Controls.Add(Me.tbUACount)
        Me.gbActivity.Controls.Add(Me.lblCount)
        Me.gbActivity.Location = New System.Drawing.Point(552, 9)
        Me.gbActivity.Name = "gbActivity"
        Me.gbActivity.Size = New System.Drawing.Size(344, 69)
        Me.gbActivity.TabIndex = 12
        Me.gbActivity.TabStop = False
        Me.gbActivity.Text = "User Activity"
        'btnDisplay
        Me.btnDisplay.AutoSize = True
        Me.btnDisplay.Location = New System.Drawing.Point(234, 29)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(88, 23)
        Me.btnDisplay.TabIndex = 2
        Me.btnDisplay.Text = "Display Activity"
        Me.ToolTip1.SetToolTip(Me.btnDisplay, "Display user activity")
        Me.btnDisplay.UseVisualStyleBackColor = True
        'tbUACount
        Me.tbUACount.Location = New System.Drawing.Point(67, 31)
        Me.tbUACount.Name = "tbUACount"
        Me.tbUACount.ReadOnly = True
        Me.tbUACount.Size = New System.Drawing.Size(132, 20)
        Me.tbUACount.TabIndex = 10
        'lblCount
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(19, 29)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(42, 26)
        Me.lblCount.TabIndex = 9
        Me.lblCount.Text = "Activity" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "records"
        Me.ToolTip1.SetToolTip(Me.lblCount, "Count of activity records")
        'gbSelection
        Me.gbSelection.Controls.Add(Me.Panel4)
        Me.gbSelection.Location = New System.Drawing.Point(3, 3)
        Me.gbSelection.Name = "gbSelection"
        Me.gbSelection.Size = New System.Drawing.Size(528, 75)
        Me.gbSelection.TabIndex = 0
        Me.gbSelection.TabStop = False
        Me.gbSelection.Text = "User Selection"
        'Panel4
        Me.Panel4.Controls.Add(Me.lblDomain)
        Me.Panel4.Controls.Add(Me.cbDomain)
        Me.Panel4.Controls.Add(Me.lblUsername)
        Me.Panel4.Controls.Add(Me.tbUsername)
        Me.Panel4.Controls.Add(Me.btnSelect)
        Me.Panel4.Location = New System.Drawing.Point(3, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel4.Size = New System.Drawing.Size(516, 56)
        Me.Panel4.TabIndex = 44
        'lblDomain
        Me.lblDomain.AutoSize = True
        Me.lblDomain.Location = New System.Drawing.Point(2, 25)
        Me.lblDomain.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lblDomain.Name = "lblDomain"
        Me.lblDomain.Size = New System.Drawing.Size(43, 13)
        Me.lblDomain.TabIndex = 44
        Me.lblDomain.Text = "Domain"
        'cbDomain
        Me.cbDomain.DataSource = Me.bsDomVal
        Me.cbDomain.DisplayMember = "dnam"
        Me.cbDomain.FormattingEnabled = True
        Me.cbDomain.Location = New System.Drawing.Point(54, 22)
        Me.cbDomain.Name = "cbDomain"
        Me.cbDomain.Size = New System.Drawing.Size(111, 21)
        Me.cbDomain.TabIndex = 47
        'bsDomVal
        Me.bsDomVal.DataSource = GetType(SSPRMaint.f1Maint.domval)
        'lblUsername
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(195, 25)
        Me.lblUsername.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(55, 13)
        Me.lblUsername.TabIndex = 46
        Me.lblUsername.Text = "Username"
        'tbUsername
        Me.tbUsername.Location = New System.Drawing.Point(256, 22)
        Me.tbUsername.Name = "tbUsername"
        Me.tbUsername.Size = New System.Drawing.Size(166, 20)
        Me.tbUsername.TabIndex = 45
        'btnSelect
        Me.btnSelect.Location = New System.Drawing.Point(435, 20)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnSelect.TabIndex = 48
        Me.btnSelect.Text = "Select"
        Me.ToolTip1.SetToolTip(Me.btnSelect, "Select user")
        Me.btnSelect.UseVisualStyleBackColor = True
        'DataGridViewCheckBoxColumn1
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "Idisabled"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Disabled"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        'ofdCustomFile
        Me.ofdCustomFile.ShowHelp = True
        'cmsDomain
        Me.cmsDomain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDomEdit, Me.tsmiDomTest})
        Me.cmsDomain.Name = "cmsDomain"
        Me.cmsDomain.Size = New System.Drawing.Size(153, 70)
        'tsmiDomEdit
        Me.tsmiDomEdit.Name = "tsmiDomEdit"
        Me.tsmiDomEdit.Size = New System.Drawing.Size(152, 22)
        Me.tsmiDomEdit.Text = "Edit"
        'tsmiDomTest
        Me.tsmiDomTest.Name = "tsmiDomTest"
        Me.tsmiDomTest.Size = New System.Drawing.Size(152, 22)
        Me.tsmiDomTest.Text = "Test"
        'bsFSpec
        Me.bsFSpec.AllowNew = False
        'fbdWebDir
        Me.fbdWebDir.ShowNewFolderButton = False
        'cmsConfigDefault
        Me.cmsConfigDefault.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiApplyDefault})
        Me.cmsConfigDefault.Name = "cmsConfigDefault"
        Me.cmsConfigDefault.Size = New System.Drawing.Size(159, 26)
        'tsmiApplyDefault
        Me.tsmiApplyDefault.Name = "tsmiApplyDefault"
        Me.tsmiApplyDefault.Size = New System.Drawing.Size(158, 22)
        Me.tsmiApplyDefault.Text = "Apply default(s)"
        Me.tsmiApplyDefault.ToolTipText = "Apply selected default(s)"
        'EventLog1
        Me.EventLog1.Log = "JalremexAG"
        Me.EventLog1.Source = "SSPRMaint"
        Me.EventLog1.SynchronizingObject = Me
        'cmsCQ
        Me.cmsCQ.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCQDel})
        Me.cmsCQ.Name = "cmsCQ"
        Me.cmsCQ.Size = New System.Drawing.Size(118, 26)
        'tsmiCQDel
        Me.tsmiCQDel.Name = "tsmiCQDel"
        Me.tsmiCQDel.Size = New System.Drawing.Size(117, 22)
        Me.tsmiCQDel.Text = "Remove"
        'ofdLicLoad
        Me.ofdLicLoad.FileName = "License PAK.txt"
        Me.ofdLicLoad.Filter = "Text files|*.txt|All files|*.*"
        'sfdLic
        Me.sfdLic.DefaultExt = "txt"
        Me.sfdLic.FileName = "License PAK.txt"
        Me.sfdLic.Filter = "Text files|*.txt|All files|*.*"
        'ofdEMRemove
        Me.ofdEMRemove.DefaultExt = "txt"
        Me.ofdEMRemove.Filter = "Text files (*.txt) |*.txt|All files (*.*)|*.*"
        Me.ofdEMRemove.ShowHelp = True
        'ofdEMDelQs
        Me.ofdEMDelQs.DefaultExt = "txt"
        Me.ofdEMDelQs.Filter = "Text files (*.txt) |*.txt|All files (*.*)|*.*"
        Me.ofdEMDelQs.ShowHelp = True
        'DataGridViewTextBoxColumn1
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ModDisab"
        Me.DataGridViewTextBoxColumn1.HeaderText = "ModDisab"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        'DataGridViewTextBoxColumn2
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Iid"
        Me.DataGridViewTextBoxColumn2.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        'DataGridViewTextBoxColumn3
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "ModDisab"
        Me.DataGridViewTextBoxColumn3.HeaderText = "ModDisab"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'DataGridViewTextBoxColumn38
        Me.DataGridViewTextBoxColumn38.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn38.DataPropertyName = "Question"
        Me.DataGridViewTextBoxColumn38.HeaderText = "Question"
        Me.DataGridViewTextBoxColumn38.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        Me.DataGridViewTextBoxColumn38.ReadOnly = True
        Me.DataGridViewTextBoxColumn38.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn38.ToolTipText = "Data Type"
        Me.DataGridViewTextBoxColumn38.Visible = False
        'DataGridViewTextBoxColumn39
        Me.DataGridViewTextBoxColumn39.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn39.DataPropertyName = "UsedCount"
        Me.DataGridViewTextBoxColumn39.HeaderText = "UsedCount"
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        Me.DataGridViewTextBoxColumn39.ReadOnly = True
        Me.DataGridViewTextBoxColumn39.ToolTipText = "Question"
        Me.DataGridViewTextBoxColumn39.Visible = False
        'DataGridViewTextBoxColumn40
        Me.DataGridViewTextBoxColumn40.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn40.DataPropertyName = "ModQuest"
        Me.DataGridViewTextBoxColumn40.HeaderText = "ModQuest"
        Me.DataGridViewTextBoxColumn40.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
        Me.DataGridViewTextBoxColumn40.ReadOnly = True
        Me.DataGridViewTextBoxColumn40.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn40.ToolTipText = "Data Type"
        'DataGridViewTextBoxColumn41
        Me.DataGridViewTextBoxColumn41.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn41.DataPropertyName = "ModDisab"
        Me.DataGridViewTextBoxColumn41.HeaderText = "ModDisab"
        Me.DataGridViewTextBoxColumn41.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        Me.DataGridViewTextBoxColumn41.ReadOnly = True
        Me.DataGridViewTextBoxColumn41.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn41.ToolTipText = "Data Type"
        'DataGridViewTextBoxColumn42
        Me.DataGridViewTextBoxColumn42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn42.DataPropertyName = "ModDispOrd"
        Me.DataGridViewTextBoxColumn42.HeaderText = "ModDispOrd"
        Me.DataGridViewTextBoxColumn42.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        Me.DataGridViewTextBoxColumn42.ReadOnly = True
        Me.DataGridViewTextBoxColumn42.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn42.ToolTipText = "Data Type"
        'DataGridViewTextBoxColumn43
        Me.DataGridViewTextBoxColumn43.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn43.DataPropertyName = "ModUsed"
        Me.DataGridViewTextBoxColumn43.HeaderText = "ModUsed"
        Me.DataGridViewTextBoxColumn43.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn43.Name = "DataGridViewTextBoxColumn43"
        Me.DataGridViewTextBoxColumn43.ReadOnly = True
        Me.DataGridViewTextBoxColumn43.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn43.ToolTipText = "When Display Order was last modified"
        'DataGridViewTextBoxColumn44
        Me.DataGridViewTextBoxColumn44.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn44.DataPropertyName = "CreateTime"
        Me.DataGridViewTextBoxColumn44.HeaderText = "CreateTime"
        Me.DataGridViewTextBoxColumn44.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn44.Name = "DataGridViewTextBoxColumn44"
        Me.DataGridViewTextBoxColumn44.ReadOnly = True
        Me.DataGridViewTextBoxColumn44.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn44.ToolTipText = "Data Type"
        Me.DataGridViewTextBoxColumn44.Visible = False
        'DataGridViewTextBoxColumn45
        Me.DataGridViewTextBoxColumn45.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn45.DataPropertyName = "ModDispOrd"
        Me.DataGridViewTextBoxColumn45.HeaderText = "Mod disp order"
        Me.DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
        Me.DataGridViewTextBoxColumn45.ReadOnly = True
        Me.DataGridViewTextBoxColumn45.ToolTipText = "When Display Order was last modified"
        'cfdMPHdrImg0
        Me.cfdMPHdrImg0.Location = New System.Drawing.Point(1, 1)
        Me.cfdMPHdrImg0.Margin = New System.Windows.Forms.Padding(1)
        Me.cfdMPHdrImg0.Name = "cfdMPHdrImg0"
        Me.cfdMPHdrImg0.Size = New System.Drawing.Size(982, 86)
        Me.cfdMPHdrImg0.TabIndex = 19
        'CustomFileDisplay1
        Me.CustomFileDisplay1.Location = New System.Drawing.Point(1, 617)
        Me.CustomFileDisplay1.Margin = New System.Windows.Forms.Padding(1)
        Me.CustomFileDisplay1.Name = "CustomFileDisplay1"
        Me.CustomFileDisplay1.Size = New System.Drawing.Size(982, 86)
        Me.CustomFileDisplay1.TabIndex = 23
        'cfdLogin
        Me.cfdLogin.Location = New System.Drawing.Point(1, 529)
        Me.cfdLogin.Margin = New System.Windows.Forms.Padding(1)
        Me.cfdLogin.Name = "cfdLogin"
        Me.cfdLogin.Size = New System.Drawing.Size(982, 86)
        Me.cfdLogin.TabIndex = 17
        'cfdNotEnrolled
        Me.cfdNotEnrolled.Location = New System.Drawing.Point(1, 441)
        Me.cfdNotEnrolled.Margin = New System.Windows.Forms.Padding(1)
        Me.cfdNotEnrolled.Name = "cfdNotEnrolled"
        Me.cfdNotEnrolled.Size = New System.Drawing.Size(982, 86)
        Me.cfdNotEnrolled.TabIndex = 20
        'cfdSetup
        Me.cfdSetup.Location = New System.Drawing.Point(1, 353)
        Me.cfdSetup.Margin = New System.Windows.Forms.Padding(1)
        Me.cfdSetup.Name = "cfdSetup"
        Me.cfdSetup.Size = New System.Drawing.Size(982, 86)
        Me.cfdSetup.TabIndex = 21
        'cfdReset
        Me.cfdReset.Location = New System.Drawing.Point(1, 265)
        Me.cfdReset.Margin = New System.Windows.Forms.Padding(1)
        Me.cfdReset.Name = "cfdReset"
        Me.cfdReset.Size = New System.Drawing.Size(982, 86)
        Me.cfdReset.TabIndex = 16
        'cfdTooFewQ
        Me.cfdTooFewQ.Location = New System.Drawing.Point(1, 177)
        Me.cfdTooFewQ.Margin = New System.Windows.Forms.Padding(1)
        Me.cfdTooFewQ.Name = "cfdTooFewQ"
        Me.cfdTooFewQ.Size = New System.Drawing.Size(982, 86)
        Me.cfdTooFewQ.TabIndex = 22
        'cfdEnroll
        Me.cfdEnroll.Location = New System.Drawing.Point(1, 89)
        Me.cfdEnroll.Margin = New System.Windows.Forms.Padding(1)
        Me.cfdEnroll.Name = "cfdEnroll"
        Me.cfdEnroll.Size = New System.Drawing.Size(982, 86)
        Me.cfdEnroll.TabIndex = 18
        'ModDisab
        Me.ModDisab.DataPropertyName = "ModDisab"
        Me.ModDisab.HeaderText = "ModDisab"
        Me.ModDisab.Name = "ModDisab"
        Me.ModDisab.ReadOnly = True
        'DomainName
        Me.DomainName.DataPropertyName = "DomainName"
        Me.DomainName.HeaderText = "DomainName"
        Me.DomainName.Name = "DomainName"
        Me.DomainName.ReadOnly = True
        'ContextType
        Me.ContextType.DataPropertyName = "ContextType"
        Me.ContextType.HeaderText = "ContextType"
        Me.ContextType.Name = "ContextType"
        'Server
        Me.Server.DataPropertyName = "Server"
        Me.Server.HeaderText = "Server"
        Me.Server.Name = "Server"
        'Port
        Me.Port.DataPropertyName = "Port"
        Me.Port.HeaderText = "Port"
        Me.Port.Name = "Port"
        'ContextOptions
        Me.ContextOptions.DataPropertyName = "ContextOptions"
        Me.ContextOptions.HeaderText = "ContextOptions"
        Me.ContextOptions.Name = "ContextOptions"
        'f1Maint
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1040, 574)
        Me.Controls.Add(Me.ToolStripContainer2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "f1Maint"
        Me.Text = "SSPR Maintenance"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        CType(Me.dgvCQs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCQs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bnCQs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bnCQs.ResumeLayout(False)
        Me.bnCQs.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStripContainer2.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer2.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer2.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer2.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer2.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer2.ResumeLayout(False)
        Me.ToolStripContainer2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tc1.ResumeLayout(False)
        Me.tcPageConfig.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ToolStripContainer3.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer3.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer3.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer3.ResumeLayout(False)
        Me.ToolStripContainer3.PerformLayout()
        CType(Me.dgvConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bnConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bnConfig.ResumeLayout(False)
        Me.bnConfig.PerformLayout()
        Me.tcPageDomains.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ToolStripContainer4.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer4.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer4.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer4.ResumeLayout(False)
        Me.ToolStripContainer4.PerformLayout()
        CType(Me.dgvDoms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDomain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bnDomain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bnDomain.ResumeLayout(False)
        Me.bnDomain.PerformLayout()
        Me.tcPageAlias.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.ToolStripContainer5.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer5.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer5.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer5.ResumeLayout(False)
        Me.ToolStripContainer5.PerformLayout()
        CType(Me.dgvDomAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDomAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bnDomAliases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bnDomAliases.ResumeLayout(False)
        Me.bnDomAliases.PerformLayout()
        Me.tcPageCQs.ResumeLayout(False)
        Me.tcPageCustom.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.PerformLayout()
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tcPageLic.ResumeLayout(False)
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        Me.SplitContainer8.Panel1.ResumeLayout(False)
        Me.SplitContainer8.Panel1.PerformLayout()
        Me.SplitContainer8.Panel2.ResumeLayout(False)
        Me.SplitContainer8.Panel2.PerformLayout()
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer8.ResumeLayout(False)
        Me.SplitContainer7.Panel1.ResumeLayout(False)
        Me.SplitContainer7.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer7.ResumeLayout(False)
        Me.gbCurLic.ResumeLayout(False)
        Me.gbCurLic.PerformLayout()
        Me.gbNewLic.ResumeLayout(False)
        Me.gbNewLic.PerformLayout()
        Me.tcUsers.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.gbUserInfo.ResumeLayout(False)
        Me.gbDBInfo.ResumeLayout(False)
        Me.gbDBInfo.PerformLayout()
        Me.gbWindowsInfo.ResumeLayout(False)
        Me.gbWindowsInfo.PerformLayout()
        Me.gbEM.ResumeLayout(False)
        Me.gbEM.PerformLayout()
        Me.cmsUsers.ResumeLayout(False)
        Me.gbActivity.ResumeLayout(False)
        Me.gbActivity.PerformLayout()
        Me.gbSelection.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.bsDomVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsDomain.ResumeLayout(False)
        CType(Me.bsFSpec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsConfigDefault.ResumeLayout(False)
        CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsCQ.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
