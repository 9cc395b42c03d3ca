''' <summary>
''' Turns encrypted Config rows into usable values. The ConfigID value of each setting is also the
''' index of its row in the List(Of Config) that callers pass in. Each CfgCvt function reads the
''' row's BValue, decrypts it with Crypto.DecryptRecord using the shared keys Crypto.k1 and
''' Crypto.k2, and converts the result to Base64 text, Unicode text, Boolean or Integer. When BValue
''' is Nothing, no decryption happens and a fixed fallback comes back: an empty string, False or
''' Integer.MinValue.
''' </summary>
Public Module ConfigIDs
    Public InstanceName As String = Nothing

    Public Enum ConfigID
        ''' <summary>
        ''' Every CfgCvt function uses these values directly as list indexes through cfgs.Item(id).
        ''' Renumbering a member, or giving two members the same value, therefore changes which row
        ''' is read.
        ''' </summary>
        AccountWarningDisplay = 186
        AllowCustomQuestions = 2
        AllowHints = 1
        CentralServer = 93
        CentralServerConcurrentConnections = 118
        CentralServerCloseSocketDelaySeconds = 119
        CentralServerPort = 94
        CentralServerPurgeIdleMinutes = 120
        ''' <summary>
        ''' At zero, this member names the first element of the Config list.
        ''' </summary>
        DefaultDomainID = 0
        DomSepChrs = 77
        EmailSmtpFrom = 12
        EmailSmtpHost = 10
        EmailSmtpPassword = 14
        EmailSmtpPort = 11
        EmailSepChrs = 89
        EmailSmtpUserName = 13
        EmailValidationRegex = 42
        L4DatePattern = 15
        L4EventApplicationName = 34
        L4EventLogName = 35
        L4EventLogThresholdCentSrvc = 192
        L4EventLogThresholdMaint = 195
        L4EventLogThresholdWeb = 36
        L4File = 16
        L4MaxFileSize = 17
        L4MaxSizeRollBackups = 18
        L4RollingFileThresholdCentSrvc = 193
        L4RollingFileThresholdMaint = 196
        L4RollingFileThresholdWeb = 19
        L4SmtpAuthentication = 185
        L4SmtpBcc = 20
        L4SmtpBufferSize = 21
        L4SmtpCc = 22
        L4SmtpEnableSsl = 23
        L4SmtpFrom = 24
        L4SmtpHost = 29
        L4SmtpPassword = 25
        L4SmtpPort = 26
        L4SmtpPriority = 27
        L4SmtpReplyTo = 28
        L4SmtpSubject = 30
        L4SmtpThresholdCentSrvc = 194
        L4SmtpThresholdMaint = 197
        L4SmtpThresholdWeb = 31
        L4SmtpTo = 32
        L4SmtpUsername = 33
        LkoutResetSessDuration = 39
        LkoutResetSessShowUntil = 72
        LkoutResetSessWindow = 38
        LkoutResetShowRemainThreshold = 71
        LkoutResetSQFail = 37
        LkoutResetUnFail = 73
        LkoutResetUserDuration = 44
        LkoutResetUserShowUntil = 78
        LkoutResetUserWindow = 79
        LkoutSetupAddlDelay = 88
        LkoutSetupPwFail = 76
        LkoutSetupSessDuration = 74
        LkoutSetupSessShowUntil = 41
        LkoutSetupSessWindow = 75
        LkoutSetupShowRemainThreshold = 40
        LkoutSetupUnFail = 80
        LkoutSetupUserDuration = 81
        LkoutSetupUserShowUntil = 82
        LkoutSetupUserWindow = 43
        MaxQuestions = 8
        MinAnswers = 7
        MinQuestions = 6
        MotdAU = 67
        MotdAUMd5 = 68
        MotdAUHeight = 98
        MotdAUScroll = 167
        MotdEnrol = 4
        MotdEnrolMd5 = 48
        MotdEnrolHeight = 101
        MotdEnrolScroll = 168
        MotdHttps = 99
        MotdHttpsMd5 = 100
        MotdHttpsHeight = 102
        MotdHttpsScroll = 169
        MotdIS = 61
        MotdISMd5 = 62
        MotdISHeight = 103
        MotdISScroll = 170
        MotdLogin1 = 46
        MotdLogin1Md5 = 47
        MotdLogin1Height = 104
        MotdLogin1Scroll = 171
        MotdLogin2 = 90
        MotdLogin2Md5 = 91
        MotdLogin2Height = 105
        MotdLogin2Scroll = 172
        MotdLogout = 55
        MotdLogoutMd5 = 56
        MotdLogoutHeight = 106
        MotdLogoutScroll = 173
        MotdLSR = 65
        MotdLSRMd5 = 66
        MotdLSRHeight = 107
        MotdLSRScroll = 174
        MotdLSS = 63
        MotdLSSMd5 = 64
        MotdLSSHeight = 108
        MotdLSSScroll = 175
        MotdLUR = 83
        MotdLURMd5 = 84
        MotdLURHeight = 109
        MotdLURScroll = 176
        MotdLUS = 85
        MotdLUSMd5 = 86
        MotdLUSHeight = 110
        MotdLUSScroll = 177
        MotdNE = 53
        MotdNEMd5 = 54
        MotdNEHeight = 111
        MotdNEScroll = 178
        MotdNP = 59
        MotdNPMd5 = 60
        MotdNPHeight = 112
        MotdNPScroll = 179
        MotdPU = 69
        MotdPUMd5 = 70
        MotdPUHeight = 113
        MotdPUScroll = 180
        MotdReset = 5
        MotdResetMd5 = 49
        MotdResetHeight = 114
        MotdResetScroll = 181
        MotdResetExpired = 187
        MotdResetExpiredMd5 = 188
        MotdResetExpiredHeight = 189
        MotdResetExpiredcroll = 190
        MotdSQ = 57
        MotdSQMd5 = 58
        MotdSQHeight = 115
        MotdSQScroll = 182
        MotdTFQ = 51
        MotdTFQMd5 = 52
        MotdTFQHeight = 116
        MotdTFQScroll = 183
        MotdUA = 95
        MotdUAMd5 = 96
        MotdUAHeight = 117
        MotdUAScroll = 184
        MPHdrImg0 = 3
        MPHdrImg0Md5 = 50
        MPHdrImg1 = 123
        MPHdrImg1Md5 = 124
        MPHdrImg2 = 125
        MPHdrImg2Md5 = 126
        MPHdrImg3 = 127
        MPHdrImg3Md5 = 128
        MPHdrImg4 = 129
        MPHdrImg4Md5 = 130
        MPHdrImg5 = 131
        MPHdrImg5Md5 = 132
        MPHdrImg6 = 133
        MPHdrImg6Md5 = 134
        MPHdrImg7 = 135
        MPHdrImg7Md5 = 136
        MPHdrImg8 = 137
        MPHdrImg8Md5 = 138
        MPHdrImg9 = 139
        MPHdrImg9Md5 = 140
        MPFtrImg0 = 141
        MPFtrImg0Md5 = 142
        MPFtrImg1 = 143
        MPFtrImg1Md5 = 144
        MPFtrImg2 = 145
        MPFtrImg2Md5 = 146
        MPFtrImg3 = 147
        MPFtrImg3Md5 = 148
        MPFtrImg4 = 149
        MPFtrImg4Md5 = 150
        MPFtrImg5 = 151
        MPFtrImg5Md5 = 152
        MPFtrImg6 = 153
        MPFtrImg6Md5 = 154
        MPFtrImg7 = 155
        MPFtrImg7Md5 = 156
        MPFtrImg8 = 157
        MPFtrImg8Md5 = 158
        MPFtrImg9 = 159
        MPFtrImg9Md5 = 160
        MPHdr = 161
        MPHdrMd5 = 162
        MPFtr = 163
        MPFtrMd5 = 164
        MPFtrHeight = 122
        MPHdrHeight = 121
        MPFtrScroll = 165
        MPHdrScroll = 166
        SessionTimeoutMins = 9
        SessionWarningDisplay = 191
        SSLCertCN = 92
        TryAnotherQuestions = 87
        UsernameValidationRegex = 45
        WebpagesHTTPSRoot = 97
        ''' <summary>
        ''' Count is one past the highest ID above, 197. A list indexed by ConfigID needs 198
        ''' entries, and Count is not itself a setting.
        ''' </summary>
        Count = 198
    End Enum
    ''' <summary>
    ''' The kinds of Config row, stored by name in Config.DType.
    ''' </summary>
    Public Enum DBDtypes
        ''' <summary>
        ''' The brackets let the keywords Boolean and Integer serve as member names. With no
        ''' explicit values, the members are numbered 0 to 4 in the order written.
        ''' </summary>
        [Boolean]
        Filespec
        IntegCheck
        [Integer]
        InternalUse
    End Enum
    '
    ' Configuration Item Values stored in database are encrypted and may need
    '   conversion to another primitive type before they can be used...
    ' Specify the ConfigID (ordinal value defined above) and the list of 
    '   class Config items collection...
    '
    ' Fields stored as bytes - caller will need to convert...
    '
    Public Function CfgCvtBytes(ByVal id As ConfigID,
                                ByVal cfgs As List(Of Config)) As String

        ' If the row has no stored bytes, the empty string set here is what the caller gets.
        Dim sValue As String = String.Empty
        ' The enum converts to an Integer index here. A list shorter than id + 1 makes Item throw
        ' instead of returning a default.
        Dim Config As Config = cfgs.Item(id)
        If IsNothing(Config.BValue) Then
            ' caller must supply default value if a value is expected
        Else
            Dim result As Byte() = Nothing
            ' The id goes to the decryptor along with the two shared keys. result is then read as
            ' the decrypted plaintext.
            Crypto.DecryptRecord(id, Config.BValue, Crypto.k1, Crypto.k2, result)
            ' Base64 lets arbitrary binary bytes travel as a String. The caller reverses it with
            ' Convert.FromBase64String, so 3 bytes come back as 4 characters.
            sValue = Convert.ToBase64String(result)

        End If
        Return sValue
    End Function

    Public Function CfgCvtStr(ByVal id As ConfigID,
                              ByVal cfgs As List(Of Config),
                              ByVal dflt As String) As String

        ' This delegates to the two-argument overload, so decryption and decoding match it
        ' exactly.
        Dim sValue As String = CfgCvtStr(id, cfgs)

        ' The default covers both a missing BValue and stored text that is empty or only
        ' whitespace. A stored "  " yields dflt, not the spaces.
        If (String.IsNullOrWhiteSpace(sValue)) Then
            sValue = dflt
        End If

        Return sValue

    End Function
    '
    ' Cfg Record field values may be bytes that need
    '   conversion...
    ' call with e.g. 
    '   CfgCvtStr(ConfigID.EmailSmtpPassword, cfgs) 
    Public Function CfgCvtStr(ByVal id As ConfigID,
                              ByVal cfgs As List(Of Config)) As String

        Dim sValue As String = String.Empty
        ' Same indexing rule as CfgCvtBytes: the position in the list must equal the ConfigID
        ' value.
        Dim Config As Config = cfgs.Item(id)

        If IsNothing(Config.BValue) Then
            ' caller must supply default value if a value is expected
        Else
            Dim result As Byte() = Nothing
            Crypto.DecryptRecord(id, Config.BValue, Crypto.k1, Crypto.k2, result)
            ' Unicode here is UTF-16 little-endian, two bytes per character. The plaintext must
            ' have been written in that encoding, or the characters come out garbled rather than
            ' failing.
            sValue = System.Text.Encoding.Unicode.GetString(result)
        End If
        Return sValue
    End Function
    '
    ' Shared method to avoid copy/paste duplication
    '
    Public Function CfgCvtBool(ByVal id As ConfigID,
                               ByVal cfgs As List(Of Config)) As Boolean

        ' False is returned when the row holds no bytes, so a missing value and a stored "False"
        ' look the same to the caller.
        Dim bvALUE As Boolean = False
        Dim sValue As String
        ' The caller's member name is captured only to prefix the exception message.
        Dim fn As String = TraceHelper.GetMemberName()
        Dim Config As Config = cfgs.Item(id)

        If IsNothing(Config.BValue) Then
            ' caller must supply default value if a value is expected
        Else
            Dim result As Byte() = Nothing
            Crypto.DecryptRecord(id, Config.BValue, Crypto.k1, Crypto.k2, result)
            sValue = System.Text.Encoding.Unicode.GetString(result)

            ' TryParse accepts "True" or "false" in any letter case, with surrounding whitespace.
            ' "1", "yes" and an empty decrypted string all fail and throw, unlike CfgCvtInt, which
            ' lets blank text through.
            If Not (Boolean.TryParse(sValue, bvALUE)) Then
                Throw New ArgumentException(String.Format("{0}: Invalid boolean value for {1} in Config database table: {2}",
                                                          fn, id.ToString(), sValue))
            End If
        End If
        Return bvALUE

    End Function
    '
    ' Shared method to avoid copy/paste duplication
    '
    Public Function CfgCvtInt(ByVal id As ConfigID,
                               ByVal cfgs As List(Of Config)) As Integer

        ' Integer.MinValue is the sentinel for "no value", returned both when BValue is Nothing
        ' and when the decrypted text is blank. Callers must test for it before using the result.
        Dim iValue As Integer = Integer.MinValue
        Dim sValue As String
        Dim fn As String = TraceHelper.GetMemberName()
        Dim Config As Config = cfgs.Item(id)

        If IsNothing(Config.BValue) Then
            ' caller must supply default value if a value is expected
        Else
            Dim result As Byte() = Nothing
            ' Decryption follows the same steps as the other converters, so all Config values
            ' share one encryption scheme per id.
            Crypto.DecryptRecord(id, Config.BValue, Crypto.k1, Crypto.k2, result)
            sValue = System.Text.Encoding.Unicode.GetString(result)

            ' Blank text is skipped rather than parsed, so it leaves the sentinel in place instead
            ' of throwing.
            If Not (String.IsNullOrWhiteSpace(sValue)) Then
                ' Parsing uses the current culture's integer rules. "42" gives 42, while "12.5",
                ' "abc" or "3000000000" (beyond the Int32 range) fail and raise the
                ' ArgumentException below.
                If Not (Integer.TryParse(sValue, iValue)) Then
                    Throw New ArgumentException(
                        String.Format("{0}: Invalid integer value for {1} in Config database table: {2}",
                                      fn, id.ToString(), sValue))
                End If
            End If
        End If
        Return iValue
    End Function

End Module
