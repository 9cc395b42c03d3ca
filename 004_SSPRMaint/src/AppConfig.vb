' Holds the program's settings as shared state that the rest of the code reads directly, with
' defaults from the initializers. LoadAppConfigFromDB fills them from the Config table. A
' reflection loop fills each property whose name matches a ConfigID. Explicit lines then set the
' separator arrays and licence values, and helper methods load the domains, canned questions,
' enabled-user count and e-mail texts. log4net is configured last, and the master keys are wiped
' in a Finally. GetActiveDoms filters DomListFull, so the full list must be loaded first.
' SaveDBSettings writes groups of DBSettings slots back to the Settings table.
Imports SSPR.CryptProviders
Imports log4net

Public Class AppConfig

    ''' <summary>
    ''' Set by GetCQs to every CannedQuestion row, with no filter applied.
    ''' </summary>
    Protected Friend Shared CQuestsFull As List(Of CannedQuestion)
    ''' <summary>
    ''' DomListFull takes every Domains row. DomListActive is the subset whose Idisabled is False,
    ''' rebuilt by GetActiveDoms each time it runs.
    ''' </summary>
    Public Shared DomListFull As List(Of Domain)
    Public Shared DomListActive As List(Of Domain)
    ''' <summary>
    ''' Only this list is created up front. CQuestsFull and DomListFull stay Nothing until something
    ''' assigns them, so readers of those two must expect Nothing before setup.
    ''' </summary>
    Public Shared DomAliases As New List(Of DomAlias)
    ''' <summary>
    ''' These two are fields, so the GetProperty lookup in the load loop never finds them. They are
    ''' set by their own lines after that loop. Their current contents, joined into a string, are
    ''' the fallback when the row gives nothing.
    ''' </summary>
    Protected Friend Shared DomSepChrs() As Char = {"\"c}
    Protected Friend Shared EmailSepChrs() As Char = {","c, ";"c}
    Protected Friend Shared EmailRegex As String
    Public Const CRC As Long = 1097748000146247L

    ''' <summary>
    ''' One entry of DomAliases, linking an alias name to a domain's name and ID.
    ''' </summary>
    Public Class DomAlias
        Public Property AliasName As String
        Public Property DomName As String
        Public Property DomID As Integer
    End Class
    Private Enum dlDom
        ContextType = 0
        ContextOpt = 1
        LenServer = 2
        LenCont = 3
        LenUN = 4
        LenPW = 5
        Port = 6
        Server = 8
    End Enum
    ''' <summary>
    ''' Each property below whose name matches a ConfigID (case ignored) is set by the load loop. An
    ''' initializer such as CentralServerPort = 7257 survives only when that row is blank or
    ''' whitespace.
    ''' </summary>
    Public Shared Property AccountWarningDisplay As Integer
    Public Shared Property AllowCustomQuestions As Boolean
    Public Shared Property AllowHints As Boolean
    Public Shared Property CentralServer As String
    Public Shared Property CentralServerConcurrentConnections As Integer = 100
    Public Shared Property CentralServerCloseSocketDelaySeconds As Integer = 5
    Public Shared Property CentralServerPort As Integer = 7257
    Public Shared Property CentralServerPurgeIdleMinutes As Integer = 5
    Public Shared Property DefaultDomainID As Integer
    Public Shared Property DomSepChars As String = "\"
    Public Shared Property EmailSmtpFrom As String
    Public Shared Property EmailSmtpHost As String
    Public Shared Property EmailSmtpPassword As String
    ''' <summary>
    ''' This is the backing field for EmailSmtpPort. Assigning it directly skips the range check in the
    ''' setter.
    ''' </summary>
    Private Shared _emailPort As Integer = 25
    ''' <summary>
    ''' Values from 0 to 65535 are accepted. When the load loop sets this through reflection, an
    ''' out-of-range row raises the ArgumentException wrapped in a TargetInvocationException, and
    ''' the rest of the load is skipped.
    ''' </summary>
    Public Shared Property EmailSmtpPort As Integer
        Get
            Return _emailPort
        End Get
        Set(value As Integer)
            If value > 65535 OrElse value < 0 Then Throw New ArgumentException($"Attempted to set an out-of-range AppConfig EmailSmtpPort value: {value}")
            _emailPort = value
        End Set
    End Property
    Public Shared Property EmailSepChars As String = ",;"
    Public Shared Property EmailSmtpSendOptions As MailKit.Security.SecureSocketOptions
    Public Shared Property EmailSmtpUserName As String
    ''' <summary>
    ''' EmailStrDict is cleared on every load before the e-mail texts are read again.
    ''' EmailStrings(7) declares eight slots, indexed 0 to 7.
    ''' </summary>
    Public Shared EmailStrDict As New Dictionary(Of String, String())
    Public Shared EmailStrings(7) As String
    Public Shared Property EmailUserAlertBcc As String
    Public Shared Property EmailUserAlertCc As String
    Public Shared Property EmailValidationRegex As String
    Public Shared Property ExpirationDate As Date = New Date(636668172000001011L)
    Public Shared Property LkoutResetSessDuration As Integer
    Public Shared Property LkoutResetSessShowUntil As Boolean
    Public Shared Property LkoutResetSessWindow As Integer
    Public Shared Property LkoutResetShowRemainThreshold As Integer
    Public Shared Property LkoutResetSQFail As Integer
    Public Shared Property LkoutResetUnFail As Integer
    Public Shared Property LkoutResetUserDuration As Integer
    Public Shared Property LkoutResetUserShowUntil As Boolean
    Public Shared Property LkoutResetUserWindow As Integer
    Public Shared Property LkoutSetupPwFail As Integer
    Public Shared Property LkoutSetupSessDuration As Integer
    Public Shared Property LkoutSetupSessShowUntil As Boolean
    Public Shared Property LkoutSetupSessWindow As Integer
    Public Shared Property LkoutSetupShowRemainThreshold As Integer
    Public Shared Property LkoutSetupUnFail As Integer
    Public Shared Property LkoutSetupUserDuration As Integer
    Public Shared Property LkoutSetupUserShowUntil As Boolean
    Public Shared Property LkoutSetupUserWindow As Integer
    Public Shared Property LkoutSetupAddlDelay As Integer
    Public Shared Property MaxQuestions As Integer
    Public Shared Property MinAnswers As Integer
    Public Shared Property MinQuestions As Integer
    ''' <summary>
    ''' Each message uses four members with one prefix: the text, its Md5, an Integer height and a
    ''' scroll string. A height row must parse as an Int32, or the load fails at that property.
    ''' </summary>
    Public Shared Property MotdAU As String
    Public Shared Property MotdAUMd5 As String
    Public Shared Property MotdAUHeight As Integer
    Public Shared Property MotdAUScroll As String
    Public Shared Property MotdEnrol As String
    Public Shared Property MotdEnrolMd5 As String
    Public Shared Property MotdEnrolHeight As Integer
    Public Shared Property MotdEnrolScroll As String
    Public Shared Property MotdHttps As String
    Public Shared Property MotdHttpsMd5 As String
    Public Shared Property MotdHttpsHeight As Integer
    Public Shared Property MotdHttpsScroll As String
    Public Shared Property MotdIS As String
    Public Shared Property MotdISMd5 As String
    Public Shared Property MotdISHeight As Integer
    Public Shared Property MotdISScroll As String
    Public Shared Property MotdLogin1 As String
    Public Shared Property MotdLogin1Md5 As String
    Public Shared Property MotdLogin1Height As Integer
    Public Shared Property MotdLogin1Scroll As String
    Public Shared Property MotdLogin2 As String
    Public Shared Property MotdLogin2Md5 As String
    Public Shared Property MotdLogin2Height As Integer
    Public Shared Property MotdLogin2Scroll As String
    Public Shared Property MotdResetExpired As String
    Public Shared Property MotdResetExpiredMd5 As String
    Public Shared Property MotdResetExpiredHeight As Integer
    Public Shared Property MotdResetExpiredScroll As String
    Public Shared Property MotdLogout As String
    Public Shared Property MotdLogoutMd5 As String
    Public Shared Property MotdLogoutHeight As Integer
    Public Shared Property MotdLogoutScroll As String
    Public Shared Property MotdLSR As String
    Public Shared Property MotdLSRMd5 As String
    Public Shared Property MotdLSRHeight As Integer
    Public Shared Property MotdLSRScroll As String
    Public Shared Property MotdLSS As String
    Public Shared Property MotdLSSMd5 As String
    Public Shared Property MotdLSSHeight As Integer
    Public Shared Property MotdLSSScroll As String
    Public Shared Property MotdLUR As String
    Public Shared Property MotdLURMd5 As String
    Public Shared Property MotdLURHeight As Integer
    Public Shared Property MotdLURScroll As String
    Public Shared Property MotdLUS As String
    Public Shared Property MotdLUSMd5 As String
    Public Shared Property MotdLUSHeight As Integer
    Public Shared Property MotdLUSScroll As String
    Public Shared Property MotdNE As String
    Public Shared Property MotdNEMd5 As String
    Public Shared Property MotdNEHeight As Integer
    Public Shared Property MotdNEScroll As String
    Public Shared Property MotdNP As String
    Public Shared Property MotdNPMd5 As String
    Public Shared Property MotdNPHeight As Integer
    Public Shared Property MotdNPScroll As String
    Public Shared Property MotdPU As String
    Public Shared Property MotdPUMd5 As String
    Public Shared Property MotdPUHeight As Integer
    Public Shared Property MotdPUScroll As String
    Public Shared Property MotdReset As String
    Public Shared Property MotdResetMd5 As String
    Public Shared Property MotdResetHeight As Integer
    Public Shared Property MotdResetScroll As String
    Public Shared Property MotdSQ As String
    Public Shared Property MotdSQMd5 As String
    Public Shared Property MotdSQHeight As Integer
    Public Shared Property MotdSQScroll As String
    Public Shared Property MotdTFQ As String
    Public Shared Property MotdTFQMd5 As String
    Public Shared Property MotdTFQHeight As Integer
    Public Shared Property MotdTFQScroll As String
    Public Shared Property MotdUA As String
    Public Shared Property MotdUAMd5 As String
    Public Shared Property MotdUAHeight As Integer
    Public Shared Property MotdUAScroll As String
    Public Shared Property MPFtrImg0 As String
    Public Shared Property MPFtrImg0Md5 As String
    Public Shared Property MPFtrImg1 As String
    Public Shared Property MPFtrImg1Md5 As String
    Public Shared Property MPFtrImg2 As String
    Public Shared Property MPFtrImg2Md5 As String
    Public Shared Property MPFtrImg3 As String
    Public Shared Property MPFtrImg3Md5 As String
    Public Shared Property MPFtrImg4 As String
    Public Shared Property MPFtrImg4Md5 As String
    Public Shared Property MPFtrImg5 As String
    Public Shared Property MPFtrImg5Md5 As String
    Public Shared Property MPFtrImg6 As String
    Public Shared Property MPFtrImg6Md5 As String
    Public Shared Property MPFtrImg7 As String
    Public Shared Property MPFtrImg7Md5 As String
    Public Shared Property MPFtrImg8 As String
    Public Shared Property MPFtrImg8Md5 As String
    Public Shared Property MPFtrImg9 As String
    Public Shared Property MPFtrImg9Md5 As String
    Public Shared Property MPHdrImg0 As String
    Public Shared Property MPHdrImg0Md5 As String
    Public Shared Property MPHdrImg1 As String
    Public Shared Property MPHdrImg1Md5 As String
    Public Shared Property MPHdrImg2 As String
    Public Shared Property MPHdrImg2Md5 As String
    Public Shared Property MPHdrImg3 As String
    Public Shared Property MPHdrImg3Md5 As String
    Public Shared Property MPHdrImg4 As String
    Public Shared Property MPHdrImg4Md5 As String
    Public Shared Property MPHdrImg5 As String
    Public Shared Property MPHdrImg5Md5 As String
    Public Shared Property MPHdrImg6 As String
    Public Shared Property MPHdrImg6Md5 As String
    Public Shared Property MPHdrImg7 As String
    Public Shared Property MPHdrImg7Md5 As String
    Public Shared Property MPHdrImg8 As String
    Public Shared Property MPHdrImg8Md5 As String
    Public Shared Property MPHdrImg9 As String
    Public Shared Property MPHdrImg9Md5 As String
    Public Shared Property MPFtrHeight As Integer
    Public Shared Property MPHdrHeight As Integer
    Public Shared Property MPFtrScroll As String
    Public Shared Property MPHdrScroll As String
    Public Shared Property MPHdr As String
    Public Shared Property MPHdrMd5 As String
    Public Shared Property MPFtr As String
    Public Shared Property MPFtrMd5 As String
    Public Shared Property SessionTimeoutMins As Integer
    Public Shared Property SessionWarningDisplay As Integer
    Public Shared Property SSLCertCN As String
    Public Shared Property TryAnotherQuestions As Integer
    ''' <summary>
    ''' The lookahead rejects a name made only of spaces and dots. The class then bans / " [ ] \ : |
    ''' &lt; &gt; + = ; , ? * @, and at least one character is required. So "jo.smith" matches,
    ''' while " . ", "a@b" and the empty string fail.
    ''' </summary>
    Public Shared Property UsernameValidationRegex As String = "^(?![\x20.]+$)([^\/\""\[\]\\:|<>+=;,?*@]+)$"
    Public Shared Property Verification As Date = New Date(637765920000147258L)
    Public Shared Property WebpagesHTTPSRoot As String
    Public Shared Property UnusedString As String
    Public Shared Property L4SmtpBcc As String
    Public Shared Property L4SmtpCC As String
    Public Shared Property L4SmtpTo As String
    Public Shared Property LicChecksum As String
    Public Shared Property LicCreated As Date
    Public Shared Property LicDBCnt As Integer
    Public Shared Property LicExpiredWarnDays As Integer
    Public Shared Property LicExpireWarnDays As Integer
    Public Shared Property LicFormat As Integer
    Public Shared Property LicIssuedBy As String
    Public Shared Property LicMaintTerm As Date
    ''' <summary>
    ''' These two start as String.Empty rather than Nothing, and LoadAppConfigFromDB does not assign
    ''' them.
    ''' </summary>
    Public Shared LicMPMD5a As String = String.Empty
    Public Shared LicMPMD5b As String = String.Empty
    Public Shared Property LicOptions As String
    Public Shared Property LicProduct As String
    Public Shared Property LicRel As String
    Public Shared Property LicTerm As Date
    Public Shared Property LicTo As String
    Public Shared Property LicType As String
    Public Shared Property LicUsers As Integer
    Public Shared Property LicUserWarnThreshold As Integer
    ''' <summary>
    ''' Fields, not properties, so the reflection loop skips them. They are set from Config rows 210
    ''' to 219, in order.
    ''' </summary>
    Public Shared LicVal0, LicVal1, LicVal2, LicVal3, LicVal4, LicVal5, LicVal6, LicVal7, LicVal8, LicVal9 As String
    Public Shared Property LicValCnt As Integer
    Public Shared Property SupportExpiredWarnDays As Integer
    Public Shared Property SupportExpireWarnDays As Integer
    Public Shared Property SuppressQAddAlert As Boolean
    ''' <summary>
    ''' A domain's ContextOptions value is stored as its index in this list, in one byte: the 64
    ''' combinations of the six lookup flags (COMask) with each of the four validate-credentials
    ''' settings (none, Negotiate, SimpleBind, SimpleBind with SSL).
    ''' </summary>
    Public Shared COcvt() As Integer = Enumerable.Range(0, 256).Select(Function(i) (i And Gbl.ssprContextOptions.COMask) Or
        {0, Gbl.ssprContextOptions.VCNegotiate, Gbl.ssprContextOptions.VCSimpleBind, Gbl.ssprContextOptions.VCSimpleBind Or Gbl.ssprContextOptions.VCSSL}(i >> Gbl.ssprContextOptions.VCShift)).ToArray

    ''' <summary>
    ''' Slots of DBSettings. Each Settings row named after a member fills its slot and the next
    ''' one (the value as loaded), so a saved value can be told from the loaded one.
    ''' </summary>
    Public Enum DBSettingIdx
        ''' <summary>
        ''' Paired slots by value: Server is 2 with its loaded copy in 3, and Administrator is 4
        ''' with its copy in 5. SaveDBSettings reaches Server and Administrator as idx + 2 and idx +
        ''' 4 from ASPNETAppPath. For CustomFilePath (6) the same offsets land on CustomFileServer
        ''' (8) and CustomFileAdmin (10).
        ''' </summary>
        ASPNETAppPath = 0
        ASPNETAppPathUserOld = 1
        Server = 2
        Administrator = 4
        CustomFilePath = 6
        CustomFilePathUserOld = 7
        CustomFileServer = 8
        CustomFileAdmin = 10
    End Enum
    ''' <summary>
    ''' Sixteen slots, 0 to 15. Slots without an enum name, such as 3, 5 and 9, are still written
    ''' back by their numeric value when reached.
    ''' </summary>
    Public Shared DBSettings(15) As String

    ''' <summary>
    ''' Fills the settings from the Config rows, decrypted with the master keys: each member named
    ''' after a ConfigID takes the value of that row (a blank value keeps the member as it is), the
    ''' Lic* members the rows LicToAppConfig writes. Then the domains, the canned questions, the
    ''' count of enabled users and the e-mail texts, and log4net from the file cf.
    ''' </summary>
    Public Shared Sub LoadAppConfigFromDB(cf As String, source As String, DB1Ents As Database1Entities, EL1 As System.Diagnostics.EventLog, OldDBVers As Integer)
        ' ConfigIDs.CfgCvt* read a row by its list position, which is its Iid.
        Dim cfgs As List(Of Config) = DB1Ents.Configs.OrderBy(Function(c) c.Iid).ToList
        ' Turns a bare number into a ConfigID for the lookup. The licence rows below are read this
        ' way, by Iid 198 to 221.
        Dim cfgStr = Function(id As Integer) ConfigIDs.CfgCvtStr(CType(id, ConfigIDs.ConfigID), cfgs)
        ' A licence date as LicToAppConfig writes it (Created in this culture); "None" is Date.MaxValue.
        Dim licDate = Function(s As String) As Date
                          ' If neither parse succeeds, TryParseExact leaves d at Date.MinValue, so
                          ' a blank or malformed licence date loads as MinValue rather than
                          ' throwing.
                          Dim d As Date
                          If s = "None" Then Return Date.MaxValue
                          ' The invariant pattern accepts text such as "05-Mar-2025". The second
                          ' try passes Nothing as the provider, which means the current culture,
                          ' for month names written in another language.
                          If Not Date.TryParseExact(s, "dd-MMM-yyyy", Globalization.DateTimeFormatInfo.InvariantInfo, Globalization.DateTimeStyles.AssumeLocal, d) Then Date.TryParseExact(s, "dd-MMM-yyyy", Nothing, Globalization.DateTimeStyles.AssumeLocal, d)
                          Return d
                      End Function
        Try
            ' The keys are fetched inside the Try so the Finally wipes them even if this call or
            ' any later step throws. Every cfgStr call below runs after the keys are in place.
            Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, ConfigIDs.InstanceName)
            ' Loops over every ConfigID. A name with no public shared property of that name gives
            ' p = Nothing, v stays Nothing, and nothing is set.
            For Each id As ConfigIDs.ConfigID In [Enum].GetValues(GetType(ConfigIDs.ConfigID))
                Dim p = GetType(AppConfig).GetProperty(id.ToString, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.IgnoreCase)
                Dim v As String = If(p Is Nothing, Nothing, cfgStr(id))
                ' Convert.ChangeType parses the text into the property's type. For example, "8080"
                ' becomes the Integer 8080, and a Boolean needs "True" or "False", since "1"
                ' throws. Any conversion failure ends the load at that row.
                If Not String.IsNullOrWhiteSpace(v) Then p.SetValue(Nothing, Convert.ChangeType(v, p.PropertyType))
            Next
            ' The Config value replaces the array character by character. For example, a row of
            ' "\/" gives both backslash and slash as separators.
            DomSepChrs = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.DomSepChrs, cfgs, New String(DomSepChrs)).ToCharArray
            EmailSepChrs = ConfigIDs.CfgCvtStr(ConfigIDs.ConfigID.EmailSepChrs, cfgs, New String(EmailSepChrs)).ToCharArray

            ' Val reads leading digits and ignores the rest, so "25 users" gives 25. A blank or
            ' non-numeric row gives 0 rather than an exception.
            LicType = cfgStr(198) : LicFormat = CInt(Val(cfgStr(201))) : LicProduct = cfgStr(202) : LicIssuedBy = cfgStr(203)
            LicCreated = licDate(cfgStr(204)) : LicTerm = licDate(cfgStr(205)) : LicMaintTerm = licDate(cfgStr(206)) : LicUsers = CInt(Val(cfgStr(207)))
            LicTo = cfgStr(208) : LicOptions = cfgStr(209) : LicChecksum = cfgStr(220) : LicValCnt = CInt(Val(cfgStr(221)))
            LicVal0 = cfgStr(210) : LicVal1 = cfgStr(211) : LicVal2 = cfgStr(212) : LicVal3 = cfgStr(213) : LicVal4 = cfgStr(214)
            LicVal5 = cfgStr(215) : LicVal6 = cfgStr(216) : LicVal7 = cfgStr(217) : LicVal8 = cfgStr(218) : LicVal9 = cfgStr(219)

            ' Must come before GetActiveDoms. Filtering while DomListFull is still Nothing would
            ' throw an ArgumentNullException.
            DomListFull = DB1Ents.Domains.ToList
            GetActiveDoms()
            GetCQs(DB1Ents)
            ' Replaces LicDBCnt with a fresh count of users whose Idisabled is False.
            GetDBEnabledUsers(DB1Ents)
            EmailStrDict.Clear()
            ' A non-blank result is only logged as a warning, and the load goes on.
            Dim emErr As String = Gbl.GetSettingsEmails(DB1Ents)
            If Not String.IsNullOrWhiteSpace(emErr) Then EL1.WriteEntry(emErr, EventLogEntryType.Warning)

            ' Runs last, so if any earlier step throws, this call never configures log4net.
            mLog4.ConfigureLog4Net(cfgs, cf, source, EL1)
        Finally
            'Clear the keys from memory
            For i As Integer = 0 To Crypto.k1.Length - 1 : Crypto.k1(i) = 0 : Next
            For i As Integer = 0 To Crypto.k2.Length - 1 : Crypto.k2(i) = 0 : Next
        End Try
    End Sub

    ''' <summary>
    ''' Stores a folder setting (idx), the machine and user that chose it (the slots two and four
    ''' after it) and the folder as it was loaded (idxOld) in the Settings rows of those names.
    ''' </summary>
    Public Shared Sub SaveDBSettings(idx As DBSettingIdx, idxOld As DBSettingIdx, DB1Ents As Database1Entities)
        ' Writes four slots: the setting, its loaded copy, and the slots two and four after idx.
        ' For example, CustomFilePath with CustomFilePathUserOld writes slots 6, 7, 8 and 10.
        For Each i As DBSettingIdx In {idx, idxOld, idx + 2, idx + 4}
            ' A Nothing slot is stored as an empty string. The enum name selects the row, and a
            ' missing row simply updates nothing, since no row is inserted.
            DB1Ents.Database.ExecuteSqlCommand("UPDATE dbo.Settings SET Value = @p0 WHERE Name = @p1", If(DBSettings(i), String.Empty), i.ToString)
        Next
    End Sub

    Public Shared Sub GetActiveDoms()
        ' Throws if DomListFull is still Nothing. Rerun it after editing DomListFull so the active
        ' list reflects the change.
        DomListActive = DomListFull.Where(Function(d) Not d.Idisabled).ToList
    End Sub

    Public Shared Sub GetCQs(DB1Ents As Database1Entities)
        ' Replaces the whole list on each call, so edits made to the old list object are not
        ' carried over.
        CQuestsFull = DB1Ents.CannedQuestions.ToList
    End Sub

    Public Shared Sub GetDBEnabledUsers(DB1Ents As Database1Entities)
        ' Counts in the database query, without loading the user rows into memory.
        LicDBCnt = DB1Ents.Users.Count(Function(u) Not u.Idisabled)
    End Sub
End Class
