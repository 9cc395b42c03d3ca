Option Explicit On
Option Infer Off

Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.Entity.Core.Objects
Imports System.Threading
Imports System.Management
Imports System.Configuration
Imports Microsoft.Win32

''' <summary>
''' Every field and method here is Shared or Const, so the class works as process-wide state plus
''' helpers; values such as DB1EConnectionString, Instance and the key buffers are shared by every
''' caller and form.
''' </summary>
Public Class Gbl

#Region "Constants"
    Public Const SSPR_RSA_Token_Name As String = "CN=Jalremex-SSPR-Token"
    ''' <summary>
    ''' Applied as ConnectTimeout to every connection string rebuilt by UpdateSQLConnString.
    ''' </summary>
    Public Const SQLConnectionTimeoutSeconds As Integer = 30
    ''' <summary>
    ''' UpdateSQLConnString builds the attach path as \\server\DBShareName\DBFileName, and
    ''' GetSharePath matches share names against this value ignoring case.
    ''' </summary>
    Public Const DBShareName As String = "JalremexSSPRDB$"

    'Database-related
    Public Const dfltDBFileName As String = "JalremexSSPR.mdf"
    ''' <summary>
    ''' Subkey under HKEY_LOCAL_MACHINE; ReadRegistryValue opens it read-only and WriteReg creates
    ''' it if absent.
    ''' </summary>
    Public Const RegKeySSPR As String = "SOFTWARE\Jalremex AG\SSPR"
    ''' <summary>
    ''' Value name under RegKeySSPR holding the database server string read by ReadRegistryValue and
    ''' written by WriteReg.
    ''' </summary>
    Public Const RegValdbServer As String = "dbServer"
    Public Const EmptyDBFileName As String = "JalremexSSPREmptyDB.mdf"
    ''' <summary>
    ''' Full path composed at compile time from RegKeySSPR, so changing RegKeySSPR moves this subkey
    ''' too.
    ''' </summary>
    Public Const RegKeyAddlInst As String = RegKeySSPR & "\Additional Instances"
    Public Const RegValdbInitCat As String = "dbInitialCatalog"
    Public Const RegValWebsite As String = "Website"

    Public Const STR_MYCOMPUTER_CLSID As String = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

    'Secured message pages
    Public Const SSPR_Message_Account_Unlocked As String = "Message_Account-Unlocked_secured.html"
    Public Const SSPR_Message_Improper_Sequence As String = "Message_Improper-Sequence_secured.html"
    Public Const SSPR_Message_HTTPS_Required As String = "Message_HTTPS-Required_secured.html"
    Public Const SSPR_Message_New_Password As String = "Message_New-Password_secured.html"
    Public Const SSPR_Message_Not_Enrolled As String = "Message_Not-Enrolled_secured.html"
    Public Const SSPR_Message_Password_Updated As String = "Message_Password-Updated_secured.html"
    Public Const SSPR_Message_Lockout_Session_Reset As String = "Message_Lockout-Session-Reset_secured.html"
    Public Const SSPR_Message_Lockout_Session_Setup As String = "Message_Lockout-Session-Setup_secured.html"
    Public Const SSPR_Message_Lockout_User_Reset As String = "Message_Lockout-User-Reset_secured.html"
    Public Const SSPR_Message_Lockout_User_Setup As String = "Message_Lockout-User-Setup_secured.html"
    Public Const SSPR_Message_Reset_Password As String = "Message_Reset-Password_secured.html"
    Public Const SSPR_Message_Security_Question As String = "Message_Security-Question_secured.html"
    Public Const SSPR_Message_Setup_Login1 As String = "Message_Setup-Login1_secured.html"
    Public Const SSPR_Message_Setup_Login2 As String = "Message_Setup-Login2_secured.html"
    Public Const SSPR_Message_Reset_Expired As String = "Message_Reset-Expired_secured.html"
    Public Const SSPR_Message_Setup_Logout As String = "Message_Setup-Logout_secured.html"
    Public Const SSPR_Message_Setup As String = "Message_Setup_secured.html"
    Public Const SSPR_Message_Too_Few_Qs As String = "Message_Too-Few-Qs_secured.html"
    Public Const SSPR_Message_Unavailable As String = "Message_Unavailable_secured.html"
    Public Const SSPR_MP_Header As String = "MasterPage_Header_secured.html"
    Public Const SSPR_MP_Footer As String = "MasterPage_Footer_secured.html"

#End Region

#Region "Public variables"
    ''' <summary>
    ''' Holds the Entity Framework form of the string, with the SQL string embedded after "provider
    ''' connection string=". FixConnString swaps only that embedded part, and
    ''' UserRecGetOrAddNoEmailNoActivity and QInsert build their Database1Entities from it.
    ''' </summary>
    Public Shared DB1EConnectionString As String   'Initialized using .config file but potentially modified for this user
    Public Shared TestFlags As DomTest
    ''' <summary>
    ''' Set only by SingleThreadInstance after it creates the lock file, and reset to Nothing there
    ''' when locking fails; InstanceIdx is left unchanged on failure.
    ''' </summary>
    Public Shared Instance As AddlInstnc 'Value of instance "active" at a given time
    Public Shared InstanceIdx As Integer 'Index of that value in the following
    Public Shared DfltInstance As AddlInstnc   'Gathered at startup and may not currently be in the database
    ''' <summary>
    ''' Indexed by the idx passed to SingleThreadInstance, so that index must be within the list's
    ''' range.
    ''' </summary>
    Public Shared AIs As New List(Of AddlInstnc)
    ''' <summary>
    ''' CheckDBConnectionStatus writes to this log on exceptions, so it must be assigned before that
    ''' method can fail.
    ''' </summary>
    Public Shared Property EL1 As EventLog
    Public Shared CQuests As List(Of CannedQuestion)   'Set in CannedQuestionSelect form
    ''' <summary>
    ''' Appended to the share path when UpdateSQLConnString is asked to attach the database file.
    ''' </summary>
    Public Shared DBFileName As String = dfltDBFileName
    ''' <summary>
    ''' Copied into InitialCatalog by every UpdateSQLConnString call, replacing whatever catalog the
    ''' old string named.
    ''' </summary>
    Public Shared dbInitCat As String = "JalremexSSPR"
#End Region

#Region "Structures and classes"

    ''' <summary>
    ''' dbServer may be "server" or "server\instance"; SingleThreadInstance treats the part before
    ''' the last backslash as the computer that hosts the lock share, and prefixes dbInitialCatalog
    ''' to the lock file name.
    ''' </summary>
    Public Class AddlInstnc
        Public Name As String
        Public dbServer As String
        Public Website As String
        Public dbInitialCatalog As String
    End Class

    ''' <summary>
    ''' Result of WriteCS2AppConfig: dr is Abort with an empty newSQLcs when the connection string
    ''' could not be rebuilt, otherwise OK with the new SQL string.
    ''' </summary>
    Public Structure wcsapret
        Public dr As DialogResult
        Public newSQLcs As String
    End Structure
#End Region

#Region "Public enums"
    Public Enum DBState
        Undetermined
        Bad
        Good
        Initial
    End Enum

    ''' <summary>
    ''' Flag values, so a test that ran and failed is TestDone Or TestFail, which is 3.
    ''' </summary>
    <Flags> _
    Public Enum DomTest
        TestDone = 1
        TestFail = 2
    End Enum

    ''' <summary>
    ''' Low bits hold one set of options and bits 6 to 8 hold the VC-prefixed set, so both can
    ''' travel in one Integer.
    ''' </summary>
    <Flags> _
    Public Enum ssprContextOptions
        Negotiate = 1
        SimpleBind = 2
        SSL = 4
        Signing = 8
        Sealing = 16
        ServerBind = 32
        VCNegotiate = 64
        VCSimpleBind = 128
        VCSSL = 256
        ''' <summary>
        ''' COMask is 1+2+4+8+16+32 = 63, selecting exactly the first six options.
        ''' </summary>
        COMask = 63
        ''' <summary>
        ''' VCMask is 64+128+256 = 448, selecting only the three VC bits.
        ''' </summary>
        VCMask = 448
        ''' <summary>
        ''' Shifting a masked VC value right by 6 lines it up with the low options: VCNegotiate 64
        ''' gives 1 (Negotiate), VCSimpleBind 128 gives 2 (SimpleBind), VCSSL 256 gives 4 (SSL).
        ''' </summary>
        VCShift = 6
    End Enum

#End Region

#Region "Public delegates"
#End Region

#Region "Module variables"
    ''' <summary>
    ''' CreateShare splits "\\host\share" on this with RemoveEmptyEntries, so the two leading
    ''' backslashes produce no empty parts and the result is exactly host and share.
    ''' </summary>
    Public Shared ReadOnly DomSepChrs() As Char = {"\"c}
    ''' <summary>
    ''' A String array rather than Char so it can be passed to String.Split overloads that take
    ''' string separators.
    ''' </summary>
    Public Shared ReadOnly UserDataSepChr() As String = {vbTab}
    ''' <summary>
    ''' Together with lastSQLConnResult this lets CheckDBConnectionStatus return the previous answer
    ''' for an unchanged string without showing the wait form again.
    ''' </summary>
    Private Shared lastSQLConnString As String 'Used to avoid repeated DB-PleaseWait forms
    Private Shared lastSQLConnResult As Boolean
    ''' <summary>
    ''' Each buffer has 32 bytes (upper bound 31). GetUQsFromDB and QInsert fill them with
    ''' Crypto.GetMasterKeys and zero them in their Finally blocks; the CfgCvt functions pass them
    ''' to DecryptRecord without calling GetMasterKeys themselves.
    ''' </summary>
    Private Shared k1(31) As Byte
    Private Shared k2(31) As Byte

    ''' <summary>
    ''' Plain layout of a question record: bytes 0-3 CQID, byte 4 question length, byte 5 answer
    ''' length, byte 6 hint length, then question text, answer hash and hint in that order. A
    ''' 4-character question (8 UTF-16 bytes), 16-byte hash and empty hint give 7+8+16+0 = 31 bytes.
    ''' </summary>
    Protected Friend Enum dlQ 'Index into encoded Q information
        CQID = 0    '4 bytes
        LenQ = 4    '1 byte
        LenA = 5    '1 byte
        LenH = 6    '1 byte
        Q = 7       'Start of data
    End Enum

    <Flags> _
    Public Enum AccessMaskEnum
        ' From winnt.h
        ' #define FILE_READ_DATA            ( 0x0001 )    // file & pipe
        ' #define FILE_LIST_DIRECTORY       ( 0x0001 )    // directory
        FILE_READ_DATA = &H1
        FILE_LIST_DIRECTORY = &H1

        ' #define FILE_WRITE_DATA           ( 0x0002 )    // file & pipe
        ' #define FILE_ADD_FILE             ( 0x0002 )    // directory
        FILE_WRITE_DATA = &H2
        FILE_ADD_FILE = &H2

        ' #define FILE_APPEND_DATA          ( 0x0004 )    // file
        ' #define FILE_ADD_SUBDIRECTORY     ( 0x0004 )    // directory
        ' #define FILE_CREATE_PIPE_INSTANCE ( 0x0004 )    // named pipe
        FILE_APPEND_DATA = &H4
        FILE_ADD_SUBDIRECTORY = &H4

        ' #define FILE_READ_EA              ( 0x0008 )    // file & directory
        FILE_READ_EA = &H8

        ' #define FILE_WRITE_EA             ( 0x0010 )    // file & directory
        FILE_WRITE_EA = &H10

        ' #define FILE_EXECUTE              ( 0x0020 )    // file
        ' #define FILE_TRAVERSE             ( 0x0020 )    // directory
        FILE_EXECUTE = &H20
        FILE_TRAVERSE = &H20

        ' #define FILE_DELETE_CHILD         ( 0x0040 )    // directory

        FILE_DELETE_CHILD = &H40

        ' #define FILE_READ_ATTRIBUTES      ( 0x0080 )    // all

        FILE_READ_ATTRIBUTES = &H80

        ' #define FILE_WRITE_ATTRIBUTES     ( 0x0100 )    // all

        FILE_WRITE_ATTRIBUTES = &H100

        ' From ntseapi.h
        ' #define DELETE                           (0x00010000L)
        ' #define READ_CONTROL                     (0x00020000L)
        ' #define WRITE_DAC                        (0x00040000L)
        ' #define WRITE_OWNER                      (0x00080000L)
        ' #define SYNCHRONIZE                      (0x00100000L)

        DELETE = &H10000
        READ_CONTROL = &H20000
        WRITE_DAC = &H40000
        WRITE_OWNER = &H80000
        SYNCHRONIZE = &H100000

        ' From Winnt.h

        '#define STANDARD_RIGHTS_REQUIRED         (0x000F0000L)

        '#define FILE_ALL_ACCESS     (STANDARD_RIGHTS_REQUIRED |
        'SYNCHRONIZE |
        '                             0x1FF)
        OWNER = &HF0000 Or &H100000 Or &H1FF

        ''' <summary>
        ''' Combines READ_CONTROL, SYNCHRONIZE, read attributes, read EA, read data and execute,
        ''' which is 0x1200A9.
        ''' </summary>
        READ_ONLY = &H20000 Or &H80 Or &H8 Or &H100000 Or &H1 Or &H20

        ''' <summary>
        ''' 0x1BF is 0x1FF without FILE_DELETE_CHILD (0x40); with DELETE, READ_CONTROL and
        ''' SYNCHRONIZE the mask is 0x1301BF, with neither WRITE_DAC nor WRITE_OWNER.
        ''' </summary>
        CONTRIBUTOR = &H20000 Or &H10000 Or &H100000 Or &H1BF
    End Enum


#End Region

#Region "Objects represented in the database"

    ''' <summary>
    ''' cfgs(id) uses the enum's numeric value as a list position, so the list must be ordered so
    ''' that element N is the record for ConfigID N. The decrypted bytes come back as Base64 text.
    ''' </summary>
    Public Shared Function CfgCvtBytes(id As ConfigIDs.ConfigID, cfgs As List(Of Config)) As String
        Dim DecryptedValue() As Byte = Nothing
        Crypto.DecryptRecord(id, cfgs(id).BValue, k1, k2, DecryptedValue)
        Return Convert.ToBase64String(DecryptedValue)
    End Function
    ''' <summary>
    ''' The decrypted bytes are read as UTF-16 little-endian, the same encoding QInsert uses when
    ''' storing text.
    ''' </summary>
    Public Shared Function CfgCvtStr(id As ConfigIDs.ConfigID, cfgs As List(Of Config)) As String
        Dim DecryptedValue() As Byte = Nothing
        Crypto.DecryptRecord(id, cfgs(id).BValue, k1, k2, DecryptedValue)
        Return System.Text.Encoding.Unicode.GetString(DecryptedValue)
    End Function
    ''' <summary>
    ''' Boolean.TryParse accepts "True" or "False" in any case with surrounding whitespace; any
    ''' other text, including empty, raises ArgumentException naming the ConfigID.
    ''' </summary>
    Public Shared Function CfgCvtBool(id As ConfigIDs.ConfigID, cfgs As List(Of Config)) As Boolean
        Dim DecryptedValue() As Byte = Nothing
        Crypto.DecryptRecord(id, cfgs(id).BValue, k1, k2, DecryptedValue)
        Dim strVal As String = System.Text.Encoding.Unicode.GetString(DecryptedValue)
        Dim retval As Boolean
        If Not Boolean.TryParse(strVal, retval) Then
            Throw New ArgumentException("Invalid boolean value in Config database table: " & strVal, id.ToString)
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Returns Integer.MinValue when the decrypted text is empty or whitespace, so callers can tell
    ''' "not set" from a real value: "42" gives 42, "" gives MinValue, "abc" throws
    ''' ArgumentException.
    ''' </summary>
    Public Shared Function CfgCvtInt(id As ConfigIDs.ConfigID, cfgs As List(Of Config)) As Integer
        Dim retval As Integer = Integer.MinValue
        Dim DecryptedValue() As Byte = Nothing
        Crypto.DecryptRecord(id, cfgs(id).BValue, k1, k2, DecryptedValue)
        Dim intVal As String = System.Text.Encoding.Unicode.GetString(DecryptedValue)
        If Not String.IsNullOrWhiteSpace(intVal) Then
            If Not Integer.TryParse(intVal, retval) Then
                Throw New ArgumentException("Invalid integer value in Config database table: " & intVal, id.ToString)
            End If
        End If
        Return retval
    End Function

#End Region

#Region "General Module Functions"

    ''' <summary>
    ''' Reads the "Database1Entities" entry from the executable's config, rewrites the server inside
    ''' its embedded SQL string, stores the result in DB1EConnectionString and returns the new SQL
    ''' string. The Configuration object is not saved, so only the in-memory shared field changes;
    ''' an empty return means the embedded string could not be found.
    ''' </summary>
    Public Shared Function FixConnString(dbServer As String) As String
        'Equivalent to constructing an entirely new config file
        Dim Configuration As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim cfgConStrgsSection As ConnectionStringsSection = Configuration.ConnectionStrings
        Dim cscoll As ConnectionStringSettingsCollection = cfgConStrgsSection.ConnectionStrings
        ' When the config has no entry of that name, cs1 is Nothing and the next line throws.
        Dim cs1 As ConnectionStringSettings = cscoll("Database1Entities")

        Dim dbProviderCS As String = cs1.ConnectionString
        Dim dbSQLCS As String = ExtractSQLConnString(dbProviderCS)
        If String.IsNullOrWhiteSpace(dbSQLCS) Then
            MessageBox.Show(String.Format("In FixConnString: Error adjusting connection string for {1}{0}{0}Application will terminate", vbCrLf, dbServer),
                                                    "Unexpected Connection String Mishap", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return String.Empty
        End If

        Dim newSQLCS As String = UpdateSQLConnString(dbSQLCS, dbServer, False)
        ' String.Replace substitutes every occurrence of the old embedded string in the provider
        ' string.
        DB1EConnectionString = dbProviderCS.Replace(dbSQLCS, newSQLCS)
        Return newSQLCS
    End Function

    ''' <summary>
    ''' For newdbServer "SRV1\SQLEXPRESS", shareServer is "SRV1" and sharePath is
    ''' \\SRV1\DBShareName\DBFileName. Catalog, data source, timeout and integrated security are
    ''' always overwritten; AttachDBFilename is set only when attach is True, otherwise the old
    ''' string's value is kept.
    ''' </summary>
    Public Shared Function UpdateSQLConnString(oldSQLcs As String, newdbServer As String, attach As Boolean) As String
        'Replaces all related information in connection string with info from db server name from password security form
        Dim shareServer As String = newdbServer.Split({"\"c})(0)
        Dim sharePath As String = String.Format("\\{0}\{1}\{2}", shareServer, DBShareName, DBFileName)
        ' The builder parses oldSQLcs and throws if it is not a valid SQL Server connection
        ' string.
        Dim sb As New System.Data.SqlClient.SqlConnectionStringBuilder(oldSQLcs)
        sb.ConnectTimeout = SQLConnectionTimeoutSeconds
        If attach Then
            sb.AttachDBFilename = sharePath
        End If
        sb.InitialCatalog = dbInitCat
        sb.DataSource = newdbServer
        sb.IntegratedSecurity = True
        Return sb.ConnectionString
    End Function
    ''' <summary>
    ''' The greedy (.+) captures up to the last double quote in cs, so in metadata=...;provider
    ''' connection string="data source=.;initial catalog=X" it returns data source=.;initial
    ''' catalog=X. When nothing matches, group 1's Value is an empty string, which FixConnString
    ''' turns into its error path.
    ''' </summary>
    Public Shared Function ExtractSQLConnString(cs As String) As String
        Dim pattern As String = "provider connection string=""(.+)"""
        Dim myMatch As Match = Regex.Match(cs, pattern, RegexOptions.IgnoreCase)
        Dim grpcol As GroupCollection = myMatch.Groups
        If grpcol.Count <> 2 Then
            MessageBox.Show("Couldn't parse connection string - Application will exit")
            Return String.Empty
        End If
        Return grpcol.Item(1).Value  'SQLconnection string
    End Function

    ''' <summary>
    ''' A name equal to the local computer name returns True without touching the network; the =
    ''' comparison is case-sensitive under the default Option Compare Binary. A ping that throws,
    ''' such as for an unresolvable name, returns False with no message, while a ping that just
    ''' fails shows a warning.
    ''' </summary>
    Public Shared Function ComputerExists(cn As String) As Boolean
        If cn = My.Computer.Name Then
            Return True
        End If
        If Not My.Computer.Network.IsAvailable Then
            MessageBox.Show("The network isn't currently available")
            Return False
        End If
        Try
            If Not My.Computer.Network.Ping(cn) Then
                MessageBox.Show(String.Format("{0} is not currently responding to Ping", cn), "Not responding to Ping",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Returns True only when the dialog used reports DialogResult.Yes. splashSeconds = 0 shows the
    ''' modal wait form owned by frm; any other value uses DBSplashScreen. An empty cs returns
    ''' False, and that False also becomes the cached result.
    ''' </summary>
    Public Shared Function CheckDBConnectionStatus(cs As String, force As Boolean, splashSeconds As Integer, frm As Form) As Boolean
        Dim retval As Boolean = False
        If Not String.IsNullOrWhiteSpace(cs) Then
            'Try to avoid redundant calls to the database procedure - lastSQLConnString is cleared on connection status change
            If lastSQLConnString = cs AndAlso Not force Then Return lastSQLConnResult
            Try
                ' The connection is created but not opened in this method; it is handed to the
                ' wait form and disposed when the Using block ends.
                Using sqlConn As New SqlClient.SqlConnection(cs)
                    ' Recorded before the attempt, so a failure that throws is still cached: a
                    ' later call with the same string and force False returns False at once.
                    lastSQLConnString = cs
                    If splashSeconds = 0 Then
                        Using fdbPW As New f3DBPleaseWait
                            fdbPW.sqlConn = sqlConn
                            Dim dr As DialogResult = fdbPW.ShowDialog(frm)
                            retval = (dr = Windows.Forms.DialogResult.Yes)
                        End Using
                    Else
                        DBSplashScreen.ShowSplashScreen(cs)
                        ' WaitOne with no timeout blocks the calling thread until the splash
                        ' screen signals the event.
                        DBSplashScreen.mreDBConnected.WaitOne()
                        Dim dr As Form = DBSplashScreen.GetSplashScreen()
                        retval = dr.DialogResult = Windows.Forms.DialogResult.Yes
                    End If
                End Using
            Catch ex As Exception
                EL1.WriteEntry("Unexpected exception in CheckDBConnectionStatus=" & ex.ToString)
                If ex.InnerException IsNot Nothing Then
                    EL1.WriteEntry(String.Format("{0}InnerException: {1}", vbCrLf, ex.InnerException.ToString))
                End If
            End Try
        End If
        lastSQLConnResult = retval
        Return retval
    End Function

    ''' <summary>
    ''' Takes the first result row with status 0 and a nonzero ID, builds a UserRec from it, then
    ''' loads its questions. Returns Nothing when no row qualifies or the procedure call throws
    ''' (logged); a decryption failure in GetUQsFromDB is not caught here and reaches the caller.
    ''' </summary>
    Public Shared Function UserRecGetOrAddNoEmailNoActivity(DNam As String, UNam As String) As DB.UserRec
        'Will read existing record from database or create a temporary record that won't have its activity updated
        mLog4.Log4.Info(String.Format("At UserRecGetOrAddNoEmail with:{0}DNam {1} UNam {2}", vbCrLf, DNam, UNam))
        Dim retval As DB.UserRec = Nothing
        Using DB1Ents As New Database1Entities(DB1EConnectionString)
            'Try to get record from existing individual-tracking table
            Try
                mLog4.Log4.Info("Doing DB udpUserIDGetOrAddNoEmailNoActivity")
                Dim udp As ObjectResult(Of udpUserIDGetOrAddNoEmailNoActivity_Result) = DB1Ents.udpUserIDGetOrAddNoEmailNoActivity(UNam, DNam)
                For Each ui As udpUserIDGetOrAddNoEmailNoActivity_Result In udp
                    mLog4.Log4.Info(String.Format("Got Sts {0} ID {1}", ui.RetStsValue, ui.RetID))
                    If ui.RetStsValue = 0 AndAlso ui.RetID <> 0 Then
                        retval = New DB.UserRec
                        retval.UserID = ui.RetID
                        retval.domId = ui.RetDomID
                        retval.Domain = DNam
                        retval.Name = UNam
                        mLog4.Log4.Info("Created new UserRec")
                        Exit For
                    End If
                Next
            Catch ex As Exception
                mLog4.Log4.Error(String.Format("UserRecGetOrAddNoEmail: Unable to retrieve/create DB record for user ""{1}"" on domain ""{2}""{0}{3}", vbCrLf, UNam, DNam, ex.ToString))
            End Try
            If retval IsNot Nothing Then
                GetUQsFromDB(DB1Ents, retval)
            End If
        End Using
        Return retval
    End Function

    ''' <summary>
    ''' UserID 0 leaves ur.UQs untouched. Otherwise the list is cleared first, so a failed query
    ''' leaves the user with no questions. Each record is decrypted with its QID as record id,
    ''' matching the QID QInsert encrypts with, then split using the dlQ layout.
    ''' </summary>
    Private Shared Sub GetUQsFromDB(DB1Ents As Database1Entities, ByRef ur As DB.UserRec)
        Dim UserID As Integer = ur.UserID
        If UserID = 0 Then Exit Sub

        Dim qview As IQueryable(Of UQ)
        Dim qlist As List(Of UQ)
        ur.UQs.Clear()
        Try
            mLog4.Log4.Info("Accessing DB QView for UID " & UserID.ToString)
            qview = From qv In DB1Ents.QViews _
                                  Where qv.UID = UserID _
                                  Select New UQ With {.QID = qv.QID, _
                                                      .Bdata = qv.BData}
            qlist = qview.ToList()
            ur.UQs = qlist
        Catch ex As Exception
            mLog4.Log4.Error(String.Format("Error accessing DB QView for UID {1}{0}{2}", vbCrLf, UserID, ex.ToString), ex)
            Exit Sub
        End Try

        'populate data in UQ structures
        Try
            Crypto.GetMasterKeys(k1, k2, ConfigIDs.InstanceName)

            Dim DecryptedData() As Byte = Nothing
            For Each uqItem As UQ In ur.UQs
                ' Rows with no BData, such as the placeholder row QInsert's first upsert creates,
                ' are skipped and keep empty text fields.
                If uqItem.Bdata Is Nothing Then Continue For
                Crypto.DecryptRecord(uqItem.QID, uqItem.Bdata, k1, k2, DecryptedData)
                uqItem.QCQID = BitConverter.ToInt32(DecryptedData, 0)
                Dim lenA As Integer = DecryptedData(dlQ.LenA)
                Dim lenQ As Integer = DecryptedData(dlQ.LenQ)
                Dim lenH As Integer = DecryptedData(dlQ.LenH)
                Dim index As Integer = dlQ.Q
                ' Each length is one byte, so the offsets advance through the question, answer
                ' hash and hint exactly as QInsert wrote them; a record shorter than its stated
                ' lengths throws and is reported as a decryption exception.
                uqItem.QText = System.Text.Encoding.Unicode.GetString(DecryptedData, index, lenQ)
                index += lenQ
                uqItem.QAnsMd5 = Array.CreateInstance(GetType(Byte), lenA)
                Array.Copy(DecryptedData, index, uqItem.QAnsMd5, 0, lenA)
                index += lenA
                uqItem.QHint = System.Text.Encoding.Unicode.GetString(DecryptedData, index, lenH)
            Next
        Catch ex As Exception
            ' Any decryption or parsing failure is wrapped and rethrown after logging; the Finally
            ' block still zeroes both key buffers first.
            Dim ae As New ApplicationException("Exception decrypting security questions gotten from database", ex)
            mLog4.Log4.Error(ae.ToString, ex)
            Throw ae
        Finally
            If k1 IsNot Nothing Then
                For ix As Integer = 0 To k1.Length - 1
                    k1(ix) = 0
                Next
            End If
            If k2 IsNot Nothing Then
                For ix As Integer = 0 To k2.Length - 1
                    k2(ix) = 0
                Next
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string on success, otherwise an error message. A first upsert with QID 0
    ''' and no BData creates the row and yields its QID; the question is then encrypted with that
    ''' QID as record id and stored by a second upsert. On success the question is added to ur.UQs
    ''' and the canned-question usage is updated.
    ''' </summary>
    Public Shared Function QInsert(ur As DB.UserRec, cqid As Integer, txtq As String, aMd5() As Byte, txth As String) As String
        Dim retval As String = "A database error has occurred"
        Using db As New Database1Entities(Gbl.DB1EConnectionString)
            'start out with QID=0 and BData=Nothing to add a row in UQ, then use BData to add data
            Dim QID As Integer = 0
            Dim BData() As Byte = Nothing
            Dim udp As ObjectResult(Of udpQUpsert_Result)
            Dim udpq As udpQUpsert_Result
            Dim udp2 As ObjectResult
            Dim udpq2 As udpQUpsert_Result
            Try
                mLog4.Log4.Info("Doing DB udpQUpsert to get QID")
                udp = db.udpQUpsert(QID, ur.UserID, BData)
                udpq = udp(0)
                QID = udpq.RetQID
                ' The first call must report a new row (RetNewFlag not 0), exactly one row
                ' affected, status 0 and a nonzero QID; otherwise the generic message is returned.
                If udpq.RetRowsAffected <> 1 OrElse udpq.RetStsValue1 <> 0 OrElse udpq.RetNewFlag = 0 OrElse udpq.RetQID = 0 Then
                    mLog4.Log4.Error(String.Format("Error1 RowsAffected {0} inserting CQID {1} for UID {2} Sts1 {3} New {4} QID {5}",
                        udpq.RetRowsAffected, cqid, ur.UserID, udpq.RetStsValue1, udpq.RetNewFlag.ToString, QID))
                    Return retval
                End If
            Catch ex As Exception
                retval = String.Format("Error1 adding question for ID {1}{0}{2}", vbCrLf, ur.UserID, ex.ToString)
                mLog4.Log4.Error(retval, ex)
            End Try
            ' After an exception in the first upsert, QID is still 0 and the detailed exception
            ' message is returned.
            If QID = 0 Then Return retval

            'Now that we have the QID, encrypt the data
            Dim bQLen As Integer
            Dim bALen As Integer
            Dim bHLen As Integer
            Dim bQ() As Byte
            Dim bA() As Byte = aMd5
            Dim bH() As Byte
            Try
                Crypto.GetMasterKeys(k1, k2, ConfigIDs.InstanceName)
                bQ = System.Text.Encoding.Unicode.GetBytes(txtq)
                bH = System.Text.Encoding.Unicode.GetBytes(txth)
                bQLen = bQ.Length
                bHLen = bH.Length
                bALen = bA.Length
                ' Size is 7 header bytes plus the three parts; the upper bound is the total minus
                ' one. A 10-character question (20 bytes), 16-byte hash and 6-character hint (12
                ' bytes) give 7+20+16+12 = 55 bytes.
                Dim plainData(bQLen + bHLen + bALen + dlQ.Q - 1) As Byte
                Array.Copy(BitConverter.GetBytes(cqid), 0, plainData, 0, 4) 'CQID
                ' CByte throws OverflowException for a part longer than 255 bytes, so question and
                ' hint are limited to 127 UTF-16 characters. The outer Catch then returns the
                ' generic message, and the row from the first upsert keeps no BData, which
                ' GetUQsFromDB skips.
                plainData(dlQ.LenA) = CByte(bALen)
                plainData(dlQ.LenH) = CByte(bHLen)
                plainData(dlQ.LenQ) = CByte(bQLen)
                Dim ix As Integer = dlQ.Q
                Array.Copy(bQ, 0, plainData, ix, bQLen)
                ix += bQLen
                Array.Copy(bA, 0, plainData, ix, bALen)
                ix += bALen
                Array.Copy(bH, 0, plainData, ix, bHLen)
                ' Using QID as the record id ties the ciphertext to its row; GetUQsFromDB decrypts
                ' with the same QID.
                Crypto.EncryptRecord(QID, plainData, k1, k2, BData)

                'Add this question usage to the DB and the user structure
                Try
                    mLog4.Log4.Info("Doing DB udpQUpsert to update BData")
                    udp2 = db.udpQUpsert(QID, ur.UserID, BData)
                    udpq2 = udp2(0)
                    QID = udpq2.RetQID
                    ' The second call is an update of the existing row, so any RetNewFlag except
                    ' -1 is accepted, together with one row affected, status 0 and a nonzero QID.
                    If udpq2.RetRowsAffected <> 1 OrElse udpq2.RetStsValue1 <> 0 OrElse udpq2.RetNewFlag = -1 OrElse udpq2.RetQID = 0 Then
                        mLog4.Log4.Error(String.Format("Error2 RowsAffected {0} updating CQID {1} for UID {2} Sts1 {3} New {4} QID {5}",
                            udpq2.RetRowsAffected, cqid, ur.UserID, udpq2.RetStsValue1, udpq2.RetNewFlag.ToString, QID))
                        Return retval
                    End If
                Catch ex As Exception
                    retval = String.Format("Error2 adding QID {1} for UID {2}{0}{3}", vbCrLf, QID, ur.UserID, ex.ToString)
                    mLog4.Log4.Error(retval, ex)
                    Return retval
                End Try
            Catch ex As Exception
                mLog4.Log4.Error(String.Format("Encryption error adding QID {1} for UID {2} CQID {3}{0}{4}", vbCrLf, QID, ur.UserID, cqid, ex.ToString), ex)
                Return retval
            Finally
                If k1 IsNot Nothing Then
                    For ix As Integer = 0 To k1.Length - 1
                        k1(ix) = 0
                    Next
                End If
                If k2 IsNot Nothing Then
                    For ix As Integer = 0 To k2.Length - 1
                        k2(ix) = 0
                    Next
                End If
            End Try

            'Add the data to the UserRec
            Dim nqu As New UQ
            nqu.QID = QID
            nqu.QText = txtq
            nqu.QAnsMd5 = aMd5
            nqu.QHint = txth
            nqu.QCQID = cqid
            nqu.Bdata = BData
            ur.UQs.Add(nqu)
            ' Success is fixed here; a failure in the usage update below is only logged and does
            ' not change the returned empty string.
            retval = String.Empty

            'Update the Canned Question usage
            Try
                mLog4.Log4.Info("Doing DB udpCQUsageUpdate")
                ' The procedure's output value arrives through this ObjectParameter and is read
                ' after the call returns.
                Dim rowsAfftdParam As New ObjectParameter("rowsAfftd", GetType(Integer))
                Dim sts As Integer = db.udpCQUsageUpdate(cqid, 1, rowsAfftdParam)
                Dim rowsAfftd As Integer = CInt(rowsAfftdParam.Value)
                If rowsAfftd <> 1 Then
                    mLog4.Log4.Error(String.Format("RowsAffected was {0} when updating usage for canned question ID {1}", rowsAfftd, cqid))
                End If
            Catch ex As Exception
                mLog4.Log4.Error(String.Format("Error updating usage for canned question ID {1}{0}{2}", vbCrLf, cqid, ex.ToString), ex)
            End Try
        End Using
        Return retval
    End Function

#Region "Singular thread instance"
    ''' <summary>
    ''' The computer name is dbServer up to its last backslash: "SRV1\SQLEXPRESS" gives "SRV1", and
    ''' "." or ".\SQLEXPRESS" gives the local name. The lock is a file created with CreateNew on
    ''' that computer's database share. Success selects AIs(idx) as the active instance; failure
    ''' clears Instance and shows why.
    ''' </summary>
    Public Shared Sub SingleThreadInstance(idx As Integer)
        Dim inst As AddlInstnc = AIs(idx)
        Dim lastPeriodIdx As Integer = inst.dbServer.LastIndexOf("\")
        Dim cn As String = inst.dbServer
        If lastPeriodIdx >= 0 Then
            cn = inst.dbServer.Substring(0, lastPeriodIdx)
        End If
        If cn = "." Then
            cn = My.Computer.Name
        End If
        Dim m As String = String.Format("\\{0}\JalremexSSPRDB$\{1}MaintenanceProgramLock.txt", cn, inst.dbInitialCatalog)
        Dim sliExists As Boolean
        Dim dsewrtr As StreamWriter = Nothing
        Dim slierr As String = String.Empty
        Try
            ' CreateNew fails if another process already holds the lock file. DeleteOnClose
            ' removes the file when this stream closes, and sharing Read and Delete lets other
            ' processes read the owner text below.
            lockFileStream = New FileStream(m, FileMode.CreateNew, FileAccess.Write, FileShare.Read Or FileShare.Delete, 4096, FileOptions.DeleteOnClose)
            Const fmt As String = _
                "Currently locked by:{0}Machine={1} PID={2} ProcessName={3} SessionId={4}"
            Dim cp As Process = Process.GetCurrentProcess
            ' leaveOpen True means disposing the writer in Finally flushes it but keeps
            ' lockFileStream, and with it the lock, open.
            dsewrtr = New StreamWriter(lockFileStream, Text.Encoding.Unicode, 4096, True)
            Dim dt As String = String.Format(fmt, vbCrLf, Environment.MachineName, cp.Id, cp.ProcessName, cp.SessionId)
            dsewrtr.WriteLine(dt)
            dsewrtr.Flush()
            ' Flushing through to disk lets a process on another machine read the owner details
            ' right away.
            lockFileStream.Flush(True)
        Catch iex As IOException
            ' This HResult is the standard one for a file that already exists, so another holder
            ' owns the lock and its contents are shown. The network-name-not-found case leaves
            ' slierr empty, so the instance is still selected without a lock file.
            If iex.HResult = &H80070050 Then
                sliExists = True
                slierr = "Maintenance program already in use for " & inst.Name
            ElseIf iex.HResult = &H80070043 Then
                'Network name not found
            Else
                slierr = String.Format("Lock file={1}{0}{2}", vbCrLf, m, iex.ToString)
            End If
        Catch ex As Exception
            slierr = String.Format("Lock file={1}{0}{2}", vbCrLf, m, ex.ToString)
        Finally
            If dsewrtr IsNot Nothing Then
                dsewrtr.Dispose()
            End If
        End Try
        If Not String.IsNullOrWhiteSpace(slierr) Then
            Instance = Nothing
            If sliExists Then
                Dim lfs As FileStream = Nothing
                Dim lfR As StreamReader = Nothing
                Try
                    ' The holder keeps the file open for writing, so this open must also allow
                    ' ReadWrite sharing or it would fail with a sharing violation.
                    lfs = New System.IO.FileStream(m, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                    lfR = New System.IO.StreamReader(lfs, System.Text.Encoding.Unicode)
                    Dim owned As String = lfR.ReadToEnd
                    If Not String.IsNullOrWhiteSpace(owned) Then
                        slierr &= vbCrLf & owned
                    End If
                Catch ex As Exception
                    slierr &= String.Format("{0}Exception reading {1}{0}{2}", vbCrLf, m, ex.ToString)
                Finally
                    If lfR IsNot Nothing Then
                        lfR.Dispose()
                    End If
                    If lfs IsNot Nothing Then
                        lfs.Dispose()
                    End If
                End Try
                MessageBox.Show(slierr, "Instance already in use")
            Else
                MessageBox.Show(slierr, "Exception accessing lock file")
            End If
        Else
            Instance = AIs(idx)
            InstanceIdx = idx
        End If

    End Sub
    ''' <summary>
    ''' Keeping the stream referenced here holds the lock file open; because of DeleteOnClose the
    ''' file disappears once the stream is closed or the process ends.
    ''' </summary>
    Private Shared lockFileStream As FileStream = Nothing
#End Region

#End Region

#Region "Byte-comparison & paswwrd display functions"
    ''' <summary>
    ''' Lengths are compared before any byte, and two empty arrays return True. A Nothing argument
    ''' throws NullReferenceException.
    ''' </summary>
    Public Shared Function BytesEqual(b1() As Byte, b2() As Byte) As Boolean
        'Compare two Bytes arrays and return True if they're the same 
        Dim maxx As Integer = b1.Length - 1
        If b2.Length - 1 <> maxx Then Return False
        For ix As Integer = 0 To maxx
            If b1(ix) <> b2(ix) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Removes only one trailing punctuation character: "Why??" becomes "Why?". Characters in the
    ''' Unicode symbol categories, such as "$" or "+", are not punctuation and stay. An empty string
    ''' comes back as is; Nothing throws.
    ''' </summary>
    Public Shared Function RemoveEndPunc(txt As String) As String
        Dim lastchar As Integer = txt.Length - 1
        If lastchar < 0 Then Return txt
        If Char.IsPunctuation(txt, lastchar) Then
            Return txt.Substring(0, lastchar)
        End If
        Return txt
    End Function

#End Region

#Region "Window functions"

    ''' <summary>
    ''' Places f2's top-left corner at f1's bottom-right corner, then moves it up or left by however
    ''' far it would pass the working area. With wa.Bottom 1040, f1.Bottom 900 and f2.Height 300,
    ''' adjY is -160 and ypos becomes 740. Only the bottom and right edges are checked.
    ''' </summary>
    Public Shared Sub SetF2Location(f1 As Form, f2 As Form)
        'NOTE document.cursor.position returns the screen cursor position in MouseMove
        Dim wa As Rectangle = Screen.FromControl(f1).WorkingArea
        Dim ypos As Integer = f1.Bottom
        Dim xpos As Integer = f1.Right
        Dim f2YOfs As Integer = f2.Height
        Dim adjY As Integer = wa.Bottom - (ypos + f2YOfs)
        If adjY < 0 Then
            ypos = ypos + adjY
        End If
        Dim f2XOfs As Integer = f2.Width
        Dim adjX As Integer = wa.Right - (xpos + f2XOfs)
        If adjX < 0 Then
            xpos = xpos + adjX
        End If
        f2.Location = New Point(xpos, ypos)
    End Sub

#End Region

#Region "Registry management"

    ''' <summary>
    ''' Queries Win32_Share through WMI on dbServerName and returns the local folder path of the
    ''' share named DBShareName, or an empty string if none matches or the query throws. shrVal
    ''' appears only in the error message.
    ''' </summary>
    Public Shared Function GetSharePath(dbServerName As String, shrVal As String) As String
        Dim retval As String = String.Empty
        Using lget As New ManagementClass("\\" & dbServerName & "\root\cimv2", "Win32_Share", New ObjectGetOptions)
            Try
                For Each shrObj As ManagementObject In lget.GetInstances()
                    Dim shrName As String = DirectCast(shrObj("Name"), String)
                    Dim shrPath As String = DirectCast(shrObj("Path"), String)
                    If String.Equals(shrName, DBShareName, StringComparison.OrdinalIgnoreCase) Then
                        retval = shrPath
                        Exit For
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(String.Format("Exception getting local folder path for share {1}:{0}{0}{2}", vbCrLf, shrVal.Trim, ex.ToString),
                                "Unable to get local folder path for share", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Using
        Return retval
    End Function

    ''' <summary>
    ''' Returns the trimmed server value, or an empty string when the key or value is absent.
    ''' </summary>
    Public Shared Function ReadRegistryValue() As String
        Dim retval As String = String.Empty
        Dim slrMachine As RegistryKey = My.Computer.Registry.LocalMachine
        Dim SSPRKey As RegistryKey = slrMachine.OpenSubKey(RegKeySSPR)
        If SSPRKey IsNot Nothing Then
            retval = CStr(SSPRKey.GetValue(RegValdbServer, String.Empty))
            retval = retval.Trim
        End If
        Return retval
    End Function

    ''' <summary>
    ''' CreateSubKey opens the key for writing, creating it if needed; writing under
    ''' HKEY_LOCAL_MACHINE needs administrator rights, hence the separate
    ''' UnauthorizedAccessException message. True is returned only after SetValue succeeds.
    ''' </summary>
    Public Shared Function WriteReg(dbs As String) As Boolean
        Try
            Dim slrMachine As RegistryKey = My.Computer.Registry.LocalMachine
            Dim SSPRKey As RegistryKey = slrMachine.CreateSubKey(RegKeySSPR)
            SSPRKey.SetValue(RegValdbServer, dbs)
            Return True
        Catch uaex As UnauthorizedAccessException
            MessageBox.Show(String.Format("Registry entry not updated:{0}{1}", vbCrLf, "You do not have sufficient privileges to write to the registry. Please start the program using 'Run as Administrator'"),
            "Exception Writing Registry", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(String.Format("Registry entry not updated:{0}{1}", vbCrLf, ex.ToString),
                            "Exception Writing Registry", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Calls FixConnString, which updates the shared DB1EConnectionString; Nothing on a Structure
    ''' gives default fields. Abort is returned when the rebuilt string is empty, OK otherwise.
    ''' </summary>
    Public Shared Function WriteCS2AppConfig(dbs As String) As wcsapret
        Dim retval As wcsapret = Nothing
        retval.newSQLcs = FixConnString(dbs)
        If String.IsNullOrWhiteSpace(retval.newSQLcs) Then
            MessageBox.Show("An unexpected error occurred creating the new SQL connection string" & vbCrLf & _
                            "The application will exit", "Unexpected fatal error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            retval.dr = Windows.Forms.DialogResult.Abort
            Return retval
        End If
        retval.dr = Windows.Forms.DialogResult.OK
        MessageBox.Show(String.Format("The registry value has been updated to: {0}", dbs))
        Return retval
    End Function
#End Region

#Region "Trial license"
    ''' <summary>
    ''' Three cases by local time: after AppConfig.ExpirationDate shows the expired message; within
    ''' 30 days before it shows the upcoming-expiry message; otherwise nothing. With expiration 10
    ''' days ahead, Now plus 30 days is later, so the warning appears.
    ''' </summary>
    Public Shared Sub CheckTrialExpired(caller As String)
        Dim msg As String = String.Empty
        If Date.Compare(Date.Now, AppConfig.ExpirationDate) > 0 Then
            msg = "Trial license expired " & AppConfig.ExpirationDate.ToString & " - password-reset and account-unlock are no longer functional."
        ElseIf Date.Compare(Date.Now.AddDays(30), AppConfig.ExpirationDate) > 0 Then
            msg = "Trial license expires " & AppConfig.ExpirationDate.ToString & " - password-reset and account-unlock will no longer function after that date."
        End If

        If Not String.IsNullOrEmpty(msg) Then
            MessageBox.Show("Regarding your Jalremex Self-Service Password Reset trial license:" & vbCrLf & vbCrLf & _
                            msg & vbCrLf & vbCrLf & _
                            "Users will still be able to maintain their security questions, but attempts to reset their password or unlock their account will fail with a License-Expired message.",
                            "Trial-License Expiration",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Sub
#End Region

#Region "Create Share"
    ''' <summary>
    ''' Resolves the account to a SID via NTAccount.Translate, which throws if the name cannot be
    ''' mapped, and builds a full-control descriptor for it.
    ''' </summary>
    Private Shared Function SecurityDescriptorEveryoneFullControl() As ManagementBaseObject
        Dim nta As New Security.Principal.NTAccount("NT Authority", "Everyone")
        Dim sid As Security.Principal.SecurityIdentifier = nta.Translate(GetType(System.Security.Principal.SecurityIdentifier))
        Return SecurityDescriptorSetup(sid)
    End Function
    ''' <summary>
    ''' Only the SID depends on domain and user; SecurityDescriptorSetup fills in the trustee's
    ''' Domain and Name itself.
    ''' </summary>
    Private Shared Function SecurityDescriptor(domain As String, user As String) As ManagementBaseObject
        Dim nta As New Security.Principal.NTAccount(domain, user)
        Dim sid As Security.Principal.SecurityIdentifier = nta.Translate(GetType(System.Security.Principal.SecurityIdentifier))
        Return SecurityDescriptorSetup(sid)
    End Function

    ''' <summary>
    ''' Builds WMI Win32_Trustee, Win32_Ace and Win32_SecurityDescriptor objects for the share's
    ''' Access parameter. Domain and Name are always the fixed Everyone values; only the SID comes
    ''' from the argument.
    ''' </summary>
    Private Shared Function SecurityDescriptorSetup(sid As System.Security.Principal.SecurityIdentifier) As ManagementBaseObject
        Dim sidArr() As Byte = Array.CreateInstance(GetType(Byte), sid.BinaryLength)
        sid.GetBinaryForm(sidArr, 0)

        Dim trustee As New ManagementClass(New ManagementPath("Win32_Trustee"), Nothing)
        trustee("Domain") = "NT Authority"
        trustee("Name") = "Everyone"
        trustee("SID") = sidArr

        Dim ace As New ManagementClass(New ManagementPath("Win32_Ace"), Nothing)
        ' OWNER is 0xF0000 Or 0x100000 Or 0x1FF = 0x1F01FF, full file access. AceFlags 3 sets
        ' object and container inheritance, and AceType 0 is an access-allowed entry.
        ace("AccessMask") = CInt(AccessMaskEnum.OWNER)
        ace("AceFlags") = 3
        ace("AceType") = 0
        ace("Trustee") = trustee

        Dim secDesc As New ManagementClass(New ManagementPath("Win32_SecurityDescriptor"), Nothing)
        ' ControlFlags 4 is SE_DACL_PRESENT, so the DACL set on the next line is honoured.
        secDesc("ControlFlags") = 4
        secDesc("DACL") = New Object() {ace}
        Return secDesc
    End Function

    ''' <summary>
    ''' ShareName may be a plain name (share on this machine) or "\\host\name"; any other split
    ''' count, such as "\\host\a\b", returns an error text. Returns an empty string on success,
    ''' otherwise a message with the WMI return code. Exceptions from WMI are not caught and reach
    ''' the caller.
    ''' </summary>
    Public Shared Function CreateShare(FolderPath As String, ShareName As String, Description As String) As String
        Dim retval As String = String.Empty 'No error
        Dim classAttributes As ManagementClass
        If ShareName.StartsWith("\\") Then
            Dim pcsn As String() = ShareName.Split(DomSepChrs, StringSplitOptions.RemoveEmptyEntries)
            If pcsn.Count <> 2 Then
                Return "Bad format for SharePath in CreateShare"
            End If
            ShareName = pcsn(1)
            ' A host equal to the local computer name, ignoring case, uses the default local WMI
            ' scope instead of a remote path.
            If String.Equals(pcsn(0), My.Computer.Name, StringComparison.OrdinalIgnoreCase) Then
                classAttributes = New ManagementClass("Win32_Share") 'Target is this machine so nearly-local is ok
            Else
                classAttributes = New ManagementClass("\\" & pcsn(0) & "\root\cimv2", "Win32_Share", New ObjectGetOptions)
            End If
        Else
            classAttributes = New ManagementClass("Win32_Share") 'nearly-local is ok
        End If
        Dim inParams As ManagementBaseObject = classAttributes.GetMethodParameters("Create")

        'Populate the new share parameters
        inParams("Description") = Description
        inParams("Name") = ShareName
        inParams("Path") = FolderPath
        ' Type 0 is a disk share.
        inParams("Type") = 0 'STYPE_DISK

        inParams("Access") = SecurityDescriptorEveryoneFullControl()
        Dim ReturnValue As UInt32 = UInt32.MaxValue 'Didn't call
        Dim outParams As ManagementBaseObject
        ' The Using block disposes classAttributes even if InvokeMethod throws.
        Using classAttributes
            outParams = classAttributes.InvokeMethod("Create", inParams, Nothing)
            ReturnValue = CType(outParams.Properties("ReturnValue").Value, UInt32)
        End Using
        Select Case ReturnValue
            Case 22UI
                retval = String.Format("Share already exists.{0}Return Code: {1}{0}Description: {2}", vbCrLf, ReturnValue, getCreateShareReturnCodeDescription(ReturnValue))
            Case 0UI
                'Success
            Case Else
                retval = String.Format("Unable to share directory.{0}Return Code: {1}{0}Description: {2}", vbCrLf, ReturnValue, getCreateShareReturnCodeDescription(ReturnValue))
        End Select
        Return retval
    End Function

    ''' <summary>
    ''' Maps Win32_Share.Create return codes to text; UInt32.MaxValue matches the value CreateShare
    ''' starts with before calling Create.
    ''' </summary>
    Private Shared Function getCreateShareReturnCodeDescription(returnValue As UInt32) As String
        Select Case returnValue
            Case 0UI
                Return "Success"
            Case 2UI
                Return "Access Denied"
            Case 8UI
                Return "Unknown Failure"
            Case 9UI
                Return "Invalid Name"
            Case 10UI
                Return "Invalid Level"
            Case 21UI
                Return "Invalid Parameter"
            Case 22UI
                Return "Duplicate Share"
            Case 23UI
                Return "Redirect Path"
            Case 24UI
                Return "Unknown Device or Directory"
            Case 25UI
                Return "Net Name Not Found"
            Case UInt32.MaxValue
                Return "Calling Routine Failure"
            Case Else
                Return "Unknown"
        End Select
    End Function

#End Region

End Class
