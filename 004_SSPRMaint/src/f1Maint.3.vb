' Sets up the maintenance form before it is shown. It holds the fixed tables (command-line
' options, configuration defaults, custom message and image files) and the start-of-program
' snapshots that are later compared with edits to find changes. The constructor registers the
' event-log source and reads the default database server and any additional instances from the
' registry. It then parses name/value command-line pairs and selects one instance, either from an
' -AI argument, from the chooser dialog or by default. Finally it points the database file name,
' server and connection string at that instance. On any failure it records an exit code and sets
' _newFailed instead of throwing.
Imports ExtensionMethods
Imports SelfSvcUserMaint
Imports System.IO
Imports System.Security.Permissions
Imports expt = Jalremex.ExportImport
Imports ProtectedItem = ProtectedImportExport.ProtectedItem
Imports SSPRDB.Config
Imports SSPRDB.Message_Template
Imports SSPREF = SSPRDB.EF
Partial Public Class f1Maint
    Inherits Form
    ''' <summary>
    ''' Set only from a -V2ImportFile argument in New. When it is not blank and more than one
    ''' instance exists, the chooser dialog is skipped and index 0, the default instance, is used.
    ''' </summary>
    Friend v2Import As String = String.Empty 'Supplied Filename for importing V2 files

    ''' <summary>
    ''' Array of allowed command line options, with the associated program variables or config record (internal) names
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly cmdOpts() As cmdOption = {
        New cmdOption("-CSport", ConfigIDs.ConfigID.CentralServerPort),
        New cmdOption("-CSaddr", ConfigIDs.ConfigID.CentralServer),
        New cmdOption("-AlertEMfrom", ConfigIDs.ConfigID.EmailSmtpFrom),
        New cmdOption("-LogEMfrom", ConfigIDs.ConfigID.L4SmtpFrom),
        New cmdOption("-AlertEMhost", ConfigIDs.ConfigID.EmailSmtpHost),
        New cmdOption("-LogEMhost", ConfigIDs.ConfigID.L4SmtpHost),
        New cmdOption("-AlertEMport", ConfigIDs.ConfigID.EmailSmtpPort),
        New cmdOption("-LogEMport", ConfigIDs.ConfigID.L4SmtpPort),
        New cmdOption("-AlertEMpwd", ConfigIDs.ConfigID.EmailSmtpPassword),
        New cmdOption("-LogEMpwd", ConfigIDs.ConfigID.L4SmtpPassword),
        New cmdOption("-AlertEMuser", ConfigIDs.ConfigID.EmailSmtpUserName),
        New cmdOption("-LogEMuser", ConfigIDs.ConfigID.L4SmtpUsername),
        New cmdOption("-LogEMto", ConfigIDs.ConfigID.L4SmtpTo)
    }
    ''' <summary>
    ''' Configuration item default definitions - held here purely for reference, ie not used - enter data onto the collection below
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly cfgDflts() As ConfigDefault = {
    New ConfigDefault(0, "1", False),
    New ConfigDefault(1, "True", False),
    New ConfigDefault(2, "True", False),
    New ConfigDefault(3),
    New ConfigDefault(4),
    New ConfigDefault(5),
    New ConfigDefault(6, "5", False),
    New ConfigDefault(7, "3", False),
    New ConfigDefault(8, "8", False),
    New ConfigDefault(9, "5", False),
    New ConfigDefault(10, String.Empty, True),
    New ConfigDefault(11, "25", False),
    New ConfigDefault(12, String.Empty, True),
    New ConfigDefault(13, String.Empty, False),
    New ConfigDefault(14, String.Empty, False),
    New ConfigDefault(15),
    New ConfigDefault(16),
    New ConfigDefault(17),
    New ConfigDefault(18),
    New ConfigDefault(19),
    New ConfigDefault(20),
    New ConfigDefault(21),
    New ConfigDefault(22),
    New ConfigDefault(23),
    New ConfigDefault(24, String.Empty, True),
    New ConfigDefault(25, String.Empty, False),
    New ConfigDefault(26, "25", False),
    New ConfigDefault(27),
    New ConfigDefault(28),
    New ConfigDefault(29, String.Empty, True),
    New ConfigDefault(30),
    New ConfigDefault(31),
    New ConfigDefault(32, String.Empty, True),
    New ConfigDefault(33, String.Empty, True),
    New ConfigDefault(34),
    New ConfigDefault(35),
    New ConfigDefault(36),
    New ConfigDefault(37, "5", False),
    New ConfigDefault(38, "5", False),
    New ConfigDefault(39, "5", False),
    New ConfigDefault(40, "3", False),
    New ConfigDefault(41, "True", False),
    New ConfigDefault(42),
    New ConfigDefault(43, "5", False),
    New ConfigDefault(44, "5", False),
    New ConfigDefault(45, "^(?![\x20.]+$)([^\/\""\[\]\\:|<>+=;,?*@]+)$", False),
    New ConfigDefault(46),
    New ConfigDefault(47),
    New ConfigDefault(48),
    New ConfigDefault(49),
    New ConfigDefault(50),
    New ConfigDefault(51),
    New ConfigDefault(52),
    New ConfigDefault(53),
    New ConfigDefault(54),
    New ConfigDefault(55),
    New ConfigDefault(56),
    New ConfigDefault(57),
    New ConfigDefault(58),
    New ConfigDefault(59),
    New ConfigDefault(60),
    New ConfigDefault(61),
    New ConfigDefault(62),
    New ConfigDefault(63),
    New ConfigDefault(64),
    New ConfigDefault(65),
    New ConfigDefault(66),
    New ConfigDefault(67),
    New ConfigDefault(68),
    New ConfigDefault(69),
    New ConfigDefault(70),
    New ConfigDefault(71, "3", False),
    New ConfigDefault(72, "True", False),
    New ConfigDefault(73, "5", False),
    New ConfigDefault(74, "5", False),
    New ConfigDefault(75, "5", False),
    New ConfigDefault(76, "5", False),
    New ConfigDefault(77, "\", False),
    New ConfigDefault(78, "True", False),
    New ConfigDefault(79, "5", False),
    New ConfigDefault(80, "5", False),
    New ConfigDefault(81, "5", False),
    New ConfigDefault(82, "True", False),
    New ConfigDefault(83),
    New ConfigDefault(84),
    New ConfigDefault(85),
    New ConfigDefault(86),
    New ConfigDefault(87, "2", False),
    New ConfigDefault(88, "5", False),
    New ConfigDefault(89, ",;", False),
    New ConfigDefault(90),
    New ConfigDefault(91),
    New ConfigDefault(92, String.Empty, False),
    New ConfigDefault(93, String.Empty, True),
    New ConfigDefault(94, "7257", True),
    New ConfigDefault(95),
    New ConfigDefault(96),
    New ConfigDefault(97),
    New ConfigDefault(98),
    New ConfigDefault(99),
    New ConfigDefault(100),
    New ConfigDefault(101),
    New ConfigDefault(102),
    New ConfigDefault(103),
    New ConfigDefault(104),
    New ConfigDefault(105),
    New ConfigDefault(106),
    New ConfigDefault(107),
    New ConfigDefault(108),
    New ConfigDefault(109),
    New ConfigDefault(110),
    New ConfigDefault(111),
    New ConfigDefault(112),
    New ConfigDefault(113),
    New ConfigDefault(114),
    New ConfigDefault(115),
    New ConfigDefault(116),
    New ConfigDefault(117),
    New ConfigDefault(118, "100", True),
    New ConfigDefault(119, "5", True),
    New ConfigDefault(120, "5", True),
    New ConfigDefault(121),
    New ConfigDefault(122),
    New ConfigDefault(123),
    New ConfigDefault(124),
    New ConfigDefault(125),
    New ConfigDefault(126),
    New ConfigDefault(127),
    New ConfigDefault(128),
    New ConfigDefault(129),
    New ConfigDefault(130),
    New ConfigDefault(131),
    New ConfigDefault(132),
    New ConfigDefault(133),
    New ConfigDefault(134),
    New ConfigDefault(135),
    New ConfigDefault(136),
    New ConfigDefault(137),
    New ConfigDefault(138),
    New ConfigDefault(139),
    New ConfigDefault(140),
    New ConfigDefault(141),
    New ConfigDefault(142),
    New ConfigDefault(143),
    New ConfigDefault(144),
    New ConfigDefault(145),
    New ConfigDefault(146),
    New ConfigDefault(147),
    New ConfigDefault(148),
    New ConfigDefault(149),
    New ConfigDefault(150),
    New ConfigDefault(151),
    New ConfigDefault(152),
    New ConfigDefault(153),
    New ConfigDefault(154),
    New ConfigDefault(155),
    New ConfigDefault(156),
    New ConfigDefault(157),
    New ConfigDefault(158),
    New ConfigDefault(159),
    New ConfigDefault(160),
    New ConfigDefault(161),
    New ConfigDefault(162),
    New ConfigDefault(163),
    New ConfigDefault(164),
    New ConfigDefault(165),
    New ConfigDefault(166),
    New ConfigDefault(167),
    New ConfigDefault(168),
    New ConfigDefault(169),
    New ConfigDefault(170),
    New ConfigDefault(171),
    New ConfigDefault(172),
    New ConfigDefault(173),
    New ConfigDefault(174),
    New ConfigDefault(175),
    New ConfigDefault(176),
    New ConfigDefault(177),
    New ConfigDefault(178),
    New ConfigDefault(179),
    New ConfigDefault(180),
    New ConfigDefault(181),
    New ConfigDefault(182),
    New ConfigDefault(183),
    New ConfigDefault(184),
    New ConfigDefault(185),
    New ConfigDefault(186, "1", False),
    New ConfigDefault(187),
    New ConfigDefault(188),
    New ConfigDefault(189),
    New ConfigDefault(190),
    New ConfigDefault(191, "0", False),
    New ConfigDefault(192, "Info", False),
    New ConfigDefault(193, "Info", False),
    New ConfigDefault(194),
    New ConfigDefault(195),
    New ConfigDefault(196),
    New ConfigDefault(197),
    New ConfigDefault(198),
    New ConfigDefault(199, "30", False),
    New ConfigDefault(200, "30", False),
    New ConfigDefault(201),
    New ConfigDefault(202),
    New ConfigDefault(203),
    New ConfigDefault(204),
    New ConfigDefault(205),
    New ConfigDefault(206),
    New ConfigDefault(207),
    New ConfigDefault(208),
    New ConfigDefault(209),
    New ConfigDefault(210),
    New ConfigDefault(211),
    New ConfigDefault(212),
    New ConfigDefault(213),
    New ConfigDefault(214),
    New ConfigDefault(215),
    New ConfigDefault(216),
    New ConfigDefault(217),
    New ConfigDefault(218),
    New ConfigDefault(219),
    New ConfigDefault(220),
    New ConfigDefault(221),
    New ConfigDefault(222),
    New ConfigDefault(223),
    New ConfigDefault(224),
    New ConfigDefault(225),
    New ConfigDefault(226),
    New ConfigDefault(227),
    New ConfigDefault(228),
    New ConfigDefault(229),
    New ConfigDefault(230),
    New ConfigDefault(231),
    New ConfigDefault(232, "30", False),
    New ConfigDefault(233, "365", False),
    New ConfigDefault(234),
    New ConfigDefault(235, "50", False),
    New ConfigDefault(236),
    New ConfigDefault(237),
    New ConfigDefault(238),
    New ConfigDefault(239),
    New ConfigDefault(240, "False", False),
    New ConfigDefault(241, "False", False),
    New ConfigDefault(242, "True", False),
    New ConfigDefault(243, "False", False),
    New ConfigDefault(244, "True", False),
    New ConfigDefault(245, "True", False),
    New ConfigDefault(246),
    New ConfigDefault(247),
    New ConfigDefault(248),
    New ConfigDefault(249),
    New ConfigDefault(250),
    New ConfigDefault(251),
    New ConfigDefault(252),
    New ConfigDefault(253, "False", False),
    New ConfigDefault(254, "1", False),
    New ConfigDefault(255, "1", False)}
    ''' <summary>
    ''' Collection of custom files and default filenames, indexed by file type (number)
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly cfds() As cfdData = {
        New cfdData("cfdAU", 67, 68, "Message_Account-Unlocked_secured.html", "Message - Account-Unlocked"),
        New cfdData("cfdReset", 5, 49, "Message_Reset-Password_secured.html", "Message - Default (Reset-Password)"),
        New cfdData("cfdHR", 99, 100, "Message_HTTPS-Required_secured.html", "Message - HTTPS Required"),
        New cfdData("cfdIS", 61, 62, "Message_Improper-Sequence_secured.html", "Message - Improper-Sequence"),
        New cfdData("cfdLExc", 247, 248, "Message_License-Exceeded_secured.html", "Message - License-Exceeded"),
        New cfdData("cfdLExp", 236, 237, "Message_License-Expired_secured.html", "Message - License-Expired"),
        New cfdData("cfdLSR", 65, 66, "Message_Lockout-Session-Reset_secured.html", "Message - Lockout-Session-Reset"),
        New cfdData("cfdLSS", 63, 64, "Message_Lockout-Session-Setup_secured.html", "Message - Lockout-Session-Setup"),
        New cfdData("cfdLUR", 83, 84, "Message_Lockout-User-Reset_secured.html", "Message - Lockout-User-Reset"),
        New cfdData("cfdLUS", 85, 86, "Message_Lockout-User-Setup_secured.html", "Message - Lockout-User-Setup"),
        New cfdData("cfdNP", 59, 60, "Message_New-Password_secured.html", "Message - New-Password"),
        New cfdData("cfdNE", 53, 54, "Message_Not-Enrolled_secured.html", "Message - Not-Enrolled"),
        New cfdData("cfdPU", 69, 70, "Message_Password-Updated_secured.html", "Message - Password-Updated"),
        New cfdData("cfdRSLogout", 187, 188, "Message_Reset-Expired_secured.html", "Message - Reset-Expired"),
        New cfdData("cfdSQ", 57, 58, "Message_Security-Question_secured.html", "Message - Security-Questions"),
        New cfdData("cfdSetup", 4, 48, "Message_Setup_secured.html", "Message - Setup"),
        New cfdData("cfdSULogin1", 46, 47, "Message_Setup-Login1_secured.html", "Message - Setup-Login1"),
        New cfdData("cfdSULogin2", 90, 91, "Message_Setup-Login2_secured.html", "Message - Setup-Login2"),
        New cfdData("cfdSULogout", 55, 56, "Message_Setup-Logout_secured.html", "Message - Setup-Logout"),
        New cfdData("cfdTFQ", 51, 52, "Message_Too-Few-Qs_secured.html", "Message - Too-Few-Questions"),
        New cfdData("cfdUA", 95, 96, "Message_Unavailable_secured.html", "Message - Unavailable"),
        New cfdData("cfdUD", 228, 229, "Message_User-Disabled_secured.html", "Message - User-Disabled"),
        New cfdData("cfdMPFtr", 163, 164, "MasterPage_Footer_secured.html", "Master-Page Footer Html file"),
        New cfdData("cfdMPFtrImg0", 141, 142, "MPFtrImg0_secured.jpg", "MPFtr Image 0", True),
        New cfdData("cfdMPFtrImg1", 143, 144, "MPFtrImg1_secured.jpg", "MPFtr Image 1", True),
        New cfdData("cfdMPFtrImg2", 145, 146, "MPFtrImg2_secured.jpg", "MPFtr Image 2", True),
        New cfdData("cfdMPFtrImg3", 147, 148, "MPFtrImg3_secured.jpg", "MPFtr Image 3", True),
        New cfdData("cfdMPFtrImg4", 149, 150, "MPFtrImg4_secured.jpg", "MPFtr Image 4", True),
        New cfdData("cfdMPFtrImg5", 151, 152, "MPFtrImg5_secured.jpg", "MPFtr Image 5", True),
        New cfdData("cfdMPFtrImg6", 153, 154, "MPFtrImg6_secured.jpg", "MPFtr Image 6", True),
        New cfdData("cfdMPFtrImg7", 155, 156, "MPFtrImg7_secured.jpg", "MPFtr Image 7", True),
        New cfdData("cfdMPFtrImg8", 157, 158, "MPFtrImg8_secured.jpg", "MPFtr Image 8", True),
        New cfdData("cfdMPFtrImg9", 159, 160, "MPFtrImg9_secured.jpg", "MPFtr Image 9", True),
        New cfdData("cfdMPHdr", 161, 162, "MasterPage_Header_secured.html", "Master-Page Header Html file"),
        New cfdData("cfdMPHdrImg0", 3, 50, "MPHdrImg0_secured.jpg", "MPHdr Image 0", True),
        New cfdData("cfdMPHdrImg1", 123, 124, "MPHdrImg1_secured.jpg", "MPHdr Image 1", True),
        New cfdData("cfdMPHdrImg2", 125, 126, "MPHdrImg2_secured.jpg", "MPHdr Image 2", True),
        New cfdData("cfdMPHdrImg3", 127, 128, "MPHdrImg3_secured.jpg", "MPHdr Image 3", True),
        New cfdData("cfdMPHdrImg4", 129, 130, "MPHdrImg4_secured.jpg", "MPHdr Image 4", True),
        New cfdData("cfdMPHdrImg5", 131, 132, "MPHdrImg5_secured.jpg", "MPHdr Image 5", True),
        New cfdData("cfdMPHdrImg6", 133, 134, "MPHdrImg6_secured.jpg", "MPHdr Image 6", True),
        New cfdData("cfdMPHdrImg7", 135, 136, "MPHdrImg7_secured.jpg", "MPHdr Image 7", True),
        New cfdData("cfdMPHdrImg8", 137, 138, "MPHdrImg8_secured.jpg", "MPHdr Image 8", True),
        New cfdData("cfdMPHdrImg9", 139, 140, "MPHdrImg9_secured.jpg", "MPHdr Image 9", True)}
    ''' <summary>
    ''' Collection of Domains from the database (at start-up)
    ''' </summary>
    ''' <remarks></remarks>
    Private DBcurDAs As New List(Of DAval)
    ''' <summary>
    ''' Collection of Shared Custom Question details at start-of-program - used for updating changes to the DB
    ''' </summary>
    ''' <remarks>In descending order: ID, Question, Status</remarks>
    Friend DBcurCQvals As New List(Of cqval)
    ''' <summary>
    ''' Collection of Configuration Items at start-of-program - used for updating changes to the DB (especially deletions)
    ''' </summary>
    ''' <remarks></remarks>
    Private DBcurCfgs As New List(Of cfgval)
    ''' <summary>
    ''' Collection of Field Specification items at start-of-program - used for updating changes to the DB (especially deletions)
    ''' </summary>
    ''' <remarks></remarks>
    Private DBcurFSpecs As New List(Of cfgval)
    ''' <summary>
    ''' Collection of Integration Website Definitions at start-of-program - used for updating changes to the DB (especially deletions)
    ''' </summary>
    ''' <remarks></remarks>
    Private DBcurIntegs As New List(Of cfgval)
    ''' <summary>
    ''' Collection of Domains at start-of-program - used for updating changes to the DB (especially deletions)
    ''' </summary>
    ''' <remarks></remarks>
    Private DBcurDoms As New System.ComponentModel.BindingList(Of domval)
    ''' <summary>
    ''' Colour to make grid data cell background when 'Included'
    ''' </summary>
    ''' <remarks></remarks>
    Private valClr As Color = Color.FromArgb(192, 255, 192)
    ''' <summary>
    ''' Colour to make grid data cell backgorund when 'Excluded'
    ''' </summary>
    ''' <remarks></remarks>
    Private invalClr As Color = Color.FromArgb(255, 192, 192)
    ''' <summary>
    ''' The last exit code that we are setting
    ''' </summary>
    ''' <remarks></remarks>
    Private _exitCode As ExitCode = ExitCode.UINormal
    ''' <summary>
    ''' Boolean set to True if an (valid) AI is passed to this program
    ''' </summary>
    ''' <remarks></remarks>
    Private aiArgPassed As Boolean = False
    ''' <summary>
    ''' Order matters here: the event log is made ready first so every later step can log. The
    ''' default instance goes into Gbl.AIs before the registry instances, so it is always index 0.
    ''' Command-line parsing must finish before instance selection, and the instance must be known
    ''' before the catalog, server and connection string are rewritten. Each failure path sets
    ''' _exitCode and _newFailed and returns early, leaving the rest of the setup undone.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Registering a source writes to the machine's event-log configuration, so it is done only
        ' when the source is missing. Without this check, a second registration attempt on every
        ' start would raise an error.
        If Not EventLog.SourceExists(EventLog1.Source) Then
            EventLog.CreateEventSource(EventLog1.Source, EventLog1.Log)
        End If
        ' Gbl.EL1 is the log handle other code writes to, for example the registry messages just
        ' below. It is assigned again further down if a non-default instance changes the source
        ' name.
        Gbl.EL1 = EventLog1
        EventLog1.WriteEntry(My.Resources.MT001s, EventLogEntryType.Information)
        SetupGridColors(dgvCQs) : SetupGridColors(dgvConfig) : SetupGridColors(dgvDoms) : SetupGridColors(dgvDomAlias)
        ' Fallback server: a named SQL instance on this machine. A registry value replaces it just
        ' below. It is replaced again near the end by the chosen instance's own server.
        dbServer = My.Computer.Name & "\SQLExpress" 'Set default value
        'See whether Registry specifies dbServer
        Dim rkSSPR = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Jalremex AG\SSPR")
        ' OpenSubKey returns Nothing when the key does not exist, so without the key the default
        ' above is kept.
        If Not rkSSPR Is Nothing Then
            Gbl.EL1.WriteEntry("In New with rkSSPR=" & rkSSPR.ToString, EventLogEntryType.Information)
            ' Passing Nothing as the default means a missing dbServer value yields Nothing rather
            ' than an empty string, and the check below then keeps the current default.
            Dim vbs = CStr(rkSSPR.GetValue("dbServer", Nothing))
            If vbs IsNot Nothing Then
                Gbl.EL1.WriteEntry("Default dbServer=" & vbs, EventLogEntryType.Information)
                dbServer = vbs
            End If
        End If
        ' The default instance is built from the server just found and the current Gbl.dbInitCat,
        ' with website "/SSPR". It is added first, so it sits at index 0. SingleThreadInstance(0,
        ' Me) and the later InstanceIdx > 0 test both rely on that position.
        Gbl.DfltInstance = New Gbl.AddlInstnc : Gbl.DfltInstance.dbServer = dbServer : Gbl.DfltInstance.dbInitialCatalog = Gbl.dbInitCat : Gbl.DfltInstance.Name = "Default Instance" : Gbl.DfltInstance.Website = "/SSPR" : Gbl.AIs.Add(Gbl.DfltInstance)
        'Now handle any instances that exist
        'Read Registry for any other instances defined
        Dim rkAIs = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Jalremex AG\SSPR\Additional Instances")
        ' With no Additional Instances key, Gbl.AIs holds only the default instance, and the
        ' chooser dialog below is never offered.
        If Not rkAIs Is Nothing Then
            'See what the instance names are
            Dim instances() As String
            ' Each subkey name becomes an instance name. The order GetSubKeyNames returns sets
            ' their indexes 1, 2, and so on in Gbl.AIs, and -AI matching and SingleThreadInstance
            ' use those indexes.
            instances = rkAIs.GetSubKeyNames()
            For Each instance As String In instances
                Dim s As New Gbl.AddlInstnc : s.Name = instance
                Dim fqKey As String = rkAIs.Name & "\" & instance
                ' GetValue needs the fully qualified key name, built above from rkAIs.Name. A
                ' value missing under an existing subkey comes back as String.Empty, so an
                ' instance may carry empty server, catalog or website fields.
                s.dbServer = CStr(Microsoft.Win32.Registry.GetValue(fqKey, "dbServer", String.Empty))
                s.dbInitialCatalog = CStr(Microsoft.Win32.Registry.GetValue(fqKey, "dbInitialCatalog", String.Empty))
                s.Website = CStr(Microsoft.Win32.Registry.GetValue(fqKey, "Website", String.Empty))
                Gbl.AIs.Add(s)
            Next
        End If
        'Check for any command line inputs
        Dim s1 = My.Application.CommandLineArgs
        ' Arguments are expected as pairs of option name and value, for example "-AI Test
        ' -V2ImportFile c:\x.cfg".
        If s1.Count > 0 Then
            Dim sb As New System.Text.StringBuilder(200)
            Dim prevArg As String = String.Empty
            For Each c As String In s1
                ' The argument after any option ending in "pwd" (any case) is masked before
                ' logging. For example, "-AlertEMpwd secret" is logged as " -AlertEMpwd ********".
                If prevArg.EndsWith("pwd", StringComparison.OrdinalIgnoreCase) Then
                    sb.Append(" ********")
                Else
                    sb.Append(" " + c)
                End If
                prevArg = c
            Next
            ' Every argument, with masked values, goes into the log before validation, so even
            ' rejected command lines are recorded.
            EventLog1.WriteEntry("SSPRMaint called with args:" + sb.ToString)
            'Even number is required (-xx value)
            If s1.Count Mod 2 <> 0 Then 'InvalidArgCount
                MessageBox.Show("Number of arguments passed is odd (" + s1.Count.ToString + ") - Please check the command line", "Invalid number of arguments")
                EventLog1.WriteEntry("Invalid number of arguments passed (" + s1.Count.ToString + ") - Please check the command line")
                _exitCode = ExitCode.InvalidArgcnt
                _newFailed = True : Return 'Don't bother to go any further
            End If
            ' Holds the current pair as it is read. They are declared outside the loop, but each
            ' iteration overwrites both.
            Dim arg As String = String.Empty 'Used to store argument name
            Dim argv As String = String.Empty 'Used to store argument value
            ' x advances by 2 and stops at Count - 2, so each name is at x and its value at x + 1.
            ' With 4 arguments, x takes the values 0 and 2 and reads pairs (0,1) and (2,3).
            For x As Integer = 0 To s1.Count - 2 Step 2
                arg = s1.Item(x) : argv = s1.Item(x + 1)
                ' This option name is matched ignoring case. -AI and -AttachDB below are matched
                ' case-sensitively.
                If String.Equals(arg, "-V2ImportFile", StringComparison.OrdinalIgnoreCase) Then 'V2ImportFile filename argument passed
                    v2Import = argv
                ElseIf String.Equals(arg, "-AI", StringComparison.Ordinal) Then 'AI processing
                    'Ensure instance passed is valid (then ensure the correct instance is (automatically) chosen
                    Dim idx As Integer = 0 'AI Instance index
                    ' idx tracks the position in Gbl.AIs, which is the index SingleThreadInstance
                    ' expects. The name compare is ordinal, so "-AI default instance" does not
                    ' match "Default Instance".
                    For Each a As Gbl.AddlInstnc In Gbl.AIs
                        If String.Equals(a.Name, argv, StringComparison.Ordinal) Then
                            Gbl.SingleThreadInstance(idx, Me)
                            aiArgPassed = True
                            ' Jumps straight to instance selection once a match is found. Any
                            ' pairs after the -AI pair are not parsed in this constructor.
                            GoTo HaveCommonInstance
                        End If
                        idx += 1
                    Next
                    'No match, so report this
                    MessageBox.Show("Please check the command line", "Invalid -AI argument value (" + argv + ")")
                    ' Reached only when no instance name equalled argv. Start-up then ends with
                    ' ExitCode.InvalidInstance.
                    EventLog1.WriteEntry("Invalid -AI argument value (" + argv + ") - Please check the command line")
                    _exitCode = ExitCode.InvalidInstance
                    _newFailed = True : Return
                ElseIf String.Equals(arg, "-AttachDB", StringComparison.Ordinal) Then 'do we attach the database
                    ' testTrueFalse turns the text into a number. A negative result is reported as
                    ' a bad argument and aborts start-up. Only 1 sets _attachDB to True; any other
                    ' non-negative result sets it to False.
                    Dim t As Integer = testTrueFalse(argv)
                    If t < 0 Then ShowMsg(formatArgMsg(arg, argv)) : _newFailed = True : Return
                    _attachDB = (t = 1)
                    Exit For
                Else
                    'Ignore the argument - it may be processed when AIs SSPRuMaint is called
                End If
            Next
        End If
' Reached both by falling through after parsing and from the -AI match. In the second case
' aiArgPassed is True and an instance has already been selected.
HaveCommonInstance:
        'Choose which instance we are into
        If Gbl.AIs.Count > 1 Then
            ' Decision table: with an -AI argument, nothing more is done here. With several
            ' instances and no V2 import, the user picks one. With a V2 import, index 0 is used.
            ' With only the default instance and no -AI, index 0 is also taken, in the ElseIf
            ' below.
            If Not aiArgPassed Then 'A force to run a specific AI has NOT been passed
                ' A V2 import always goes to the default instance, so the chooser is not offered
                ' when an import file name was given.
                If String.IsNullOrWhiteSpace(v2Import) Then
                    'Choose the instance we are going to work on
                    Dim fI As New f2ChooseInstance(Me)
                    ' ShowDialog blocks until the chooser closes. The form is passed to it, and
                    ' whatever it selects must be in Gbl.Instance by the check that follows.
                    fI.ShowDialog()
                Else
                    'We are importing V2 config data - it only applies to a default install, so use that instance
                    Gbl.SingleThreadInstance(0, Me) 'Take the first instance
                End If
            Else
                'Skip the choice of instance - we will already have been forced to use a specific AI
            End If
        ElseIf Not aiArgPassed Then : Gbl.SingleThreadInstance(0, Me) ' -AI "Default Instance" has taken it already
        End If
        ' Catches every path where no selection step set Gbl.Instance. The rest of New needs its
        ' name, catalog and server, so start-up stops with ExitCode.NoInstance.
        If IsNothing(Gbl.Instance) Then
            MessageBox.Show("No program instance found", "Program startup aborted")
            EventLog1.WriteEntry("No program instance found - Program startup aborted") : _exitCode = ExitCode.NoInstance : _newFailed = True : Exit Sub
        End If
        ' Adds the instance name to the window caption, so the user can see which instance is
        ' being edited.
        Text = Text & " - " & Gbl.Instance.Name
        ' The default instance keeps the base event source. Any other instance gets the base
        ' source name with the instance name appended; for example, instance "Test" adds "Test" to
        ' the end. ConfigIDs is also told the instance name.
        If Gbl.InstanceIdx > 0 Then 'Non-default instance
            ConfigIDs.InstanceName = Gbl.Instance.Name
            EventLog1.Source = EventLog1.Source & Gbl.Instance.Name
            If Not EventLog.SourceExists(EventLog1.Source) Then
                EventLog.CreateEventSource(EventLog1.Source, EventLog1.Log)
            End If
            ' Re-pointed so shared logging from here on goes to the per-instance source just
            ' registered.
            Gbl.EL1 = EventLog1
            EventLog1.WriteEntry(String.Format(My.Resources.MT002f, Gbl.Instance.Name), EventLogEntryType.Information)
        End If
        ' The replacement must run before dbInitCat is overwritten, because it searches for the
        ' old catalog name. If dbInitCat is "A" and the instance catalog is "B", every "A" in
        ' DBFileName becomes "B", and dbInitCat then becomes "B".
        Gbl.DBFileName = Gbl.DBFileName.Replace(Gbl.dbInitCat, Gbl.Instance.dbInitialCatalog) : Gbl.dbInitCat = Gbl.Instance.dbInitialCatalog
        ' The server chosen for this instance replaces the registry default. The connection string
        ' is then built from it, so all later database access uses the selected instance's server.
        dbServer = Gbl.Instance.dbServer : RegistryBasedSQLConnString = Gbl.FixConnString(dbServer)
        EventLog1.WriteEntry("Exiting New")
    End Sub

End Class
