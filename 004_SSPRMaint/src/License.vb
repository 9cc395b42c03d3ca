Imports System.ComponentModel.DataAnnotations
Imports System.Globalization

''' <summary>
''' Holds one license's fields. CalculateChecksum and SaveLicenseAsPAK read it, LoadLicenseFromPAK
''' fills it, and IsValid compares the stored Checksum against a freshly calculated one, so every
''' field that feeds the checksum must be set before IsValid is called.
''' </summary>
Public Class License
    <Required()> _
    Public Property Type As String
    <Required()> _
    Public Property Format As Integer
    <Required()> _
    Public Property Product As String
    <Required()> _
    Public Property IssuedBy As String
    <Required()> _
    Public Property Created As Date
    ''' <summary>
    ''' Nothing here means the license never terminates: it is written and read back as the text
    ''' "None", and IsExpired treats it as not expired.
    ''' </summary>
    Public Property Termination As Date?
    ''' <summary>
    ''' Gives the termination as text in the same form used in the PAK file and in the checksum, so
    ''' displayed and hashed values match.
    ''' </summary>
    Public ReadOnly Property TerminationAsString As String
        Get
            Return Termination.ToVMSDate()
        End Get
    End Property
    ''' <summary>
    ''' Only part of the checksum and only read back from a PAK file when Format is 2 or higher;
    ''' lower formats leave it unset on load.
    ''' </summary>
    Public Property MaintTerm As Date?
    Public ReadOnly Property MaintTermAsString As String
        Get
            Return MaintTerm.ToVMSDate()
        End Get
    End Property
    ''' <summary>
    ''' Zero stands for an unlimited user count (see UsersToText), and IsValid rejects negative
    ''' values.
    ''' </summary>
    <Required()> _
    Public Property Users As Integer
    Public ReadOnly Property UsersAsString As String
        Get
            Return Me.UsersToText()
        End Get
    End Property
    <Required()> _
    Public Property LicensedTo As String
    Public Property Options As String
    <Required()> _
    Public Property Checksum As String
    ''' <summary>
    ''' Extra name/value pairs kept in memory in any order; the checksum and the PAK output both
    ''' sort them by Order, so Order, not list position, decides their sequence.
    ''' </summary>
    Public Property Values As IList(Of LicenseValue)

    ''' <summary>
    ''' Create an expired trial license
    ''' </summary>
    ''' <param name="licInfo"></param>
    ''' <returns></returns>
    Protected Friend Shared Function CreateExpiredTrialLicense(ByVal licInfo As String) As License
        ' Termination is set to ten years ago, so IsExpired always reports the result as
        ' terminated, while the maintenance end (dtTerm) is worked out separately below.
        Dim iRelInt As Integer

        Dim dtTerm As Date = Date.Today.AddYears(-10)
        ' When AppConfig.LicRel parses as an integer n, the maintenance end becomes the fixed base
        ' date plus n - 4 days; for example, n = 10 gives the base date plus 6 days. Any text that
        ' does not parse keeps the ten-years-ago value.
        If (Integer.TryParse(AppConfig.LicRel, iRelInt)) Then
            Dim dtRel As New Date(1998, 2, 1)
            dtTerm = dtRel.AddDays(iRelInt - 4)
        End If

        ' Format 2 is chosen so that the maintenance date and user count take part in the checksum
        ' and are written to the PAK. Users is left at 0, which reads as "Unlimited".
        Dim lic As License = New License With {.Format = 2, _
                                 .Type = "Base", _
                                 .IssuedBy = "JALREMEX AG", _
                                 .Product = "Jalremex Self-Service Password Reset", _
                                 .LicensedTo = licInfo, _
                                 .Options = "Trial", _
                                 .Created = Date.Today, _
                                 .Termination = Date.Today.AddYears(-10), _
                                 .MaintTerm = dtTerm, _
                                 .Values = New List(Of LicenseValue) From {New LicenseValue() With _
                                                      {.Name = "#INSTALLATION_ID", _
                                                       .Value = Guid.NewGuid().ToString("B").ToUpperInvariant}}}
        ' The checksum must be calculated last, after every field is set, or IsValid would report
        ' it as not valid.
        lic.Checksum = CalculateChecksum(lic)
        Return lic
    End Function

End Class

''' <summary>
''' A single extra license entry. ToString and FromString turn it into one string and back.
''' </summary>
Public Class LicenseValue
    Public Property Order As Integer
    <Required()> _
    Public Property Name As String
    <Required()> _
    Public Property Value As String

#Region "Constuctors"

    ''' <summary>
    ''' Character code 1 separates the three parts. It is used because it is unlikely to appear in a
    ''' name or value; any text that contains it splits into more than three parts and FromString
    ''' rejects it.
    ''' </summary>
    Private Shared Sep As Char() = {ChrW(1)}

    ''' <summary>
    ''' Gives Name, Value and Order joined by the separator, which is the exact shape FromString
    ''' expects.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return (Me.Name & ChrW(1) & Me.Value & ChrW(1) & Me.Order.ToString())
    End Function

    ''' <summary>
    ''' Reverses ToString. It throws ArgumentException unless there are exactly three parts and the
    ''' third is an integer, so a bad string never becomes a half-filled value.
    ''' </summary>
    Public Shared Function FromString(ByVal str As String) As LicenseValue
        Dim astr As String() = str.Split(Sep)
        If (astr.Count <> 3) Then
            Throw New ArgumentException("Invalid LicenseValue string encountered in LicenseValue.FromString")
        End If
        Dim i As Integer
        If (Not Integer.TryParse(astr(2), i)) Then
            Throw New ArgumentException("Invalid LicenseValue order value encountered in LicenseValue.FromString")
        End If
        Return New LicenseValue(astr(0), astr(1), i)
    End Function

    ''' <summary>
    ''' Used by FromString; the parameterless constructor below serves object initialisers.
    ''' </summary>
    Public Sub New(ByVal k As String, ByVal v As String, ByVal o As Integer)
        Me.Name = k
        Me.Value = v
        Me.Order = o
    End Sub

    Sub New()

    End Sub

#End Region

End Class

''' <summary>
''' Shared helpers that give the text form of a license. The tokens below are both written to and
''' searched for in PAK files and are also part of the hashed checksum text, so changing any token's
''' spelling breaks existing files and checksums.
''' </summary>
Friend Module LicenseExtensionMethods
    Private Const TOKEN_CREATED As String = "#Created:"
    Private Const TOKEN_ISSUER As String = "#Issued by:"
    Private Const TOKEN_LICENCED_TO As String = "#Licenced to:"
    ''' <summary>
    ''' The PAK writer uses this spelling from Format 2 on and the older spelling below it. The
    ''' loader accepts both, but the checksum always hashes the older spelling.
    ''' </summary>
    Private Const TOKEN_LICENSED_TO As String = "#Licensed to:"
    Private Const TOKEN_OPTIONS As String = "#Options:"
    Private Const TOKEN_PRODUCT As String = "#Product:"
    Private Const TOKEN_TERMINATION As String = "#Termination:"
    Private Const TOKEN_TYPE As String = "#Type:"
    Private Const TOKEN_VALUE As String = "#Value:"
    Private Const TOKEN_CHECKSUM As String = "#Checksum:"
    Private Const TOKEN_FORMAT As String = "#Format:"
    Private Const TOKEN_MAINTENANCE As String = "#Maintenance expiry:"
    Private Const TOKEN_USERS As String = "#Users:"

#Region "converters"

    ''' <summary>
    ''' Writes a two-digit day, an English three-letter month and a four-digit year, in upper case
    ''' and using the invariant culture so the result does not vary with machine settings. A missing
    ''' date becomes "None", which ParseLicenseOptionalDate maps back to nothing.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Function ToVMSDate(ByVal [date] As Date?) As String
        If (Not [date].HasValue) Then
            Return "None"
        End If
        Return [date].Value.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo).ToUpper()
    End Function

    ''' <summary>
    ''' Non-nullable form used for the required Created date, with the same output format.
    ''' </summary>
    Private Function ToVMSDate(ByVal [date] As Date) As String
        Return [date].ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo).ToUpper()
    End Function

    ''' <summary>
    ''' Reverse of the Users parsing in LoadLicenseFromPAK: 0 becomes "Unlimited" and any other
    ''' number is shown as is.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function UsersToText(license As License) As String
        If license.Users = 0 Then Return "Unlimited"
        Return license.Users.ToString
    End Function

#End Region


    ''' <summary>
    ''' Builds one line of text from the fields in a fixed order, upper-cases it and hashes it.
    ''' Because every token, space and field takes part, changing the order or spacing here makes
    ''' all existing checksums fail.
    ''' </summary>
    Public Function CalculateChecksum(ByVal lic As License) As String
        Dim sb As New System.Text.StringBuilder()

        ' Format 0 and 1 licenses leave out the format token, so their checksums match the older
        ' layout.
        If (lic.Format >= 2) Then
            sb.Append(TOKEN_FORMAT)
            sb.Append(" "c)
            sb.Append(lic.Format.ToString())
            sb.Append(" "c)
        End If

        ' The older "Licenced" spelling is hashed whatever the format, even though
        ' SaveLicenseAsPAK writes "Licensed" from Format 2 on.
        sb.Append(TOKEN_LICENCED_TO)
        sb.Append(" "c)
        sb.Append((lic.LicensedTo))
        sb.Append(" "c)

        sb.Append(TOKEN_ISSUER)
        sb.Append(" "c)
        sb.Append((lic.IssuedBy))
        sb.Append(" "c)
        sb.Append(TOKEN_OPTIONS)
        sb.Append(" "c)
        sb.Append((lic.Options))
        sb.Append(" "c)
        sb.Append(TOKEN_PRODUCT)
        sb.Append(" "c)
        sb.Append((lic.Product))
        sb.Append(" "c)
        sb.Append(TOKEN_TERMINATION)
        sb.Append(" "c)
        sb.Append(lic.Termination.ToVMSDate())
        sb.Append(" "c)
        sb.Append(TOKEN_CREATED)
        sb.Append(" "c)
        sb.Append(ToVMSDate(lic.Created))

        sb.Append(" "c)
        sb.Append(TOKEN_TYPE)
        sb.Append(" "c)
        sb.Append((lic.Type))

        ' The maintenance date and user count are hashed only from Format 2 on. They follow the
        ' type value with no separating space, and that exact text is what earlier checksums were
        ' calculated from.
        If (lic.Format >= 2) Then
            sb.Append(TOKEN_MAINTENANCE)
            sb.Append(" "c)
            sb.Append(lic.MaintTerm.ToVMSDate())
            sb.Append(" "c)
            sb.Append(TOKEN_USERS)
            sb.Append(" "c)
            sb.Append(lic.UsersToText())
            sb.Append(" "c)

        End If

        ' Values are hashed in Order sequence with each name padded to 20 characters. Reordering
        ' the list in memory does not change the checksum, but changing any Order does.
        For Each licVal As LicenseValue In lic.Values.OrderBy(Function(lv) lv.Order)
            sb.Append(" "c)
            sb.Append(String.Format("{0,-20} {1}", licVal.Name, licVal.Value))
        Next licVal
        ' Because the text is upper-cased before hashing, differences in letter case in any field
        ' do not change the checksum.
        Return Crypto.ComputeJalremexMD5(sb.ToString().ToUpper())
    End Function

    Private Sub addVal(ByVal sb As System.Text.StringBuilder, ByVal str As String)
        If (Not String.IsNullOrWhiteSpace(str)) Then
            Dim lv As LicenseValue = LicenseValue.FromString(str)
            sb.Append(" "c)
            sb.Append(String.Format("{0,-20} {1}", lv.Name, lv.Value))
        End If
    End Sub

    ''' <summary>
    ''' Gives an empty string when there is no termination or it is today or later; otherwise it
    ''' gives a message naming the termination date.
    ''' </summary>
    Public Function IsExpired(ByVal license As License) As String
        Return If(IsNothing(license.Termination) OrElse license.Termination >= Date.Today,
                              String.Empty, "License terminated on " & license.Termination.ToString)
    End Function

    ''' <summary>
    ''' Gives an empty string when valid, or the first failing reason. The checksum is checked
    ''' first, so a tampered file reports that even if other fields are also wrong.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function IsValid(ByVal lic As License) As String
        Dim str As String = CalculateChecksum(lic)
        Dim result As String = String.Empty
        If (lic.Checksum <> str) Then
            result = "Checksum is not valid"
        ElseIf (lic.Users < 0) Then
            result = "Users is not valid"
        ElseIf (lic.Created > Date.Today) Then
            result = "Created-date is not valid"
        End If
        Return result
    End Function

    ''' <summary>
    ''' This is for a updated license file (new values) but still the same installation.
    ''' </summary>
    ''' <param name="license"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetInstallationID(ByVal license As SSPRMaint.License) As String
        ' Gives the value of the first "#INSTALLATION_ID" entry, or an empty string when there is
        ' none.
        Dim idList As IEnumerable(Of String) = From lv In license.Values Where lv.Name = "#INSTALLATION_ID" Select lv.Value
        Return idList.DefaultIfEmpty("").FirstOrDefault()
    End Function

    ''' <summary>
    ''' This is used to link MGR/VM etc to MSTR
    ''' </summary>
    ''' <param name="license"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetSerialNumber(ByVal license As SSPRMaint.License) As String
        ' Same lookup as GetInstallationID but for "#SERIAL_NUMBER"; it gives an empty string when
        ' missing.
        Dim idList As IEnumerable(Of String) = From lv In license.Values Where lv.Name = "#SERIAL_NUMBER" Select lv.Value
        Return idList.DefaultIfEmpty("").FirstOrDefault()
    End Function

    ''' <summary>
    ''' core routine that is always called to create the string array.
    ''' </summary>
    ''' <param name="license"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function SaveLicenseAsPAK(ByVal license As SSPRMaint.License) As String()
        ' Builds the PAK text: a fixed legal banner, then one "token value" line per field, each
        ' followed by a blank line, then the values and the checksum. LoadLicenseFromPAK reads
        ' this back by searching for each token.
        Dim lst As New List(Of String)

        Const strLic1 As String = "    part of a {0} software license. Possession, use, duplication  "
        Const strLic2 As String = "    unlawful unless pursuant to a valid software license from {0}."

        Dim strLic1F As String = String.Format(strLic1, license.IssuedBy)
        Dim strLic2F As String = String.Format(strLic2, license.IssuedBy)

        Dim astrs As IEnumerable(Of String)
        Dim strFmt As String
        Dim strType, strProduct, strIssuedBy, strCreated, strTerminate, strLicTo, strOpt, strChksum, strFormat, strMaint, strUsers As String
        ' Format 0 pads tokens to 20 columns and later formats to 23. The loader trims what
        ' follows a token, so either width reads back the same.
        strFmt = If(license.Format < 1, "    {0,-20}{1}", "    {0,-23}{1}")

        Dim strTitle As String = String.Format("    {0} Product Authorization Key (PAK)", license.IssuedBy)

        strType = String.Format(strFmt, TOKEN_TYPE, license.Type)
        strProduct = String.Format(strFmt, TOKEN_PRODUCT, license.Product)
        strIssuedBy = String.Format(strFmt, TOKEN_ISSUER, license.IssuedBy)
        strCreated = String.Format(strFmt, TOKEN_CREATED, ToVMSDate(license.Created))
        strTerminate = String.Format(strFmt, TOKEN_TERMINATION, license.Termination.ToVMSDate())
        strLicTo = String.Format(strFmt, TOKEN_LICENCED_TO, license.LicensedTo)
        strOpt = String.Format(strFmt, TOKEN_OPTIONS, license.Options)
        strChksum = String.Format(strFmt, TOKEN_CHECKSUM, license.Checksum)
        strFormat = String.Format(strFmt, TOKEN_FORMAT, license.Format)
        strMaint = String.Format(strFmt, TOKEN_MAINTENANCE, license.MaintTerm.ToVMSDate())
        strUsers = String.Format(strFmt, TOKEN_USERS, license.UsersToText())

        ' From Format 2 on, the "Licensed" spelling replaces the "Licenced" line built just above.
        If (license.Format >= 2) Then
            strLicTo = String.Format(strFmt, TOKEN_LICENSED_TO, license.LicensedTo)
        End If

        lst.Add("++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++")
        lst.Add("                                                                        ")
        lst.Add(strTitle)
        lst.Add("                                                                        ")
        lst.Add("                                                                        ")
        lst.Add("    This document is non-transferable. It is supplied to the customer as")
        lst.Add(strLic1F)
        lst.Add("    or dissemination of the contents of this document is improper and   ")
        lst.Add(strLic2F)
        lst.Add("                                                                        ")
        lst.Add("    The Licensee shall maintain the contents of this document as        ")
        lst.Add("    confidential, and shall not transfer, disclose or otherwise make it ")
        lst.Add("    available to any third party.                                       ")
        lst.Add("                                                                        ")
        lst.Add("    Any copies of this Software PAK must be limited to internal use by  ")
        lst.Add("    the Licensee only.                                                  ")
        lst.Add("                                                                        ")
        lst.Add("++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++")
        lst.Add("")
        lst.Add("")
        ' The format line is written only above Format 1. The loader treats a missing format line
        ' as Format 0, so a Format 1 license written here would load back as Format 0.
        If (license.Format > 1) Then
            lst.Add(strFormat)
            lst.Add("")
        End If
        lst.Add(strType)
        lst.Add("")
        lst.Add(strProduct)
        lst.Add("")
        lst.Add(strIssuedBy)
        lst.Add("")
        lst.Add(strCreated)
        lst.Add("")
        lst.Add(strTerminate)
        lst.Add("")
        ' Maintenance and user lines are written from Format 1 on, but the loader and the checksum
        ' use them only from Format 2.
        If (license.Format >= 1) Then
            lst.Add(strMaint)
            lst.Add("")
            lst.Add(strUsers)
            lst.Add("")
        End If
        lst.Add(strLicTo)
        lst.Add("")
        lst.Add(strOpt)
        lst.Add("")

        ' Each value is written as name, a space, then the value, in Order sequence. The loader
        ' splits at the first space and numbers values by their position, so names must not
        ' contain spaces.
        astrs = From lv In license.Values Order By lv.Order Select lv.Name + " "c + lv.Value
        Dim strValue As String
        Dim str As String
        For Each str In astrs
            strValue = String.Format(strFmt, TOKEN_VALUE, str)
            lst.Add(strValue)
        Next
        ' A blank line follows the values only when there are any, so the layout matches the other
        ' field blocks.
        If (astrs.Any()) Then
            lst.Add("")
        End If
        lst.Add(strChksum)
        lst.Add("")
        lst.Add("++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++")
        lst.Add("")

        Return lst.ToArray()
    End Function

    ''' <summary>
    ''' Gives the trimmed text after the first place the token appears anywhere in the line, or an
    ''' empty string when it is absent.
    ''' </summary>
    Private Function GetTok(ByVal strLine As String, ByVal strToken As String) As String
        Dim iIndX As Integer = strLine.IndexOf(strToken)
        Return If(iIndX >= 0, strLine.Substring(iIndX + strToken.Length).Trim(), String.Empty)
    End Function

    ''' <summary>
    ''' Fills the given license from PAK lines and gives an empty string on success or a reason on
    ''' failure. Fields are filled in place, so a failure can leave the license partly updated.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Function LoadLicenseFromPAK(ByVal license As SSPRMaint.License, ByVal astrLines As String()) As String
        Dim strResult As String = String.Empty
        Dim strCreated As String = String.Empty
        Dim strFormat As String = String.Empty
        Dim strMaint As String = String.Empty
        Dim strUsers As String = String.Empty
        Dim strTerm As String = String.Empty
        Dim strTok As String

        For Each strLine As String In astrLines
            If (String.IsNullOrWhiteSpace(strLine)) Then
                Continue For
            End If
            ' Each line is tested against the tokens in this order and the first token with text
            ' after it wins, so a line is assigned to a single field.
            strTok = GetTok(strLine, TOKEN_CHECKSUM)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                license.Checksum = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_ISSUER)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                license.IssuedBy = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_TYPE)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                license.Type = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_PRODUCT)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                license.Product = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_OPTIONS)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                license.Options = strTok
                Continue For
            End If
            ' A line has only one of the two spellings, so joining both results gives whichever
            ' one is present.
            strTok = GetTok(strLine, TOKEN_LICENSED_TO) & GetTok(strLine, TOKEN_LICENCED_TO)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                license.LicensedTo = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_FORMAT)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                strFormat = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_CREATED)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                strCreated = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_TERMINATION)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                strTerm = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_MAINTENANCE)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                strMaint = strTok
                Continue For
            End If
            strTok = GetTok(strLine, TOKEN_USERS)
            If (Not String.IsNullOrWhiteSpace(strTok)) Then
                strUsers = strTok
                Continue For
            End If
        Next

        Dim iFormat As Integer
        ' A missing format line means Format 0; zero, negative or non-numeric text is rejected.
        If (strFormat.Length = 0) Then
            license.Format = 0
        ElseIf (Integer.TryParse(strFormat, iFormat) AndAlso iFormat > 0) Then
            license.Format = iFormat
        Else
            Return "Format is not valid"
        End If

        Dim dtDate As Date
        If (ParseLicenseDate(strCreated, dtDate)) Then
            license.Created = dtDate
        Else
            Return "Created-date is not valid"
        End If

        ' A missing termination line leaves strTerm empty, which fails the date parse; only the
        ' literal "None" gives no termination.
        Dim dtMaybeDate As DateTime?
        If ParseLicenseOptionalDate(strTerm, dtMaybeDate) Then
            license.Termination = dtMaybeDate
        Else
            Return "Termination-date is not valid"
        End If

        ' Maintenance and users are parsed only from Format 2 on, the same limit CalculateChecksum
        ' uses, so lower formats ignore those lines.
        If (license.Format >= 2) Then
            If (ParseLicenseOptionalDate(strMaint, dtMaybeDate)) Then
                license.MaintTerm = dtMaybeDate
            Else
                Return "Maintenance-Termination-date is not valid"
            End If

            Dim iUsers As Integer
            ' "Unlimited" maps back to 0, reversing UsersToText.
            If (strUsers = "Unlimited") Then
                license.Users = 0
            ElseIf (Integer.TryParse(strUsers, iUsers) AndAlso iUsers >= 0) Then
                license.Users = iUsers
            Else
                Return "Users is not valid"
            End If
        End If

        ' The values list is replaced, not added to, so loading twice does not duplicate entries.
        license.Values = New List(Of LicenseValue)

        Dim astrValues As String() = GetPluralToken(astrLines, TOKEN_VALUE)
        Dim iIndX As Integer
        Dim iSpace As Integer
        Dim strNav As String
        ' Order is set to the 1-based position of the value line in the file, not read from the
        ' file. For example, the third "#Value:" line gets Order 3.
        For iIndX = 0 To astrValues.Length - 1
            strNav = astrValues(iIndX)
            iSpace = strNav.IndexOf(" "c)
            Dim strK As String = strNav.Substring(0, iSpace).Trim()
            Dim strV As String = strNav.Substring(iSpace).Trim()

            Dim lv As New LicenseValue With {.Name = strK, .Value = strV, .Order = iIndX + 1}
            license.Values.Add(lv)
        Next

        ' The final check recalculates the checksum from the loaded fields, so any edit to a
        ' hashed field in the file makes loading fail.
        strResult = IsValid(license)
        Return strResult
    End Function

    ''' <summary>
    ''' Takes only the format ToVMSDate writes, using the invariant culture; anything else,
    ''' including an empty string, gives False.
    ''' </summary>
    Private Function ParseLicenseDate(ByVal strDate As String, ByRef dtResult As Date) As Boolean
        Return Date.TryParseExact(strDate, "dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo, _
                                  DateTimeStyles.AssumeLocal, dtResult)
    End Function

    ''' <summary>
    ''' "None" is a success that gives no date, a real date is a success, and anything else fails
    ''' and also clears the result.
    ''' </summary>
    Private Function ParseLicenseOptionalDate(ByVal strDate As String, ByRef dtResult As Date?) As Boolean
        If (strDate = "None") Then
            dtResult = New Date?
            Return True
        End If

        Dim dtReult As New Date()
        If (Not ParseLicenseDate(strDate, dtReult)) Then
            dtResult = New Date?
            Return False
        End If
        dtResult = dtReult
        Return True
    End Function

    ''' <summary>
    ''' Unlike GetTok, this collects text after the token from every line that contains it, keeping
    ''' file order, which gives the order the loader uses for values.
    ''' </summary>
    Private Function GetPluralToken(ByVal astrLines As String(), ByVal strToken As String) As String()
        Dim lst As New List(Of String)
        Dim iInd As Integer
        For Each strLine As String In astrLines
            iInd = strLine.IndexOf(strToken)
            If (iInd >= 0) Then
                lst.Add(strLine.Substring(iInd + strToken.Length).Trim())
            End If
        Next
        Return lst.ToArray()
    End Function

End Module
