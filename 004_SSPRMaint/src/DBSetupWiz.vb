' Runs a three-page setup wizard on its own STA thread. Step by step it checks the SQL Server
' location stored in the registry, the network share on that server, and the database file inside
' the share, then tests a connection. The status setters form a chain: setting RegVal recomputes
' RegStatus, whose setter recomputes the share status, whose setter recomputes the file status,
' whose setter finally retests the connection. As a result, every change refreshes everything
' after it. The caller starts the form with ShowSplashScreen, can fetch it with GetSetupWiz, and
' reads FinalDR once mreDBConnected is signaled during closing.
Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

Public Class DBSetupWiz

   ''' <summary>
   ''' Tab page indexes of the three wizard steps. The tab events and the Back and Next buttons
   ''' compare them with TabControl indexes, so their order has to match the page order in
   ''' TabControl1.
   ''' </summary>
   Private Enum TabIdx
      Reg = 0
      Share = 1
      File = 2
   End Enum

   Public Enum WizardClassicStyle
      AeroStyle
      BasicStyle
      Automatic
   End Enum

   ''' <summary>
   ''' Chooses the header look read by UseAeroStyle; Automatic defers to whether visual styles are
   ''' being rendered.
   ''' </summary>
   Private classicStyle As WizardClassicStyle = WizardClassicStyle.Automatic

   ''' <summary>
   ''' Polling period in milliseconds for the loops that wait for the wizard's window handle.
   ''' </summary>
   Private Const TIMER_INTERVAL As Integer = 50

   ''' <summary>
   ''' Shared flag that is True from just before the wizard thread starts until its handle exists.
   ''' While it is True, GetSetupWiz waits instead of returning a form that may be Nothing or may
   ''' lack a handle.
   ''' </summary>
   Private Shared AwaitingInit As Boolean
   ''' <summary>
   ''' UNC path of the database file, rebuilt by each DBFileExists call; the copy button writes to
   ''' it and the file status text shows it.
   ''' </summary>
   Private _DBFile As String
   Private _dbServerName As String = String.Empty
   ''' <summary>
   ''' Folder the empty-database file dialog opens in first; Load sets it to the Database folder
   ''' under the startup path.
   ''' </summary>
   Private EmptyDBInitialDir As String
   ''' <summary>
   ''' Connection string tested by SetupStatusCon. It is refreshed through Gbl.UpdateSQLConnString
   ''' when the database file is found, and replaced when a new registry value is saved on closing.
   ''' </summary>
   Public Property SQLConnString As String = String.Empty
   Private _dbInstanceName As String = String.Empty
   ''' <summary>
   ''' Shared reference set by ShowSplashScreen; FormClosing reads and updates its
   ''' RegistryBasedSQLConnString.
   ''' </summary>
   Public Shared f1 As f1Maint

   ''' <summary>
   ''' The single wizard instance; ShowSplashScreen does nothing while it is set, and
   ''' CloseSplashScreen clears it.
   ''' </summary>
   Private Shared frmDBSetupWiz As DBSetupWiz = Nothing
   Private Shared oThread As Thread = Nothing
   ''' <summary>
   ''' Signaled from FormClosing on every path that lets the form close, after FinalDR is set, so a
   ''' waiting thread can then read the outcome. As a manual-reset event it stays signaled until
   ''' something resets it.
   ''' </summary>
   Public Shared mreDBConnected As New System.Threading.ManualResetEvent(False)

   ''' <summary>
   ''' Returns the wizard. While a start is in progress it first spins in TIMER_INTERVAL steps, so
   ''' the caller gets a form whose handle exists and can accept Invoke. Once CloseSplashScreen has
   ''' run it returns Nothing.
   ''' </summary>
   Public Shared Function GetSetupWiz() As DBSetupWiz
      If AwaitingInit Then
         Do While IsNothing(frmDBSetupWiz) OrElse Not frmDBSetupWiz.IsHandleCreated
            Thread.Sleep(TIMER_INTERVAL)
         Loop
         AwaitingInit = False
      End If

      Return frmDBSetupWiz
   End Function

   ''' <summary>
   ''' Thread body: creates the form on the wizard thread so the window belongs to that thread, then
   ''' runs its message loop.
   ''' </summary>
   Private Shared Sub ShowForm()
      frmDBSetupWiz = New DBSetupWiz()
      ' As on the splash's thread: the connection check's worker reports back on this thread, not
      ' on the main thread that waits for the wizard (Mono's context posts to the main thread).
      ' Without AutoInstall the check's wait window, made on this thread, keeps this context.
      WindowsFormsSynchronizationContext.AutoInstall = False
      SynchronizationContext.SetSynchronizationContext(New DBSplashScreen.SplashContext(frmDBSetupWiz))
      Application.Run(frmDBSetupWiz)
      ' Application.Run blocks until the form closes; only then is automatic context installation
      ' turned back on for other forms.
      WindowsFormsSynchronizationContext.AutoInstall = True
   End Sub

   ''' <summary>
   ''' Starts the wizard on a background STA thread, as Windows Forms requires, and blocks the
   ''' caller until the form's handle exists so that later Invoke calls have a target. Because the
   ''' thread is a background thread, it does not keep the process alive by itself.
   ''' </summary>
   Public Shared Sub ShowSplashScreen(f1 As f1Maint)
      If frmDBSetupWiz IsNot Nothing Then
         Return
      End If

      DBSetupWiz.f1 = f1
      oThread = New Thread(AddressOf ShowForm)
      oThread.IsBackground = True
      oThread.SetApartmentState(ApartmentState.STA)
      ' Set before Start so that a GetSetupWiz call from another thread during start-up also
      ' waits.
      AwaitingInit = True
      oThread.Start()
      Do While IsNothing(frmDBSetupWiz) OrElse Not frmDBSetupWiz.IsHandleCreated
         Thread.Sleep(TIMER_INTERVAL)
      Loop
      AwaitingInit = False
   End Sub

   ''' <summary>
   ''' Closes the wizard from any thread: Invoke runs CloseSplash on the wizard thread and waits,
   ''' because a form may only be closed on its own thread. Close goes through FormClosing, which
   ''' can cancel it; the shared references are cleared either way.
   ''' </summary>
   Public Shared Sub CloseSplashScreen()
      ' Local copy, so the checks and calls below all act on one instance even if the shared field
      ' changes meanwhile.
      Dim frm As DBSetupWiz = frmDBSetupWiz
      If (frm IsNot Nothing) AndAlso (Not frm.IsDisposed) Then
         If frm.InvokeRequired Then
            Dim d As New System.Action(AddressOf frm.CloseSplash)
            frm.Invoke(d)
         Else
            frm.Close()
         End If
      End If
      oThread = Nothing
      frmDBSetupWiz = Nothing
   End Sub

   Private Sub CloseSplash()
      Me.Close()
   End Sub


   ''' <summary>
   ''' True for AeroStyle, or for Automatic when the application renders with visual styles;
   ''' BasicStyle yields False.
   ''' </summary>
   Private ReadOnly Property UseAeroStyle() As Boolean
      Get
         Return _
            (classicStyle = WizardClassicStyle.AeroStyle) Or
            (classicStyle = WizardClassicStyle.Automatic And Application.RenderWithVisualStyles)
      End Get
   End Property


   Public ReadOnly Property dbServerName As String
      Get
         Return _dbServerName
      End Get
   End Property
   Public ReadOnly Property dbInstanceName As String
      Get
         Return _dbInstanceName
      End Get
   End Property
   ''' <summary>
   ''' Outcome read by the starter after mreDBConnected is signaled. OK means a working connection
   ''' with the registry value kept or saved, Abort means the application should exit, and Cancel
   ''' means the registry write failed.
   ''' </summary>
   Public Property FinalDR As DialogResult

   ''' <summary>
   ''' Statuses are set through their backing fields rather than the properties, so none of the
   ''' setters' checks or control updates run before the form loads.
   ''' </summary>
   Public Sub New()
      InitializeComponent()

      Me._RegStatus = Gbl.DBState.Initial
      Me._ShrStatus = Gbl.DBState.Initial
      Me._FilStatus = Gbl.DBState.Initial
      Me._ConStatus = Gbl.DBState.Initial

      ' Fixed share name shown to the user; the same literal is used wherever the share's UNC path
      ' is built and when the share is created.
      Me.tbShareName.Text = "JalremexSSPRDB$"
      Me.SetStyles(Me.schdReg.Panel1, Me.tlblReg)
      Me.SetStyles(Me.schdShare.Panel1, Me.tlblShare)
      Me.SetStyles(Me.schdDBFile.Panel1, Me.tlblDBFile)
   End Sub

   ''' <summary>
   ''' The Aero look uses a 12-point regular header in a blue tone; the basic look uses 9-point bold
   ''' in the system text colour.
   ''' </summary>
   Private Sub SetStyles(header As SplitterPanel, headerLabel As Label)
      If (UseAeroStyle) Then
         headerLabel.Font = New Drawing.Font("Segoe UI", 12.0F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
         headerLabel.ForeColor = Color.FromArgb(19, 112, 171)
      Else
         headerLabel.Font = New Drawing.Font("Segoe UI", 9.0F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
         headerLabel.ForeColor = SystemColors.ControlText
      End If
   End Sub


   Private initialRegVal As String = String.Empty
   Private initialShrPath As String = String.Empty
   Private _RegVal As String = String.Empty
   ''' <summary>
   ''' Registry value in the form computer\instance. The setter trims it, mirrors it into tbRegVal
   ''' and splits it on the backslash. Only when there are exactly two parts does it store the
   ''' server and instance and start the status chain.
   ''' </summary>
   Public Property RegVal As String
      Get
         Return _RegVal
      End Get
      Set(value As String)
         ' The value must not be Nothing, since Trim is called on it directly.
         value = value.Trim()
         tbRegVal.Text = value
         _RegVal = value

         Dim vals() As String

         vals = value.Split("\")
         ' Example: "SRV1\SQLExpress" gives two parts and passes, while "SRV1" or "SRV1\A\B"
         ' throws. A blank value returns quietly and leaves the previous server, instance and
         ' statuses as they were.
         If vals.Length <> 2 Then
            If Not String.IsNullOrWhiteSpace(value) Then
               Throw New ApplicationException("Invalid registry value specified (" & value & ")")
            End If

            Return
         End If

         Dim cn As String = vals(0)
         ' A dot means the local machine, so "." becomes My.Computer.Name and the share and file
         ' paths use the real name.
         If cn = "." Then
            cn = My.Computer.Name
         End If
         _dbServerName = cn
         _dbInstanceName = vals(1)

         ' Starts the chain of checks (registry, share, file, connection), with each status setter
         ' calling the next check.
         SetupStatusReg()
      End Set
   End Property

   Private _ShrVal As String = String.Empty
   ''' <summary>
   ''' Setting stores the trimmed value and reruns the share check, which then overwrites it with
   ''' the UNC path derived from the server name.
   ''' </summary>
   Public Property ShrVal As String
      Get
         Return _ShrVal
      End Get
      Set(value As String)
         value = value.Trim
         _ShrVal = value

         SetupStatusShr()
      End Set
   End Property


   ''' <summary>
   ''' A blank value is Undetermined; otherwise the server part has to pass Gbl.ComputerExists to be
   ''' Good, and failing it makes the status Bad.
   ''' </summary>
   Private Sub SetupStatusReg()
      If String.IsNullOrWhiteSpace(Me._RegVal) Then
         RegStatus = Gbl.DBState.Undetermined
      ElseIf Gbl.ComputerExists(Me._dbServerName) Then
         RegStatus = Gbl.DBState.Good
      Else
         RegStatus = Gbl.DBState.Bad
      End If
   End Sub

   Private _RegStatus As Gbl.DBState
   ''' <summary>
   ''' Besides storing the status, the setter gates Next while the registry page shows and updates
   ''' the status box. It then reruns the share check so that every later status follows this one.
   ''' </summary>
   Public Property RegStatus As Gbl.DBState
      Get
         Return Me._RegStatus
      End Get
      Set(value As Gbl.DBState)
         Me._RegStatus = value

         If Me.TabControl1.SelectedTab Is tpgReg Then
            btnNext.Enabled = (value = Gbl.DBState.Good)
         End If

         Me.ReportStatus(Me.tbStsReg, value, "Registry status: Undetermined", _
                         String.Format("Registry status: {0} is a valid computer name", _dbServerName), _
                         String.Format("Registry status: {0} is not a computer that responds to ping", _dbServerName))

         Me.SetupStatusShr()
      End Set
   End Property


   ''' <summary>
   ''' Unless the registry status is Good, the share value is cleared and marked Undetermined.
   ''' Otherwise the expected path \\server\share\ is probed. If it exists, Gbl.GetSharePath fills
   ''' tbSharePath with the folder behind it, and the first non-blank result is kept in
   ''' initialShrPath.
   ''' </summary>
   Private Sub SetupStatusShr()
      Dim exists As Boolean = False
      If Me.RegStatus <> Gbl.DBState.Good Then
         Me._ShrVal = String.Empty
         Me.ShrStatus = Gbl.DBState.Undetermined
         tbShareNameCur.Text = Me._ShrVal
         Return
      Else
         Me._ShrVal = String.Format("\\{0}\{1}\", _dbServerName, "JalremexSSPRDB$")

         exists = My.Computer.FileSystem.DirectoryExists(Me._ShrVal)
         If exists Then
            Me.tbSharePath.Text = Gbl.GetSharePath(_dbServerName, Me._ShrVal)

            If String.IsNullOrWhiteSpace(initialShrPath) Then
               initialShrPath = Me.tbSharePath.Text.Trim
            End If
         End If
      End If

      ' Convert.ToInt32 maps False to 0 and True to 1 (unlike CInt, which gives -1 for True), so
      ' the cast yields DBState value 1 for a missing share and 2 for an existing one.
      Me.ShrStatus = CType(Convert.ToInt32(exists) + 1, Gbl.DBState)
      ' Changing this text raises tbShareNameCur_TextChanged only if the text differs from before,
      ' which re-gates the copy button.
      tbShareNameCur.Text = Me._ShrVal
   End Sub

   Private _ShrStatus As Gbl.DBState
   ''' <summary>
   ''' Reports the status using the current tbSharePath text, gates Next on the share page and
   ''' enables copying only when the share is Good and a template is chosen. It then reruns the file
   ''' check.
   ''' </summary>
   Public Property ShrStatus As Gbl.DBState
      Get
         Return Me._ShrStatus
      End Get
      Set(value As Gbl.DBState)
         Me._ShrStatus = value

         Me.ReportStatus(Me.tbStsShare, value, "Share status: Undetermined", _
                         String.Format("Share status: Share exists on {0} as {1}", _dbServerName, tbSharePath.Text), _
                         String.Format("Share status: Share does not exist on {0}", _dbServerName))

         If Me.TabControl1.SelectedTab Is tpgShare Then
            btnNext.Enabled = (value = Gbl.DBState.Good)
         End If

         btnInitDB.Enabled = (value = Gbl.DBState.Good AndAlso Not String.IsNullOrWhiteSpace(tbEmptyDBSource.Text))

         Me.SetupStatusFil()
      End Set
   End Property


   ''' <summary>
   ''' Runs even when the share is not Good; the probe then uses a path built from whatever server
   ''' name is set. When the file exists, the connection string is refreshed from the registry value
   ''' before the connection test further along the chain.
   ''' </summary>
   Private Sub SetupStatusFil()
      Dim exists As Boolean = DBFileExists(Me._dbServerName)

      If exists Then
         Me.SQLConnString = Gbl.UpdateSQLConnString(Me.SQLConnString, Me._RegVal, True)
      End If

      ' Same mapping as the share status: value 1 when the file is missing, 2 when it is present.
      Me.FilStatus = CType(Convert.ToInt32(exists) + 1, Gbl.DBState)
   End Sub

   Private _FilStatus As Gbl.DBState
   ''' <summary>
   ''' Gates Next on the file page, reports the path held in _DBFile, then retests the connection.
   ''' </summary>
   Public Property FilStatus As Gbl.DBState
      Get
         Return Me._FilStatus
      End Get
      Set(value As Gbl.DBState)
         Me._FilStatus = value

         If Me.TabControl1.SelectedTab Is tpgDBFile Then
            btnNext.Enabled = (value = Gbl.DBState.Good)
         End If

         Me.ReportStatus(Me.tbStsDBFile, value, "DB-file status: Undetermined", _
                         String.Format("DB-file status: File exists: {0}", _DBFile), _
                         String.Format("DB-file status: File not found: {0}", _DBFile))

         Me.SetupStatusCon()
      End Set
   End Property

   ''' <summary>
   ''' The connection is tried only when the registry, share and file statuses are all Good; any
   ''' other combination becomes Undetermined without contacting the server. The result and the
   ''' string tried are written to the event log.
   ''' </summary>
   Private Sub SetupStatusCon()
      Dim connected As Boolean

      If (Me.RegStatus <> Gbl.DBState.Good) OrElse _
            (Me.ShrStatus <> Gbl.DBState.Good) OrElse _
            (Me.FilStatus <> Gbl.DBState.Good) Then
         Me.ConStatus = Gbl.DBState.Undetermined
         Return
      End If

      connected = Gbl.CheckDBConnectionStatus(Me.SQLConnString, True, 0, Me, False)

      Gbl.EL1.WriteEntry(String.Format("Got {0} with conn string={1}", connected.ToString, Me.SQLConnString), EventLogEntryType.Information)

      ' Value 1 for a failed connection, 2 for a working one.
      Me.ConStatus = CType(Convert.ToInt32(connected) + 1, Gbl.DBState)
   End Sub

   Private _ConStatus As Gbl.DBState
   ''' <summary>
   ''' As the last link of the chain, this setter fixes tbRegVal's final colour: ReportStatus
   ''' colours it too, but the branch below then sets it again from the connection result.
   ''' </summary>
   Public Property ConStatus As Gbl.DBState
      Get
         Return Me._ConStatus
      End Get
      Set(value As Gbl.DBState)
         Me._ConStatus = value

         Me.ReportStatus(Me.tbStsDBConn, value, "DB-connection status: Undetermined", _
                         String.Format("DB-connection status: Connection to {0} is OK", _RegVal), _
                         String.Format("DB-connection status: Unable to connect to DB on {0}", _RegVal))

         If value = Gbl.DBState.Bad Then
            Me.tbRegVal.BackColor = My.Settings.StatusBadColor

         ElseIf value = Gbl.DBState.Good Then
            Me.tbRegVal.BackColor = My.Settings.StatusGoodColor

         Else
            Me.tbRegVal.BackColor = SystemColors.Window

         End If
      End Set
   End Property

   ''' <summary>
   ''' Colours the given status box and tbRegVal, and sets the box's text and tooltip to the message
   ''' for Bad, Good or Undetermined. Initial matches no case, so the controls keep their current
   ''' look.
   ''' </summary>
   Private Sub ReportStatus(tb As TextBox, sts As Gbl.DBState, ud As String, gd As String, bd As String)
      Select Case sts
         Case Gbl.DBState.Bad
            Me.tbRegVal.BackColor = My.Settings.StatusBadColor
            tb.BackColor = My.Settings.StatusBadColor
            tb.Text = bd
            Me.ToolTip1.SetToolTip(tb, bd)

         Case Gbl.DBState.Good
            Me.tbRegVal.BackColor = My.Settings.StatusGoodColor
            tb.BackColor = My.Settings.StatusGoodColor
            tb.Text = gd
            Me.ToolTip1.SetToolTip(tb, gd)

         Case Gbl.DBState.Undetermined
            Me.tbRegVal.BackColor = SystemColors.Window
            tb.BackColor = SystemColors.Window
            tb.Text = ud
            Me.ToolTip1.SetToolTip(tb, ud)

      End Select
   End Sub


   ''' <summary>
   ''' Stores \\server\share\ plus Gbl.DBFileName in _DBFile as a side effect, so the copy button
   ''' and the status text use the path from the most recent check.
   ''' </summary>
   Private Function DBFileExists(cn As String) As Boolean
      _DBFile = String.Format("\\{0}\{1}\{2}", cn, "JalremexSSPRDB$", Gbl.DBFileName)

      Return My.Computer.FileSystem.FileExists(_DBFile)
   End Function


   ''' <summary>
   ''' Applies the stored value through RegVal, which runs the whole status chain before the
   ''' TextChanged handler is attached, so that assignment does not pass through
   ''' tbRegVal_TextChanged.
   ''' </summary>
   Private Sub DBSetupWizard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Dim RegVal As String = Gbl.ReadRegistryValue()
      If Not String.IsNullOrWhiteSpace(RegVal) Then
         Me.RegVal = RegVal
      End If
      ' Snapshot compared in FormClosing to decide whether a changed value needs saving.
      Me.initialRegVal = Me.RegVal

      With tbRegVal
         AddHandler .TextChanged, AddressOf tbRegVal_TextChanged

         If String.IsNullOrWhiteSpace(Me._RegVal) Then
            ' With nothing stored, a local SQLExpress default is offered in the text box only.
            ' RegVal stays blank, so the statuses remain Initial until the user applies a value.
            .Text = My.Computer.Name & "\SQLExpress"
         End If

         ' Enabled only when the text is non-blank and differs from the stored value, ignoring
         ' case; for the offered default, this means it starts enabled.
         btnRegUpdate.Enabled = (Not String.IsNullOrWhiteSpace(.Text)) AndAlso (Not String.Equals(Me.initialRegVal, .Text, StringComparison.OrdinalIgnoreCase))
      End With


      ' Baseline for EnablebtnShareUpdate, holding any folder the share check put into tbSharePath
      ' during the assignment above.
      Me.initialShrPath = Me.tbSharePath.Text
      EnablebtnShareUpdate()

      Dim _startupPath As String
      Dim _EmptyDBInitialDir As String
      Dim epfn As String

      _startupPath = Application.StartupPath
      ' The empty-database template is looked for in a Database folder next to the executable. If
      ' found, it is preselected, which raises tbEmptyDBSource_TextChanged.
      _EmptyDBInitialDir = IO.Path.Combine(_startupPath, "Database")
      Me.EmptyDBInitialDir = _EmptyDBInitialDir
      epfn = IO.Path.Combine(_EmptyDBInitialDir, "JalremexSSPREmptyDB.mdf")

      If My.Computer.FileSystem.FileExists(epfn) Then
         Me.tbEmptyDBSource.Text = epfn
      End If
   End Sub


   ''' <summary>
   ''' Lets the user pick the template file, starting in the Database folder; cancelling keeps the
   ''' current choice.
   ''' </summary>
   Private Sub btnLocEmptyDB_Click(sender As Object, e As EventArgs) Handles btnLocEmptyDB.Click
      With Me.ofdEmptyDB
         .InitialDirectory = Me.EmptyDBInitialDir
         If .ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.tbEmptyDBSource.Text = .FileName
         End If
      End With
   End Sub

   Private Sub tbSharePath_TextChanged(sender As Object, e As EventArgs) Handles tbSharePath.TextChanged
      EnablebtnShareUpdate()
   End Sub

   ''' <summary>
   ''' The share can be created only from a non-blank folder that is neither the share's own UNC
   ''' path nor the folder it already points to. Example: with the share at D:\Data, typing D:\data
   ''' keeps the button off, because the comparison ignores case.
   ''' </summary>
   Private Sub EnablebtnShareUpdate()
      Dim newVal As String = Me.tbSharePath.Text.Trim()

      Me.btnShareUpdate.Enabled = (Not String.IsNullOrWhiteSpace(newVal)) AndAlso _
                     (Not String.Equals(newVal, Me._ShrVal, StringComparison.OrdinalIgnoreCase)) AndAlso _
                     (Not String.Equals(newVal, Me.initialShrPath, StringComparison.OrdinalIgnoreCase))
   End Sub

   ''' <summary>
   ''' Attached in Load. The update button is enabled for any non-blank text, while the share-folder
   ''' controls follow RegStatus, which reflects the last applied value rather than the text being
   ''' typed.
   ''' </summary>
   Private Sub tbRegVal_TextChanged(sender As Object, e As EventArgs)
      Dim tb As TextBox = sender
      Dim enableShare As Boolean

      btnRegUpdate.Enabled = Not String.IsNullOrWhiteSpace(tb.Text)

      enableShare = (RegStatus = Gbl.DBState.Good)
      Me.btnSharePath.Enabled = enableShare
      Me.tbSharePath.Enabled = enableShare
   End Sub


   ''' <summary>
   ''' Re-gates the copy button whenever the displayed share path changes, using the same rule as
   ''' the ShrStatus setter.
   ''' </summary>
   Private Sub tbShareNameCur_TextChanged(sender As Object, e As EventArgs) Handles tbShareNameCur.TextChanged
      Dim EnableDBStuff As Boolean = (Me.ShrStatus = Gbl.DBState.Good)

      Me.btnInitDB.Enabled = EnableDBStuff AndAlso Not String.IsNullOrWhiteSpace(tbEmptyDBSource.Text)
   End Sub

   ''' <summary>
   ''' For the local server the browser starts at the existing folder if it exists. For a remote
   ''' server it starts there only if that folder lies under \\server\, otherwise at \\server\
   ''' itself.
   ''' </summary>
   Private Sub btnSharePath_Click(sender As Object, e As EventArgs) Handles btnSharePath.Click
      Dim Path As String

      With Me.FolderBrowserDialog1
         Dim isLocal As Boolean = Me._dbServerName.Equals(My.Computer.Name, StringComparison.OrdinalIgnoreCase)
         Dim rootUNC As String = String.Format("\\{0}\", Me._dbServerName)
         Dim existingPath As String = Me.tbSharePath.Text.Trim()
         Dim validExistingPath As Boolean
         Dim startDir As String = String.Empty

         validExistingPath = Not String.IsNullOrWhiteSpace(existingPath) AndAlso My.Computer.FileSystem.DirectoryExists(existingPath)

         If isLocal Then
            If validExistingPath Then
               startDir = existingPath
            End If
         Else
            If validExistingPath AndAlso existingPath.StartsWith(rootUNC) Then
               startDir = existingPath
            Else
               startDir = rootUNC
            End If
         End If

         .SelectedPath = startDir
         If .ShowDialog() = Windows.Forms.DialogResult.OK Then
            path = .SelectedPath
            ' Local paths are accepted as they are; UNC paths have to start with \\server\,
            ' compared case-sensitively. Example: for server SRV1, C:\Data and \\SRV1\Data are
            ' accepted but \\SRV2\Data is rejected.
            If Not path.StartsWith("\\") OrElse path.StartsWith(rootUNC) Then
               Me.tbSharePath.Text = path
               ' Makes Enter trigger share creation for the chosen folder.
               Me.AcceptButton = Me.btnShareUpdate
            Else
               MessageBox.Show(String.Format("Selected path for the share MUST be on the computer pointed to by the registry entry above ({0}).", Me._dbServerName),
                               "Chosen path is on the wrong system",
                               MessageBoxButtons.OK, MessageBoxIcon.Error)
               .SelectedPath = startDir
            End If
         End If

      End With
   End Sub

   ''' <summary>
   ''' Validates the folder (non-blank, not the share's own UNC path, existing) before asking
   ''' Gbl.CreateShare to share it. An empty result string means success; any other text is the
   ''' error to show.
   ''' </summary>
   Private Sub btnShareUpdate_Click(sender As Object, e As EventArgs) Handles btnShareUpdate.Click
      Dim path As String = Me.tbSharePath.Text.Trim

      If String.IsNullOrWhiteSpace(path) Then
         MessageBox.Show("Please provide a path for the share",
                         "Share Path Required")
         Me.tbSharePath.Focus()
         Return
      End If

      If String.Equals(path, Me._ShrVal, StringComparison.OrdinalIgnoreCase) Then
         MessageBox.Show(String.Format("{1} is the name of the share.{0}{0}Please provide the folder path to which the share should point.",
                                       vbCrLf, path),
                         "File-System Path Required")
         Me.btnSharePath.Focus()
         Return
      End If


      If Not My.Computer.FileSystem.DirectoryExists(path) Then
         MessageBox.Show(String.Format("The path ""{1}"" does not exist.{0}{0}A valid file-system path for the share is required",
                                       vbCrLf, path),
                         "Folder for share does not exist")
         Me.btnSharePath.Focus()
         Return
      End If

      Dim result As String = Gbl.CreateShare(path, "JalremexSSPRDB$", Me.tbShareDesc.Text.Trim)

      If String.IsNullOrWhiteSpace(result) Then
         MessageBox.Show(String.Format("Share {0} successfully created as {1}", "JalremexSSPRDB$", path))
      Else
         MessageBox.Show(result, "Unable to create share",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If

      ' The share check reruns whatever the outcome, cascading through the file and connection
      ' checks and refreshing every status box.
      Me.SetupStatusShr()
   End Sub

   ''' <summary>
   ''' Copies the chosen template to the path last computed by DBFileExists. A template that no
   ''' longer exists is skipped without a message, and copy failures show the full exception text.
   ''' The file check reruns afterwards in every case past the blank check.
   ''' </summary>
   Private Sub btnInitDB_Click(sender As Object, e As EventArgs) Handles btnInitDB.Click
      Dim EmptyMDF As String = Me.tbEmptyDBSource.Text

      If String.IsNullOrWhiteSpace(EmptyMDF) Then
         MessageBox.Show(String.Format("Please locate {0} before trying to copy it", "JalremexSSPREmptyDB.mdf"),
                         "File not yet located",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
         Return
      End If

      EmptyMDF = EmptyMDF.Trim
      If My.Computer.FileSystem.FileExists(EmptyMDF) Then
         Try
            MessageBox.Show(String.Format("Copying {0} to {1}", EmptyMDF, Me._DBFile))
            ' OnlyErrorDialogs hides the progress dialog and shows a dialog only if the copy
            ' fails.
            FileIO.FileSystem.CopyFile(EmptyMDF, Me._DBFile, FileIO.UIOption.OnlyErrorDialogs)
         Catch ex As Exception
            MessageBox.Show(String.Format("Please correct the following exception and try again:{0}{1}", vbCrLf, ex.ToString),
                         "Exception Copying File",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
         End Try
      End If
      Me.SetupStatusFil()
   End Sub

   ''' <summary>
   ''' Leaving the registry page is cancelled until RegStatus is Good, so neither tab clicks nor
   ''' Next can reach the other pages before then.
   ''' </summary>
   Private Sub TabControl1_Deselecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Deselecting

      Select Case e.TabPageIndex
         Case CInt(TabIdx.Reg)
            If Me.RegStatus <> Gbl.DBState.Good Then
               e.Cancel = True
            End If

         Case CInt(TabIdx.Share)

         Case CInt(TabIdx.File)

      End Select
   End Sub

   ''' <summary>
   ''' Entering the file page is cancelled unless the share is Good; this covers tab clicks as well
   ''' as the Next button.
   ''' </summary>
   Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Selecting

      Select Case e.TabPageIndex
         Case CInt(TabIdx.Reg)


         Case CInt(TabIdx.Share)

         Case CInt(TabIdx.File)
            If Me.ShrStatus <> Gbl.DBState.Good Then
               e.Cancel = True
            End If
      End Select
   End Sub

   ''' <summary>
   ''' Sets up navigation for the page now showing: Back is hidden on the first page, and on the
   ''' last page Next becomes Done, which needs a working connection.
   ''' </summary>
   Private Sub TabControl1_Selected(sender As Object, e As TabControlEventArgs) Handles TabControl1.Selected

      Select Case e.TabPageIndex
         Case CInt(TabIdx.Reg)
            btnBack.Visible = False
            btnNext.Text = "Next"
            btnNext.Enabled = (Me.RegStatus = Gbl.DBState.Good)

         Case CInt(TabIdx.Share)
            btnBack.Visible = True
            btnNext.Text = "Next"
            btnNext.Enabled = (Me.ShrStatus = Gbl.DBState.Good)
            btnSharePath.Enabled = (Me.RegStatus = Gbl.DBState.Good)

         Case CInt(TabIdx.File)
            btnBack.Visible = True
            btnNext.Text = "Done"
            btnNext.Enabled = (Me.ConStatus = Gbl.DBState.Good)

            btnInitDB.Enabled = (Me.ShrStatus = Gbl.DBState.Good AndAlso Not String.IsNullOrWhiteSpace(tbEmptyDBSource.Text))
      End Select
   End Sub

   ''' <summary>
   ''' Moves one page back; on the first page it does nothing.
   ''' </summary>
   Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
      Dim tc As TabControl = Me.TabControl1
      Dim idx As Integer = tc.SelectedIndex

      If idx > TabIdx.Reg Then
         tc.SelectedIndex = idx - 1
      End If
   End Sub

   ''' <summary>
   ''' On the last page, Done closes the form, which leaves the outcome to FormClosing.
   ''' </summary>
   Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
      Dim tc As TabControl = Me.TabControl1
      Dim idx As Integer = tc.SelectedIndex

      If idx < TabIdx.File Then
         tc.SelectedIndex = idx + 1
      Else
         Me.Close()
      End If
   End Sub

   ''' <summary>
   ''' Without a working connection, the user can retry, which keeps the form open, or give up,
   ''' which gives Abort. With a working connection, an unchanged registry value gives OK. A changed
   ''' value prompts to save: Yes writes it, No leads to the exit message and Abort, and Cancel
   ''' keeps the form open.
   ''' </summary>
   Private Sub DBSetupWiz_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
      If Me.ConStatus <> Gbl.DBState.Good Then
         Const msg As String = "The current connection to the database is not valid.{0}{0}" &
                               "The connection string is:{0}{0}" &
                               "{1}{0}{0}" &
                               "Cancelling will cause the application to exit."

         ' Any answer except Retry falls through to the exit message at the end, which sets Abort.
         Select Case MessageBox.Show(String.Format(msg, vbCrLf, DBSetupWiz.f1.RegistryBasedSQLConnString), _
                                     "Unable to connect to the database", MessageBoxButtons.RetryCancel)
            Case Windows.Forms.DialogResult.Retry
               e.Cancel = True
               Return
         End Select
      Else

         If String.Equals(Me.initialRegVal, Me.RegVal, StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show(String.Format("Note: The current registry value (""{0}"") has been left unchanged", RegVal),
                            "Registry Value Unchanged",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Nothing needs saving, so the run continues with the value already in the registry.
            Me.FinalDR = Windows.Forms.DialogResult.OK
            mreDBConnected.Set()
            Return

         Else
            Dim msg As String = String.Format("The new registry value ({1}) has not yet been saved.{0}" &
                               " Answer 'Yes' to save the new value to the registry.{0}" &
                               " Answer 'No' to exit the application without saving the new registry value.{0}" &
                               " Answer 'Cancel' to leave this window open so you can adjust the settings.{0}{0}" &
                               "Do you want to save the new registry value?",
                               vbCrLf, RegVal)
            Select Case MessageBox.Show(msg, "New Registry Value Not Yet Saved", MessageBoxButtons.YesNoCancel)
               ' No has no action of its own: control leaves both Ifs and reaches the exit message
               ' below, which ends with Abort.
               Case Windows.Forms.DialogResult.No
                  ' Exit without saving

               Case Windows.Forms.DialogResult.Cancel
                  e.Cancel = True
                  Return


               Case Else
                  ' After a successful write, the connection string in the application config is
                  ' rewritten. An Abort from that step ends the wizard with Abort; otherwise the
                  ' new string goes to f1 and to this form.
                  If Gbl.WriteReg(RegVal) Then
                     tbRegVal.Text = RegVal
                     Dim wcsar = Gbl.WriteCS2AppConfig(RegVal)
                     If wcsar.dr = Windows.Forms.DialogResult.Abort Then
                        Me.FinalDR = Windows.Forms.DialogResult.Abort
                        mreDBConnected.Set()
                        Return
                     Else
                        DBSetupWiz.f1.RegistryBasedSQLConnString = wcsar.newSQLcs
                        Me.SQLConnString = wcsar.newSQLcs

                     End If

                     ' Reading the value back and assigning RegVal reruns the whole status chain
                     ' against what the registry now holds.
                     Dim newRegVal As String = Gbl.ReadRegistryValue()

                     tbRegVal.Text = newRegVal
                     RegVal = newRegVal
                     Me.FinalDR = Windows.Forms.DialogResult.OK

                  Else
                     ' When the registry write fails, the wizard still closes, reporting Cancel.
                     Me.FinalDR = Windows.Forms.DialogResult.Cancel
                  End If
                  mreDBConnected.Set()
                  Return

            End Select
         End If
      End If

      ' Reached when the connection is not Good and the user did not retry, or when the user
      ' declined to save a changed value.
      MessageBox.Show("No connection to the database could be made so application will exit.", "Unable to connect to database",
                        MessageBoxButtons.OK, MessageBoxIcon.Error
                        )
      Me.FinalDR = Windows.Forms.DialogResult.Abort
      mreDBConnected.Set()
   End Sub

   ''' <summary>
   ''' Checks that the typed value splits into exactly two parts with a non-blank computer part
   ''' before applying it. Applying changes only the in-memory value and statuses; the registry is
   ''' written only on closing, and only if the user agrees.
   ''' </summary>
   Private Sub btnRegUpdate_Click(sender As Object, e As EventArgs) Handles btnRegUpdate.Click
      Dim regValU As String = Me.tbRegVal.Text.Trim()

      If String.IsNullOrWhiteSpace(regValU) Then
         MessageBox.Show("A registry value is required", "Value Required", MessageBoxButtons.OK, MessageBoxIcon.Error)
         Return
      End If

      Dim vals() As String

      vals = regValU.Split("\")
      If vals.Length <> 2 OrElse String.IsNullOrWhiteSpace(vals(0)) Then
         MessageBox.Show("Registry value must use the format computer\SQLinstance e.g. MYCOMPUTER\SQLExpress", _
                         "Incorrect Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
         Return
      End If

      Me.RegVal = regValU
   End Sub


   ''' <summary>
   ''' Same gate as the ShrStatus setter and tbShareNameCur_TextChanged: copying needs a Good share
   ''' and a chosen template.
   ''' </summary>
   Private Sub tbEmptyDBSource_TextChanged(sender As Object, e As EventArgs) Handles tbEmptyDBSource.TextChanged
      Dim EnableDBStuff As Boolean = (Me.ShrStatus = Gbl.DBState.Good)

      Me.btnInitDB.Enabled = EnableDBStuff AndAlso Not String.IsNullOrWhiteSpace(tbEmptyDBSource.Text)
   End Sub

End Class
