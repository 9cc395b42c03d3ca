' Runs the maintenance form's startup in a fixed order, from the database check through loading
' settings and grids to applying command-line options. Load first checks the database connection
' and falls back to the setup wizard if it fails, then reads the schema version and runs any
' pending migrations through the migration dialog. It then reads settings from the database, fills
' the grids, and applies command-line options given as option/value pairs, which can change
' configuration or domains and can close the form without showing it. Every failure sets _exitCode
' before Close, so the caller can tell how startup ended. Shown runs only after a successful Load
' and handles the license check, an optional V2 import with its results email, and the status bar
' text.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.DirectoryServices.AccountManagement

Partial Public Class f1Maint
    Inherits Form

    Private Sub f1Maint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Each email checkbox's Tag carries its own file dialog, subject box and file-name box, so
        ' one handler can serve both checkboxes.
        CkbEMDelQs.Tag = New ckbTag(ofdEMDelQs, tbEMDelQsSubj, tbEMDelQFN)
        ckbEMRemove.Tag = New ckbTag(ofdEMRemove, tbEMRemoveSubj, tbEMRemFN)
        ' Mono gives every TextBox a ContextMenu of its own, shown instead of its ContextMenuStrip.
        tbEMDelQsSubj.ContextMenu = Nothing : tbEMRemoveSubj.ContextMenu = Nothing

        ' _newFailed is set before Load runs; when it is true the form closes at once, before any
        ' database work.
        Gbl.EL1.WriteEntry("Starting Load with newFailed=" & _newFailed.ToString)
        If _newFailed Then
            Close()
            Exit Sub
        End If

        ' Without a registry connection string nothing below can reach the database, so the form
        ' closes with BadConfigLoad.
        If String.IsNullOrWhiteSpace(RegistryBasedSQLConnString) Then
            Dim msg As String = "Debug: In Load with empty connection string so closing"
            Gbl.EL1.WriteEntry(msg)
            MessageBox.Show(msg)
            _exitCode = ExitCode.BadConfigLoad
            Close()
            Exit Sub
        End If

        Dim msgX As String
        Dim addlMsg As String = String.Empty

        'Initial folder for the custom file dialog
        ofdCustomFile.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

#Region "Check DB connection"

        ' We try 3 times because new IIS installations can see the SQL DB start after the app
        ' so we wind up with a timeout before the DB connection in fact succeeds
        Dim quietFlag As Boolean = Not String.IsNullOrWhiteSpace(v2Import)
        ' quietFlag is True whenever a V2 import was requested. If the connection check fails, the
        ' setup wizard takes over from the splash screen and this thread blocks on mreDBConnected
        ' until the wizard signals it.
        If Not CheckDBConnectionStatus(RegistryBasedSQLConnString, False, SplashSeconds, Me, quietFlag) Then
            DBSplashScreen.CloseSplashScreen()
            DBSetupWiz.ShowSplashScreen(Me)

            DBSetupWiz.mreDBConnected.WaitOne()         'We're now waiting in this form for the setup wiz to close, then we'll continue

            Dim dbSetup As DBSetupWiz = DBSetupWiz.GetSetupWiz
            Dim DR As DialogResult = dbSetup.FinalDR
            ' Any wizard result other than OK is stored in f2LocateDBdr and ends startup with
            ' ExitCode.BadDB.
            If DR <> Windows.Forms.DialogResult.OK Then
                f2LocateDBdr = DR
                _exitCode = ExitCode.BadDB
                Close()
                Exit Sub
            End If
        End If

#End Region

        Try
            Using DB1Ents As New Database1Entities(DB1EConnectionString)
                Try
                    Dim conn As IDbConnection = DB1Ents.Database.Connection

                    Dim olddbvers As Integer
                    ' The context's connection is opened by hand because the raw commands below,
                    ' and the migration dialog, share this one connection.
                    If conn.State <> ConnectionState.Open Then conn.Open()

                    Using DBcmd As IDbCommand = conn.CreateCommand
                        DBcmd.CommandType = CommandType.Text

                        ' A database with no Settings table is treated as schema version 0, so
                        ' every migration from the start is pending.
                        If Not VersionManager.SettingsTableExists(DBcmd) Then
                            olddbvers = 0
                        Else
                            DBcmd.CommandText = String.Format("SELECT Value FROM dbo.Settings WHERE Name = 'Version'")
                            Dim vs As String = DBcmd.ExecuteScalar
                            ' TryParse leaves olddbvers at 0 when the stored value is missing or
                            ' not numeric, which again makes every migration pending.
                            Integer.TryParse(vs, olddbvers)
                            If olddbvers = 1 Then olddbvers = 15    'Hack because of error in original version 1 migration
                        End If

                        ' _oldDbVers keeps the version found before migration, and
                        ' LoadAppConfigFromDB receives it later through OldDBVers.
                        _oldDbVers = olddbvers

                        Gbl.EL1.WriteEntry("Current DB schema version is " & olddbvers, EventLogEntryType.Information)

                        Dim DBmigs As IReadOnlyList(Of Migration) = VersionManager.GetNewMigrations(olddbvers)
                        Dim cnt As Integer = DBmigs.Count

                        If cnt > 0 Then
                            Gbl.EL1.WriteEntry("DB migrations found: " & DBmigs.Count.ToString, EventLogEntryType.Information)
                            DBSplashScreen.CloseSplashScreen()
                            DBSetupWiz.CloseSplashScreen()

                            ' The dialog runs the migrations on this same connection and command.
                            ' newDBvers is set to 37, and finishing with finalDBVers equal to 37
                            ' is the only result counted as success.
                            Dim f2dbm As New f2DBMig
                            f2dbm.newDBvers = 37
                            f2dbm.oldDBvers = olddbvers
                            f2dbm.AppVersion = My.Application.Info.Version.ToString
                            f2dbm.DbInitCat = dbInitCat
                            f2dbm.conn = conn
                            f2dbm.DBcmd = DBcmd
                            f2dbm.migrations = DBmigs
                            f2dbm.ShowDialog()

                            Dim finalDBvers As Integer = f2dbm.finalDBVers
                            If finalDBvers <> 37 Then
                                Dim ds As String = finalDBvers.ToString
                                ' Results of zero or below are codes of f2DBMig.MigResults and are
                                ' shown by their enum names; a positive result other than 37 is
                                ' shown as its number.
                                If finalDBvers <= 0 Then
                                    Dim e2 As f2DBMig.MigResults = CType(finalDBvers, f2DBMig.MigResults)
                                    ds = e2.ToString
                                End If

                                ' A result of 0 only shows a notice and lets Load continue, while
                                ' any other mismatch closes the form with FailedDBMigration.
                                If finalDBvers = 0 Then
                                    addlMsg = "DB migration not needed - Please start Central Service and IIS Application Pool as needed."
                                    Gbl.EL1.WriteEntry(addlMsg, EventLogEntryType.Information)
                                    MessageBox.Show(addlMsg, "DB Migration Not Needed")
                                Else
                                    addlMsg = "DB migrations failed, code " & ds & ". You will need to restore the DB and revert to your prior working version of SSPR before SSPR will function."
                                    Gbl.EL1.WriteEntry(addlMsg, EventLogEntryType.Error)
                                    MessageBox.Show(addlMsg, "DB Migration Failed")
                                    _exitCode = ExitCode.FailedDBMigration
                                    Me.Close()
                                    Exit Sub
                                End If
                            Else
                                addlMsg = "DB migration succeeded" & vbCrLf & vbCrLf &
                                    "The upgraded maintenance program should open when you close this window." & vbCrLf & vbCrLf &
                                    "Please remember to start the new Central Service." & vbCrLf & vbCrLf &
                                    "The upgraded website will need its IIS Application Pool restarted as well."
                                Gbl.EL1.WriteEntry(addlMsg, EventLogEntryType.Information)
                                MessageBox.Show(addlMsg, "DB Migration Succeeded")
                            End If
                        End If

                        Try
                            Dim vs As String
                            For I As DBSettingIdx = DBSettingIdx.ASPNETAppPath To 15 Step 2
                                DBcmd.CommandText = String.Format("SELECT Value FROM dbo.Settings WHERE Name = '{0}'", I.ToString)
                                vs = DBcmd.ExecuteScalar
                                DBSettings(I) = vs
                                DBSettings(I + 1) = vs
                            Next
                        Catch ex As Exception
                            ' Read errors are logged, wrapped and rethrown. The outer handler
                            ' wraps them again, and the handler at the end of this Try turns them
                            ' into a BadConfigLoad close.
                            Dim appEx As New ApplicationException("Error reading settings from database", ex)
                            Gbl.EL1.WriteEntry(appEx.ToString, EventLogEntryType.Error)
                            Throw appEx
                        End Try
                    End Using

                Catch ex As Exception
                    Dim appEx As New ApplicationException("A database error has occurred", ex)
                    Gbl.EL1.WriteEntry(appEx.ToString, EventLogEntryType.Error)
                    Throw appEx
                End Try

                Try
                    Const Log4net_config_file As String = "Log4net.config"
                    Dim cf As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Log4net_config_file)
                    ' Log4Net.config is looked for in the application's base directory, and the
                    ' context is passed in while the Using block still holds it open.
                    LoadAppConfigFromDB(cf, EventLog1.Source, DB1Ents, Gbl.EL1, OldDBVers)
                Catch ex As Exception
                    Dim msg As String = "Exception in LoadAppConfigFromDB: " & ex.ToString
                    MessageBox.Show(msg, "Database Warning")
                    Dim appEx As ApplicationException = New ApplicationException(msg)
                    Gbl.EL1.WriteEntry(msg, EventLogEntryType.Warning)
                    Throw appEx
                End Try
            End Using

            '----- Pick-up settings from app settings if load from DB gave empty values

            Log4.Debug("Getting settings")

            ' An empty app path from the database is filled from My.Settings, with this machine
            ' and the current user as its server and administrator; the custom file path group
            ' gets the same treatment below.
            If String.IsNullOrWhiteSpace(DBSettings(DBSettingIdx.ASPNETAppPath)) Then
                DBSettings(DBSettingIdx.ASPNETAppPath) = My.Settings.ASPNETAppPath
                DBSettings(DBSettingIdx.Server) = My.Computer.Name
                DBSettings(DBSettingIdx.Administrator) = My.User.Name
            End If

            If String.IsNullOrWhiteSpace(DBSettings(DBSettingIdx.CustomFilePath)) Then
                DBSettings(DBSettingIdx.CustomFilePath) = My.Settings.CustomFilePath
                DBSettings(DBSettingIdx.CustomFileServer) = My.Computer.Name
                DBSettings(DBSettingIdx.CustomFileAdmin) = My.User.Name
            End If

            '----- End pick-up settings from app settings if load from DB gave empty values

            AddCfds()

            ' A negative delay only triggers the warning here; this method does not change the
            ' value.
            If AppConfig.LkoutSetupAddlDelay < 0 Then WarnNegLkoutSetupAddDelay()

            'Security questions page
            With dgvCQs

                ' RowPrePaint is attached before loading, but the two change handlers are attached
                ' only after LoadDataCQs, so they are not attached while the grid is being filled;
                ' the domain and alias grids use the same order.
                AddHandler .RowPrePaint, AddressOf dgv_RowPrePaint

                Log4.Debug("Doing LoadDataCQs")
                LoadDataCQs()

                AddHandler .CellValueChanged, AddressOf dgv_CellValueChanged

                AddHandler .CurrentCellDirtyStateChanged, AddressOf dgv_CurrentCellDirtyStateChanged
            End With
            ' Sorting the binding source by IdisplayOrder sets the order in which rows are shown.
            bsCQs.Sort = "IdisplayOrder ASC"

            'Config Page
            With dgvConfig
                ' LoadDataConfig must run before the command-line loop, because setCfgVal searches
                ' bsConfig's list.
                LoadDataConfig()
            End With
            bsConfig.Sort = "IdisplayOrder ASC"
            dgvConfig.AllowUserToResizeColumns = True

            'Domains Page
            With dgvDoms
                AddHandler .RowPrePaint, AddressOf dgv_RowPrePaint

                LoadDataDoms()

                AddHandler .CellValueChanged, AddressOf dgv_CellValueChanged

                AddHandler .CurrentCellDirtyStateChanged, AddressOf dgv_CurrentCellDirtyStateChanged
            End With
            bsDomain.Sort = "IdisplayOrder ASC"

            'DomAliases Page
            With dgvDomAlias
                AddHandler .RowPrePaint, AddressOf dgv_RowPrePaint

                LoadDataDomAliases()

                AddHandler .CellValueChanged, AddressOf dgv_CellValueChanged

                AddHandler .CurrentCellDirtyStateChanged, AddressOf dgv_CurrentCellDirtyStateChanged
            End With
            bsDomAlias.Sort = "IdisplayOrder ASC"

            'Added without prejudice by request
            SetupDGVsColumnOrder()

            ' formLoadedOK stays False on every path that closes the form; the label at the end of
            ' Load also clears it before closing.
            formLoadedOK = True

        Catch ex As Exception
            addlMsg = "Fatal error loading configuration from database."
            MessageBox.Show(addlMsg & " See event log.", "Fatal DB error")
            EventLog1.WriteEntry(addlMsg & vbCrLf & ex.ToString)

            _exitCode = ExitCode.BadConfigLoad
            Close()
            Exit Sub
        End Try

#Region "At end of Load"

        ' These settings are ok for startup but must be placed in the form load sub 
        Dim boolval As Boolean = My.Settings.EMDelQ
        ' The checkbox state also sets whether its subject and file-name boxes can be edited, and
        ' the body text goes into a field with no control of its own.
        CkbEMDelQs.Checked = boolval
        tbEMDelQsSubj.Enabled = boolval
        tbEMDelQFN.Enabled = boolval
        tbEMDelQFN.Text = My.Settings.EMDelQFName
        tbEMDelQsSubj.Text = My.Settings.EMDelQSubj
        EMDelQBody = My.Settings.EMDelQBody


        boolval = My.Settings.EMRemoved
        ckbEMRemove.Checked = boolval
        tbEMRemoveSubj.Enabled = boolval
        tbEMRemFN.Enabled = boolval
        tbEMRemFN.Text = My.Settings.EMRemFName
        tbEMRemoveSubj.Text = My.Settings.EMRemSubj
        EMRemBody = My.Settings.EMRemBody


        ckbEMDisabled.Checked = My.Settings.EMDisabled
        ckbEMEnabled.Checked = My.Settings.EMEnabled
        ckbEMDisabled.Checked = My.Settings.EMDisabled
        ckbEMEnabled.Checked = My.Settings.EMEnabled



        '----- Check args

        Dim argL As ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        ' With no arguments the form simply opens for interactive use.
        If argL.Count = 0 Then Exit Sub

        Log4.Debug("args.Count=" & argL.Count.ToString)
        Dim doTest As Boolean = False
        Dim doDomSetup As Boolean = False
        Dim doDomEdit As Boolean = False
        Dim domOptSet As Boolean = False
        Dim doDefaults As Boolean = False
        Dim cfgOptSet As Boolean = False


        Dim cmdLineDom As New Domain

        ' Any argument switches to no-UI mode by default, and only -ShowUI True or the rule after
        ' the loop turns the window back on.
        _noShowUI = True

        '----- This logic block expects command-line arguments specified in pairs of option/value
        Dim cmdOpt As String = String.Empty
        Dim val As String = String.Empty
        ' Arguments are read two at a time, so an odd final argument is ignored. For example, five
        ' arguments give I = 0 and 2, and the fifth is never read; a single argument gives an
        ' upper bound of -1, so the loop does not run at all.
        For I As Integer = 0 To argL.Count - 2 Step 2
            cmdOpt = argL(I)
            val = argL(I + 1)

            'Is this option one of the ones stored in Config? (So NOT domain or ID specific options)
            For Each opt As cmdOption In cmdOpts
                ' Config-backed options are matched first with an exact, case-sensitive match. A
                ' hit writes the value through setCfgVal and jumps past the Select, so such an
                ' option never reaches the cases below.
                If String.Equals(opt.CmdOption, cmdOpt, StringComparison.Ordinal) Then
                    msgX = setCfgVal(opt.CfgID, val)
                    If String.IsNullOrWhiteSpace(msgX) Then
                        cfgOptSet = True
                        GoTo NextOpt
                    Else
                        _exitCode = ExitCode.BadOptVal
                        GoTo ErrOut
                    End If
                End If
            Next

            Dim bVal As Integer
            Select Case cmdOpt
                Case "-AI"
                    doDefaults = True

                    'This code will setup defaults in the DB for initial-install items
                Case "-ApplyDefaults"
                    ' testTrueFalse accepts only the exact strings True and False and sets
                    ' _exitCode to NotTrueFalse for anything else. False is a valid value that
                    ' does nothing here.
                    bVal = testTrueFalse(val)
                    If bVal < 0 Then
                        GoTo BadArgOut
                    End If

                    Select Case bVal
                        Case 1  'true
                            msgX = resetDefaults(True)
                            If Not String.IsNullOrWhiteSpace(msgX) Then
                                _exitCode = ExitCode.BadDflt
                                GoTo ErrOut
                            End If

                    End Select

                Case "-AttachDB"

                Case "-ShowUI"
                    bVal = testTrueFalse(val)
                    If bVal < 0 Then
                        GoTo BadArgOut
                    End If

                    ' The flag is inverted, so -ShowUI False gives _noShowUI True and -ShowUI True
                    ' shows the form.
                    _noShowUI = bVal = 0

                Case "-DomSetup"
                    bVal = testTrueFalse(val)
                    If bVal < 0 Then
                        GoTo BadArgOut
                    End If

                    doDomSetup = bVal = 1

                Case "-DomDisplayName"
                    domOptSet = True
                    cmdLineDom.DomainName = val
                    doDomEdit = True

                Case "-DomContextType"
                    Select Case val
                        ' Each context type accepts either its number or its short name, and the
                        ' match is case-sensitive.
                        Case "0", "Mach"
                            cmdLineDom.ContextType = DirectoryServices.AccountManagement.ContextType.Machine

                        Case "1", "Dom"
                            cmdLineDom.ContextType = DirectoryServices.AccountManagement.ContextType.Domain

                        Case "2", "Appl"
                            cmdLineDom.ContextType = DirectoryServices.AccountManagement.ContextType.ApplicationDirectory

                        Case Else
                            _exitCode = ExitCode.BadContextType
                            GoTo BadArgOut
                    End Select
                    doDomEdit = True

                Case "-DomServer"
                    cmdLineDom.Server = val
                    doDomEdit = True

                Case "-DomPort"
                    Dim tPort As UInt16
                    If UInt16.TryParse(val, tPort) Then
                        cmdLineDom.Port = tPort
                    Else
                        _exitCode = ExitCode.BadDomPort
                        GoTo BadArgOut
                    End If
                    doDomEdit = True

                Case "-DomUsername"
                    cmdLineDom.Username = val
                    doDomEdit = True

                Case "-DomPwd"
                    cmdLineDom.Password = val
                    doDomEdit = True

                Case "-DomContextOptions"
                    Dim tContextOpt As UInt16
                    If UInt16.TryParse(val, tContextOpt) Then
                        ' ContextOptions is a bit-flag enum whose six flags add up to 63, so any
                        ' value from 0 to 63 is a valid combination. For example, 64 fails with
                        ' ContextOptRange, while text that is not a UInt16 fails with
                        ' BadContextOpts.
                        If tContextOpt > 63 Then
                            _exitCode = ExitCode.ContextOptRange
                            GoTo BadArgOut
                        Else
                            cmdLineDom.ContextOptions = tContextOpt
                        End If
                    Else
                        _exitCode = ExitCode.BadContextOpts
                        GoTo BadArgOut
                    End If
                    doDomEdit = True

                Case "-DomContainerDN"
                    cmdLineDom.ContainerDN = val
                    doDomEdit = True

                Case "-DomTest"
                    bVal = testTrueFalse(val)
                    If bVal < 0 Then
                        GoTo BadArgOut
                    End If

                    doTest = bVal = 1

                Case "-V2ImportFile"

                Case "-V2ImportEmail"
                    v2ImportEMTo = val

                Case "-V2ImportReplaceAnswer"
                    bVal = testTrueFalse(val)
                    If bVal < 0 Then
                        GoTo BadArgOut
                    End If

                    _v2QReplace = bVal = 1

                Case "-V2ImportSuppAlertEmail"
                    bVal = testTrueFalse(val)
                    If bVal < 0 Then
                        GoTo BadArgOut
                    End If
                    _v2SuppAlertEmail = bVal = 1

                Case Else
                    ' Unrecognized options skip the shared message label because this case already
                    ' shows and logs its own message before closing.
                    msgX = String.Format("Unrecognized command-line option |{1}|{0}{0}(Option names are case-sensitive)", vbCrLf, cmdOpt)
                    MessageBox.Show(msgX, "Unrecognized command option")
                    EventLog1.WriteEntry("Unrecognized command option - " & msgX)

                    _exitCode = ExitCode.BadCmdArg
                    GoTo CloseMeOut
            End Select
NextOpt:
        Next

        Log4.Debug("Done processing args")

        ' A V2 import may not be combined with config or domain options, even after each of them
        ' parsed correctly.
        If Not String.IsNullOrWhiteSpace(v2Import) Then
            If cfgOptSet OrElse doDomEdit OrElse doTest OrElse doDomSetup Then
                GoTo ExclusiveOptionError
            End If
        End If

        If doDomEdit OrElse doTest OrElse doDomSetup Then
            ' Domain options are allowed only when no domain record exists at all, active or not.
            If AppConfig.DomListFull.Count > 0 Then
                msgX = "Domain configuration rejected because the database already has a domain record. Domain arguments are only allowed during initial application setup."
                _exitCode = ExitCode.DomExists
                GoTo ShowMsgOut
            End If

            If doDomSetup AndAlso doDomEdit Then
                msgX = "Domain configuration rejected: Conficting settings passed on the command line: -DomSetup can't be used with other domain settings."
                _exitCode = ExitCode.DomOptConflict
                GoTo ShowMsgOut
            End If

            ' -DomTest needs at least one domain value, because it tests the domain built from the
            ' command line.
            If doTest And Not doDomEdit Then
                msgX = "Domain configuration rejected: When specifying -DomTest True, some domain values must also be specified."
                _exitCode = ExitCode.DomOptMissing
                GoTo ShowMsgOut
            End If

            'Note: We *could* set a default domain name
            If doDomEdit And Not domOptSet Then
                msgX = "Domain configuration rejected: If domain values are passed, -DomDisplayName must be specified."
                _exitCode = ExitCode.DomNamMissing
                GoTo ShowMsgOut
            End If

            If doDomSetup Then
                DBSplashScreen.CloseSplashScreen()
                DBSetupWiz.CloseSplashScreen()
                Dim setupDom As New Domain
                ' The new domain is added to the context before DomSetup runs, so the setup dialog
                ' edits an entity that SaveChangesToDB will store.
                DB1Ents.Domains.Add(setupDom)
                Call DomSetup(setupDom)
                ' Done without Save leaves setupDom without a name: no domain to store.
                If setupDom.DomainName Is Nothing Then DB1Ents.Domains.Remove(setupDom)
            End If

            If doDomEdit Then
                DB1Ents.Domains.Add(cmdLineDom)
            End If

            If doTest Then
                DBSplashScreen.CloseSplashScreen()
                DBSetupWiz.CloseSplashScreen()

                ' The command-line domain is already in the context here, so the test works on the
                ' entity that will be saved.
                Call DomEdit(cmdLineDom)
            End If
        End If

#Region "Save any changes"

        mLog4.Log4.Debug("Saving any changes")

        ' Every argument path that gets this far saves, whether or not anything changed.
        SaveChangesToDB()

        mLog4.Log4.Debug("Saved any changes")

#End Region

        ' The UI is forced back on for -AI used without config or domain options, for example a
        ' lone "-AI x" pair, and for any V2 import.
        If (doDefaults AndAlso Not (cfgOptSet OrElse doDomEdit)) OrElse Not String.IsNullOrWhiteSpace(v2Import) Then
            mLog4.Log4.Debug("Setting noShowUI=False")
            _noShowUI = False
        End If

        mLog4.Log4.Debug("noShowUI=" & _noShowUI.ToString)
        If _noShowUI Then
            EventLog1.WriteEntry("ShowUI=False so closing")
            If _exitCode <> ExitCode.UINormal Then EventLog1.WriteEntry("Found _exitCode anomaly at end of Load - it isn't zero")

            ' The domain test result comes from shared flags on ucAMCfg. TestDone gives
            ' DomTestPass, and a TestFail bit set as well overrides it with DomTestFail.
            If (ucAMCfg.ucAMCfg.TestFlags And ucAMCfg.ucAMCfg.DomTest.TestDone) <> 0 Then
                _exitCode = ExitCode.DomTestPass
                If (ucAMCfg.ucAMCfg.TestFlags And ucAMCfg.ucAMCfg.DomTest.TestFail) <> 0 Then
                    _exitCode = ExitCode.DomTestFail
                End If
            End If

            'This code gets called when No-UI mode is specified in the command line
            GoTo CloseMeOut
        Else
            _exitCode = ExitCode.UINormal
            mLog4.Log4.Debug("Load returning Normal")
        End If      'End of checking command-line parameters

        Exit Sub

' ErrOut adds the option name to setCfgVal's message, or to resetDefaults' message, and then falls
' into the shared display and close.
ErrOut:
        msgX = String.Format("Error processing command option {1}:{0}{0}{2}", vbCrLf, cmdOpt, msgX)
        GoTo ShowMsgOut

ExclusiveOptionError:
        msgX = "Command arg -SpecialImportFile used with other incompatible command args - see documentation."
        _exitCode = ExitCode.BadCmdArg
        GoTo ShowMsgOut

' BadArgOut does not set _exitCode; it relies on the code set by testTrueFalse or by the failing
' case. It then falls through ShowMsgOut into CloseMeOut.
BadArgOut:
        msgX = formatArgMsg(cmdOpt, val)

ShowMsgOut:
        ShowMsg(msgX)

CloseMeOut:
        'Load this status param before calling Close because we depend on this false flag to close without displaying the form
        formLoadedOK = False
        mLog4.Log4.Debug("Doing Me.Close False")
        Me.Close()

#End Region

    End Sub

    Private Sub WarnNegLkoutSetupAddDelay()
        MessageBox.Show("Use of negative values for LkoutSetupAddDelay is depricated." & vbCrLf & vbCrLf &
            "A value of 0 will be used.", "Negative Value No Longer Supported")
    End Sub

    ''' <summary>
    ''' Every command-line error is written to the event log and also shown in a message box.
    ''' </summary>
    Private Sub ShowMsg(ByVal msg As String)
        EventLog1.WriteEntry("Invalid Command Line Argument - " & msg)
        MessageBox.Show(msg, "Invalid Command Line Argument")
    End Sub

    Private Function formatArgMsg(ByVal opt As String, ByVal val As String) As String
        ' The vertical bars around the value and the option make leading or trailing spaces
        ' visible in the message.
        Dim ret As String = String.Format("Value |{1}| invalid for command option |{2}|{0}{0}(Values are case-sensitive)", vbCrLf, val, opt)

        Return ret
    End Function

    Private Sub LoadLicVal(ByVal val As String, ByRef lic As License)
        ' Blank values are skipped, so only non-empty strings become license values.
        If Not String.IsNullOrWhiteSpace(val) Then lic.Values.Add(LicenseValue.FromString(val))
    End Sub

    ''' <summary>
    ''' Returns 1 for True, 0 for False and -1 for anything else; callers treat any negative result
    ''' as a bad argument.
    ''' </summary>
    Private Function testTrueFalse(ByVal val As String) As Integer
        '--- testTrueFalse
        '----- Used by Load function to process command-line args
        Select Case val
            Case "True" : Return 1
            Case "False" : Return 0

            Case Else
                _exitCode = ExitCode.NotTrueFalse
                Return -1
        End Select
    End Function

    Private Function setCfgVal(ByVal id As Integer, ByVal val As String) As String
        'Searches Config for the given ID and if it is found updates it's value
        Log4.Debug("cId=" & id.ToString & "|val=" & val)
        Dim msg As String = String.Empty

        ' The search runs over the live binding list, so the new StrValue shows in dgvConfig and
        ' is stored by the later SaveChangesToDB.
        Dim cl As BindingList(Of Config) = bsConfig.List
        ' If several entries share the same Iid, only the first is updated.
        Dim cfg As Config = cl.FirstOrDefault(Function(f As Config) f.Iid = id)

        If cfg Is Nothing Then
            msg = String.Format("ID {0} not found", id.ToString)
        Else
            If Not IsNothing(cfg.BValue) Then   'We use bvalue here instead of strvalue so we don't have to repeat for item value type
                msg = String.Format("Config ID {1} ({2}) already has a value{0}{0}Command-line arguments are only for initial configuration of SSPR. They " &
                    "may not be used to replace already-existing configuration settings", vbCrLf, id.ToString, cfg.Setting)
            Else
                cfg.StrValue = val
            End If
        End If

        ' An empty return means success; any text is an error message that Load prefixes with the
        ' option name at ErrOut.
        Return msg
    End Function

    Private Sub f1Maint_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Mono raises Shown also for a form that Load has closed; Windows does not.
        If IsDisposed Then Exit Sub
        mLog4.Log4.Debug("At Shown")
        ' f1Shown records that the form actually appeared, and both splash screens are closed here
        ' in case Load left them open.
        f1Shown = True
        DBSplashScreen.CloseSplashScreen()
        DBSetupWiz.CloseSplashScreen()


        _license = New License
        Dim LicExpd As Date

        ' A non-empty reason from LicFromAppConfig opens the new-license dialog before the status
        ' line is built.
        Dim FailedReason As String = LicFromAppConfig(_license)
        If Not String.IsNullOrWhiteSpace(FailedReason) Then
            Dim f2 As New f2NewLic(Me)
            f2.ShowDialog()
        End If
        ' updateStatusLine reads _license, so it must run after the license object has been
        ' created and loaded.
        updateStatusLine()


        If Not String.IsNullOrWhiteSpace(v2Import) Then
            ' The import dialog runs minimized and takes its options from the
            ' -V2ImportReplaceAnswer and -V2ImportSuppAlertEmail arguments.
            Dim f As New f2ImportV2DB(Me, True)
            f.WindowState = FormWindowState.Minimized
            f.ckbReplaceAns.Checked = v2QReplace
            f.ckbSuppEmail.Checked = v2SuppAlertEmail
            f.ShowDialog()

            Dim subj As String = "SSPR V2Import Results"
            Dim msg As String

            Dim Recips As New List(Of String)
            addEmailString(Recips, L4SmtpTo)
            addEmailString(Recips, v2ImportEMTo)
            ' The results go to the log SMTP recipients together with the -V2ImportEmail address.
            Dim recip As String = EmailsConcat(Recips)

            ' The form closes after the import only when there is at least one recipient;
            ' otherwise startup goes on to the license checks.
            If Not String.IsNullOrWhiteSpace(recip) Then
                msg = "Sending email to " & recip & " subject " & subj
                mLog4.Log4.Info(msg)

                msg = String.Empty

                Try
                    ' SendMail returns text only when something went wrong, and an exception is
                    ' turned into the same kind of message, so any non-empty msg is shown and
                    ' logged.
                    msg = SendMail(recip, subj, f.ExitMsg, "", "", EmailSmtpFrom, EmailSmtpHost, EmailSmtpPort, EmailSmtpUserName, EmailSmtpPassword)
                Catch ex As Exception
                    msg = "Exception sending email: " & ex.ToString
                End Try

                If Not String.IsNullOrWhiteSpace(msg) Then
                    MessageBox.Show(msg)
                    Log4.Error(msg)
                End If

                Close()
                Exit Sub
            End If
        End If

        LicExpd = CheckLicExpiredMsgBox("SSPR Maintenance program")
        ' The maintenance term is checked only when the license expiry date differs from the
        ' maintenance term date.
        If LicExpd <> AppConfig.LicMaintTerm Then
            CheckMaintExpiredMsgBox("SSPR Maintenance program")
        End If

        If AppConfig.DomListActive.Count = 0 Then MessageBox.Show("Note: No domains are configured")
    End Sub

    Private Sub updateStatusLine()
        ' The enabled-user count is shown with thousands separators next to the user limit text
        ' from the license.
        tsslDbServer.Text = String.Format("DB connection: {0}\{1}  |  CentralServer: {2} Port: {3}  |  Enabled users: {4}/{5}",
                dbServer, dbInitCat, CentralServer, CentralServerPort.ToString, LicDBCnt.ToString("N0"), _license.UsersAsString)
    End Sub

End Class
