Imports System.IO
Imports System.Management
Imports System.Security.AccessControl
Imports System.Security.Permissions

''' <summary>
''' Every method and property of Gbl is Shared, so it works as process-wide state. The selected
''' instance, the Entity Framework connection string, the connection-check cache, the lock-file
''' handle and the event log are seen by every caller. Methods that take a Database1Entities
''' argument use the caller's context. Only UserRecGetOrAddNoEmailNoActivity and QInsert open their
''' own, from DB1EConnectionString.
''' </summary>
Public Class Gbl

    ''' <summary>
    ''' Describes one configured instance. SingleThreadInstance needs dbServer in server\instance
    ''' form: it keeps the part before the last backslash as the machine name, and it builds the
    ''' lock-file name from dbInitialCatalog.
    ''' </summary>
    Public Class AddlInstnc
        Public Name As String
        Public dbServer As String
        Public Website As String
        Public dbInitialCatalog As String
    End Class

    Public Const SSPR_RSA_Token_Name As String = "CN=Jalremex-SSPR-Token"

    ''' <summary>
    ''' UpdateSQLConnString copies this number of seconds into ConnectTimeout on every connection
    ''' string it rebuilds.
    ''' </summary>
    Public Const SQLConnectionTimeoutSeconds As Integer = 30 'We're working with local IP networks here.

    ''' <summary>
    ''' The trailing $ makes this a hidden Windows share. UpdateSQLConnString uses it to build
    ''' \\server\share\file for AttachDBFilename. GetSharePath looks shares up by this name.
    ''' SingleThreadInstance writes the same share name literally into its lock-file path, so a
    ''' rename here must be repeated there.
    ''' </summary>
    Public Const DBShareName As String = "JalremexSSPRDB$"
    ''' <summary>
    ''' Unlike dfltDBFileName this is a writable Shared field. UpdateSQLConnString reads whatever
    ''' value it holds at the moment it is called.
    ''' </summary>
    Public Shared DBFileName As String = "JalremexSSPR.mdf"
    ''' <summary>
    ''' UpdateSQLConnString writes this value into InitialCatalog, so a change takes effect on the
    ''' next rebuild of the connection string.
    ''' </summary>
    Public Shared dbInitCat As String = "JalremexSSPR"
    Public Const dfltDBFileName As String = "JalremexSSPR.mdf" 'For presentation in the directory browse dialog
    ''' <summary>
    ''' Relative to HKEY_LOCAL_MACHINE. ReadRegistryValue opens it read-only, and WriteReg creates
    ''' it if it is missing. RegKeyAddlInst nests one level below it.
    ''' </summary>
    Public Const RegKeySSPR As String = "SOFTWARE\Jalremex AG\SSPR"
    Public Const RegValdbServer As String = "dbServer"
    Public Const EmptyDBFileName As String = "JalremexSSPREmptyDB.mdf" 'Resides in the exe folder
    ''' <summary>
    ''' The full Entity Framework connection string, holding metadata, provider and the embedded SQL
    ''' string. FixConnString sets it. Methods that open their own Database1Entities read it, so it
    ''' must be set before they are called; until then it is Nothing.
    ''' </summary>
    Public Shared DB1EConnectionString As String

    Public Const RegKeyAddlInst As String = RegKeySSPR & "\Additional Instances"
    Public Const RegValdbInitCat As String = "dbInitialCatalog"
    Public Const RegValWebsite As String = "Website"
    ''' <summary>
    ''' SingleThreadInstance indexes this list directly, so any idx it is given must be within 0 to
    ''' AIs.Count - 1.
    ''' </summary>
    Public Shared AIs As New List(Of AddlInstnc)
    ''' <summary>
    ''' SingleThreadInstance sets this to the chosen entry of AIs once the lock is held. It sets it
    ''' to Nothing when the lock cannot be taken, and in that case InstanceIdx keeps its earlier
    ''' value.
    ''' </summary>
    Public Shared Instance As AddlInstnc
    Public Shared InstanceIdx As Integer
    Public Shared DfltInstance As AddlInstnc

    ''' <summary>
    ''' The shell parsing name of the computer folder, written in the ::{CLSID} form that shell
    ''' paths accept.
    ''' </summary>
    Public Const STR_MYCOMPUTER_CLSID As String = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

    ''' <summary>
    ''' Equal to day zero of the SQL Server datetime type, so it can stand in where a column holds
    ''' that base value.
    ''' </summary>
    Public Const SQLDefaultDate As Date = #1/1/1900#

#Region "TLS"
    ''' <summary>
    ''' These three private texts equal entries 1 to 3 of SSPR_Mail_Accnt_Alert, and each uses the
    ''' same placeholders {0}, {1} and {2}.
    ''' </summary>
    Private Const Gbl015f As String = "For the {1} account:{0}{0}"
    Private Const Gbl016f As String = "On the {2} domain:{0}{0}"
    Private Const Gbl017f As String = "For the {1} account on the {2} domain:{0}{0}"

    ''' <summary>
    ''' Entry 0 is empty, entry 1 mentions {1} only, entry 2 mentions {2} only, and entry 3 mentions
    ''' both. The index therefore reads as two flags: 1 for the account and 2 for the domain. For
    ''' example, 1 Or 2 = 3 selects the combined text, and index 0 adds nothing to a message.
    ''' </summary>
    Protected Friend Shared ReadOnly SSPR_Mail_Accnt_Alert() As String = {String.Empty, _
                                   "For the {1} account:{0}{0}", _
                                   "On the {2} domain:{0}{0}", _
                                   "For the {1} account on the {2} domain:{0}{0}"}

    ''' <summary>
    ''' Each constant is only a file name; every one starts with Message_ and ends with
    ''' _secured.html. Changing a value changes which file name callers receive.
    ''' </summary>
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
    Public Const SSPR_Message_UserDisabled As String = "Message_User-Disabled_secured.html"
    Public Const SSPR_Message_LicenseExceeded As String = "Message_License-Exceeded_secured.html"
    Public Const SSPR_Message_LicenseExpired As String = "Message_License-Expired_secured.html"

    ''' <summary>
    ''' The same naming scheme, here for the header and footer pieces of a master page.
    ''' </summary>
    Public Const SSPR_MP_Header As String = "MasterPage_Header_secured.html"
    Public Const SSPR_MP_Footer As String = "MasterPage_Footer_secured.html"

#End Region

#Region "CQs"
    ''' <summary>
    ''' A Shared list that is Nothing until something assigns it; nothing in this class fills it.
    ''' </summary>
    Public Shared CQuests As List(Of CannedQuestion)
#End Region

#Region "Enums"

    ''' <summary>
    ''' Undetermined has value 0, so a DBState field that was never assigned reads as Undetermined.
    ''' </summary>
    Public Enum DBState
        Undetermined
        Bad
        Good
        Initial
    End Enum

#End Region

#Region "Constants"

    ''' <summary>
    ''' CreateShare splits "\\server\share" on this character with RemoveEmptyEntries. The leading
    ''' double backslash therefore yields no empty items: "\\host\x$" gives {"host", "x$"}.
    ''' </summary>
    Public Shared ReadOnly DomSepChrs() As Char = {"\"c}
    ''' <summary>
    ''' Declared as a String array because String.Split(String(), StringSplitOptions) takes
    ''' separators in that form.
    ''' </summary>
    Public Shared ReadOnly UserDataSepChr() As String = {vbTab}

#End Region

#Region "Structs"

    ''' <summary>
    ''' These are byte offsets inside a decrypted question record, and QInsert writes records in the
    ''' same layout. The Int32 CQID takes bytes 0 to 3, so LenQ is set to 4. LenA and LenH follow at
    ''' 5 and 6 by auto-increment, and the question text starts at 7. Each length is a single byte.
    ''' </summary>
    Protected Friend Enum dlQ As Integer
        CQID
        LenQ = 4
        LenA
        LenH
        Q
    End Enum

    ''' <summary>
    ''' Byte offsets of a domain record. The first members count up from 0 to 6, and Server is set
    ''' to 8, which leaves offsets 6 and 7 to Port.
    ''' </summary>
    Public Enum dlDom As Integer
        ContextType
        ContextOpt
        LenServer
        LenCont
        LenUN
        LenPW
        Port
        Server = 8
    End Enum

    ''' <summary>
    ''' The return value of WriteCS2AppConfig. dr is Abort when no SQL connection string could be
    ''' built and OK otherwise; newSQLcs carries the new string in the OK case.
    ''' </summary>
    Public Structure wcsapret
        Public dr As DialogResult
        Public newSQLcs As String
    End Structure

    ''' <summary>
    ''' The low six bits keep the System.DirectoryServices.AccountManagement ContextOptions values,
    ''' and bits 6 to 8 form a separate field. For example, &amp;H85 And COMask gives &amp;H5, which
    ''' is Negotiate plus SSL. (&amp;H85 And VCMask) &gt;&gt; VCShift gives 2, the VCSimpleBind bit.
    ''' </summary>
    <FlagsAttribute()>
    Public Enum ssprContextOptions As Integer
        'This collection of flags comes from ContextOptions
        'It's the flags that are currently implemented by Jalremex
        'Note that for ContextType=Machine, all flags should be zero
        Negotiate = &H1
        SimpleBind = &H2
        SSL = &H4
        Signing = &H8
        Sealing = &H10
        ServerBind = &H20

        ''' <summary>
        ''' After a right shift by VCShift, these three map to 1, 2 and 4. That is why VCMask equals
        ''' &amp;H1C0.
        ''' </summary>
        VCNegotiate = &H40
        VCSimpleBind = &H80
        VCSSL = &H100

        'These are for the above flags
        COMask = &H3F 'Same as System.DirectoryServices.AccountManagement.ContextOptions mask
        VCMask = &H1C0 'Determines whether we're looking for simple-bind or negotiate
        VCShift = 6 'Shift VCMask value right by this many bits, 
        'and ifnon-zero then it's VC and simplebind else it's negotiate
        'And make the result com.ContextOptions
    End Enum

    ''' <summary>
    ''' Pairs with equal values are one bit that means different things for files and for folders.
    ''' The combinations work out as follows: OWNER = &amp;H1F01FF, READ_ONLY = &amp;H1200A9, and
    ''' CONTRIBUTOR = &amp;H1301BF. CONTRIBUTOR is OWNER without FILE_DELETE_CHILD, WRITE_DAC and
    ''' WRITE_OWNER.
    ''' </summary>
    <Flags()>
    Public Enum AccessMaskEnum As Integer
        '    <summary>
        '''FILE_ALL_ACCESS e.g. use on local system
        '''</summary>
        'DONT F*** WITH THESE VALUES
        'DONT F*** WITH THESE COMMENTS
        FILE_READ_DATA = 1         '(can result in FILE_LIST_DIRECTORY on folder</summary>>
        FILE_LIST_DIRECTORY = 1     ''for local directories, file and/or folder list only; for remote directories, file list and traverse rights</summary>
        FILE_WRITE_DATA = 2        '(can result in FILE_ADD_FILE on folder</summary>>
        FILE_ADD_FILE = 2           ''for directories, to create a file in the directory</summary>
        FILE_APPEND_DATA = 4       '(can result in FILE_ADD_SUBDIRECTORY on folder</summary>>
        FILE_ADD_SUBDIRECTORY = 4   ''for local directories, to create a subdirectory; for remote directories on a Windows NT file system share, to create a subdirectory</summary>
        FILE_READ_EA = 8            ''for a file or directory, to read extended attributes</summary>
        FILE_WRITE_EA = 16          ''for a file or directory, to write extended attributes, including adding attributes and changing existing extended attributes</summary>
        FILE_EXECUTE = 32          '(can result in FILE_TRAVERSE on folder</summary>>
        FILE_TRAVERSE = 32          ''for a directory, to list a directory and to execute or traverse the contents of a directory; for remote directories, the FILE_READ_EA and FILE_READ_ATTRIBUTES access rights are also required, to retrieve extended attributes and attributes for remote files</summary>
        FILE_DELETE_CHILD = 64      ''for a directory, to delete all the files and subdirectories in a directory -- regardless of the permission on the child item</summary>
        FILE_READ_ATTRIBUTES = 128  ''for a file or directory, to read attributes</summary>
        FILE_WRITE_ATTRIBUTES = 256 ''for a file or directory, to write attributes</summary>
        '''<summary>DELETE e.g. to Delete File/Folder</summary>
        DELETE = &H10000
        '''<summary>READ_CONTROL e.g. to use DirInfo.GetAccessControl()</summary>
        READ_CONTROL = &H20000
        '''<summary>WRITE_DAC e.g. to use DirSec.ModifyAccessRule()  or  DirInfo.SetAccessControl()</summary>
        WRITE_DAC = &H40000
        '''<summary>WRITE_OWNER e.g. to use DirSec.SetOwner()  or  DirInfo.SetAccessControl()</summary>
        WRITE_OWNER = &H80000
        '''<summary>SYNCHRONIZE  Used for Waiting on single handle</summary>
        SYNCHRONIZE = &H100000
        '''<summary>Object Access: All, Read, Write, Execute</summary>
        OWNER = FILE_LIST_DIRECTORY Or FILE_ADD_FILE Or FILE_ADD_SUBDIRECTORY Or FILE_READ_EA Or FILE_WRITE_EA Or _
            FILE_TRAVERSE Or FILE_DELETE_CHILD Or FILE_READ_ATTRIBUTES Or FILE_WRITE_ATTRIBUTES Or _
            DELETE Or READ_CONTROL Or WRITE_DAC Or WRITE_OWNER Or SYNCHRONIZE

        'Object Access: Read
        READ_ONLY = FILE_LIST_DIRECTORY Or FILE_READ_EA Or FILE_TRAVERSE Or _
            FILE_READ_ATTRIBUTES Or READ_CONTROL Or SYNCHRONIZE

        'Object Access: Create Files/Write Data, Create Folder/Append Data, Write Attributes, Write Extended Attributes, Read Permissions, Delete, Synchronize
        CONTRIBUTOR = FILE_LIST_DIRECTORY Or FILE_ADD_FILE Or FILE_ADD_SUBDIRECTORY Or FILE_READ_EA Or FILE_WRITE_EA Or _
            FILE_TRAVERSE Or FILE_READ_ATTRIBUTES Or FILE_WRITE_ATTRIBUTES Or _
            DELETE Or READ_CONTROL Or SYNCHRONIZE
        'Folder Scope:
        '    FolderOnly: NO_PROPAGATE_INHERIT_ACE Or NO_PROPAGATE_INHERIT_ACE Or INHERIT_ONLY_ACE
        '    SubfoldersOnly: INHERIT_ACE Or INHERIT_ONLY_ACE	
        '    FilesOnly: OBJECT_INHERIT_ACE Or INHERIT_ONLY_ACE
        '    SubfoldersAndFiles: CONTAINER_INHERIT_ACE Or OBJECT_INHERIT_ACE
        '    Apply onto each as Flags: OBJECT_INHERIT_ACE<Flags, CONTAINER_INHERIT_ACE<Flags, NO_PROPAGATE_INHERIT_ACE<Flags, INHERIT_ONLY_ACE<Flags
    End Enum
#End Region

#Region "TLS"
    ''' <summary>
    ''' Holds the open handle to the instance lock file after SingleThreadInstance succeeds. The
    ''' lock lasts only while this handle is open. FileOptions.DeleteOnClose makes the operating
    ''' system remove the file when the handle is closed, including when the process ends.
    ''' </summary>
    Private Shared lockFileStream As FileStream = Nothing

#End Region

#Region "License Upload Processing"

    ''' <summary>
    ''' Translate turns the well-known Everyone account name into its SID, and
    ''' SecurityDescriptorSetup wraps that SID in a WMI descriptor. If the name cannot be mapped,
    ''' Translate throws, and CreateShare does not catch the exception.
    ''' </summary>
    Private Shared Function SecurityDescriptorEveryoneFullControl() As System.Management.ManagementBaseObject
        Dim NtAccount As New System.Security.Principal.NTAccount("Everyone")
        Dim EveryoneSid As System.Security.Principal.SecurityIdentifier  'memoized 
        EveryoneSid = CType(NtAccount.Translate(GetType(System.Security.Principal.SecurityIdentifier)), System.Security.Principal.SecurityIdentifier)
        Return Gbl.SecurityDescriptorSetup(EveryoneSid)
    End Function

    ''' <summary>
    ''' Follows the same path as SecurityDescriptorEveryoneFullControl, but the SID comes from the
    ''' given domain and user pair.
    ''' </summary>
    Private Shared Function SecurityDescriptor(ByVal domain As String, ByVal user As String) As System.Management.ManagementBaseObject
        Dim NtAccount As New System.Security.Principal.NTAccount(domain, user)
        Dim sid As System.Security.Principal.SecurityIdentifier  'memoized 
        sid = CType(NtAccount.Translate(GetType(System.Security.Principal.SecurityIdentifier)), System.Security.Principal.SecurityIdentifier)
        Return SecurityDescriptorSetup(sid)
    End Function

    ''' <summary>
    ''' Builds three nested WMI objects in memory: a Win32_Trustee holding the SID bytes, a
    ''' Win32_Ace that refers to it, and a Win32_SecurityDescriptor whose DACL contains only that
    ''' one ACE. Nothing is sent to WMI until CreateShare passes the result as the Access argument
    ''' of Win32_Share.Create.
    ''' </summary>
    Private Shared Function SecurityDescriptorSetup(ByVal sid As System.Security.Principal.SecurityIdentifier) As System.Management.ManagementBaseObject
        ' The array is sized from BinaryLength because GetBinaryForm writes exactly that many
        ' bytes from offset 0 and throws if the buffer is shorter.
        Dim binaryArr As Byte() = CType(Array.CreateInstance(GetType(Byte), sid.BinaryLength), Byte())
        sid.GetBinaryForm(binaryArr, 0)
        ' The Domain and Name properties below are fixed strings; only the SID bytes come from the
        ' argument.
        Dim trustee As System.Management.ManagementObject = New System.Management.ManagementClass(New System.Management.ManagementPath("Win32_Trustee"), Nothing)
        trustee("Domain") = "NT Authority"
        trustee("Name") = "Everyone"
        trustee("SID") = binaryArr
        Dim ace As System.Management.ManagementObject = New System.Management.ManagementClass(New System.Management.ManagementPath("Win32_Ace"), Nothing)
        ' OWNER is &H1F01FF, which is 2032127 as an Integer. Win32_Ace stores AccessMask as a
        ' number, so the enum is converted first.
        ace("AccessMask") = CInt(AccessMaskEnum.OWNER)   'full control
        ace("AceFlags") = 3 'ContainerInherit Or ObjectInherit
        ace("AceType") = 0 'AccessAllowed
        ace("Trustee") = trustee
        Dim sd As System.Management.ManagementObject = New System.Management.ManagementClass(New System.Management.ManagementPath("Win32_SecurityDescriptor"), Nothing)
        sd("ControlFlags") = 4 'DiscretionaryAclPresent
        ' DACL expects an array of ACE objects; here it holds a single element.
        sd("DACL") = New Object() {ace}
        Return sd
    End Function

    ''' <summary>
    ''' Shares the specified folder over the network using the specified name
    ''' </summary>
    ''' <param name="FolderPath"></param>
    ''' <param name="ShareName"></param>
    ''' <param name="Description"></param>
    ''' <returns>An error message if the function failed otherwise an empty string</returns>
    ''' <remarks></remarks>
    Public Shared Function CreateShare(ByVal FolderPath As String, _
                                       ByVal ShareName As String, _
                                       ByVal Description As String) As String

        ' ShareName is either a bare name, which creates the share on this machine through the
        ' default WMI scope, or "\\server\name", which connects to \\server\root\cimv2 on that
        ' server. FolderPath must be a path as seen on the target machine. The method returns an
        ' empty string on success and a text built from the WMI ReturnValue otherwise.
        Dim errorMessage As String = String.Empty
        Dim managementClass As Management.ManagementClass
        If ShareName.StartsWith("\\") Then
            ' Anything other than exactly two parts is rejected: "\\host" and "\\host\a\b" both
            ' return the format error before any WMI call.
            Dim SharePath = ShareName.Split(Gbl.DomSepChrs, StringSplitOptions.RemoveEmptyEntries)
            If Not (SharePath.Count = 2) Then Return "Bad format for SharePath in CreateShare"
            ShareName = SharePath(1)
            ' The comparison ignores case. A server name equal to this computer's name uses the
            ' local default scope rather than a remote connection.
            If Not String.Equals(SharePath(0), My.Computer.Name, StringComparison.OrdinalIgnoreCase) Then
                managementClass = New Management.ManagementClass("\\" + SharePath(0) + "\root\cimv2", _
                                        "Win32_Share", New ObjectGetOptions())
            Else
                managementClass = New Management.ManagementClass("Win32_Share")
            End If
        Else
            managementClass = New Management.ManagementClass("Win32_Share")
        End If
        ' GetMethodParameters returns an in-parameters object that already holds the argument
        ' names of Win32_Share.Create; the lines below fill it.
        Dim mpInParams As ManagementBaseObject = managementClass.GetMethodParameters("Create")
        mpInParams("Description") = Description
        mpInParams("Name") = ShareName
        mpInParams("Path") = FolderPath
        mpInParams("Type") = 0 'Type 0 - Disk Drive
        ' The descriptor sets share-level permissions and leaves the folder's file-system
        ' permissions unchanged.
        mpInParams("Access") = SecurityDescriptorEveryoneFullControl()

        ' If InvokeMethod throws, the Using block disposes the class object and the exception
        ' leaves CreateShare. This start value is then never seen.
        Dim mbReturnValue As UInt32 = UInt32.MaxValue
        Dim mpOutParams As ManagementBaseObject
        ' The Using block takes ownership of managementClass, whichever of the three branches
        ' created it, and disposes it after the call.
        Using mm As Management.ManagementClass = managementClass
            mpOutParams = mm.InvokeMethod("Create", mpInParams, Nothing)
            mbReturnValue = CType(mpOutParams.Properties("ReturnValue").Value, UInt32)
        End Using

        ' Code 22 (&H16) gets its own wording so that callers see "Share already exists". Every
        ' other non-zero code gets the general text, and 0 leaves errorMessage empty.
        If mbReturnValue = &H16 Then 'Duplicate Share
            errorMessage = String.Format("Share already exists.{0}Return Code: {1}{0}Description: {2}", vbCrLf, mbReturnValue, getCreateShareReturnCodeDescription(mbReturnValue))
        ElseIf mbReturnValue <> &H0 Then
            errorMessage = String.Format("Unable to share directory.{0}Return Code: {1}{0}Description: {2}", vbCrLf, mbReturnValue, getCreateShareReturnCodeDescription(mbReturnValue))
        End If
        Return errorMessage
    End Function

    ''' <summary>
    ''' Turns a Win32_Share.Create return code into the text used in CreateShare's messages. Codes
    ''' not listed, for example 3, give "Unknown".
    ''' </summary>
    Private Shared Function getCreateShareReturnCodeDescription(ByVal returnValue As UInt32) As String
        Select Case returnValue
            Case 0
                Return "Success"
            Case 2
                Return "Access Denied"
            Case 8
                Return "Unknown Failure"
            Case 9
                Return "Invalid Name"
            Case 10
                Return "Invalid Level"
            Case 21
                Return "Invalid Parameter"
            Case 22
                Return "Duplicate Share"
            Case 23
                Return "Redirect Path"
            Case 24
                Return "Unknown Device or Directory"
            Case 25
                Return "Net Name Not Found"
            Case UInt32.MaxValue
                Return "Calling Routine Failure"
            Case Else
                Return "Unknown"
        End Select
    End Function
#End Region

#Region "General Purpose"

    ''' <summary>
    ''' Copies nine settings one by one into a new ucAMCfg.Domain. Any member not assigned here
    ''' keeps the default of a freshly created object, and the password is copied as it is.
    ''' </summary>
    Public Shared Function Dom2ucDom(dm As Domain) As ucAMCfg.Domain
        Dim ucD As New ucAMCfg.Domain
        ucD.ContainerDN = dm.ContainerDN
        ucD.ContextOptions = dm.ContextOptions
        ucD.ContextType = dm.ContextType
        ucD.IdisplayOrder = dm.IdisplayOrder
        ucD.DomainName = dm.DomainName
        ucD.Password = dm.Password
        ucD.Port = dm.Port
        ucD.Server = dm.Server
        ucD.Username = dm.Username
        Return ucD
    End Function

    ''' <summary>
    ''' Check whether user exists and get credentials
    ''' </summary>
    ''' <param name="domId">ID of domain from ucAMCfg list</param>
    ''' <param name="UNam">User name</param>
    ''' <param name="uservalid">Returns !Nothing if user exists</param>
    ''' <param name="emailMain">Main email address of user or Empty if it don't exist</param>
    ''' <param name="credate"></param>
    ''' <param name="enabled">True if account is enabled and unable if disabled. Use together with validuser.</param>
    ''' <returns>True if user exists</returns>
    Public Shared Function CheckUserExistsAndEnabled(ByVal domId As Integer, _
                                ByVal UNam As String, _
                                ByRef uservalid As String, _
                                ByRef emailMain As String, _
                                ByRef credate As String, _
                                ByRef enabled As Boolean _
                                ) As Boolean
        ' Every output is reset first, so a failure or a missing user leaves empty strings and
        ' enabled = False. The return value is True only when uservalid ends up non-blank.
        ' ContextType picks the store: 0 is the local machine, 1 is a domain, and 2 is an
        ' application directory. Any other value is logged and returns False.
        mLog4.Log4.Debug("At Gbl CheckUserExistsAndEnabled")
        uservalid = String.Empty
        credate = String.Empty
        emailMain = String.Empty
        enabled = False
        Dim pc As System.DirectoryServices.AccountManagement.PrincipalContext = Nothing
        ' Single sits outside the Try, so a domId with no match, or with more than one, throws to
        ' the caller before any PrincipalContext exists.
        Dim Dom = AppConfig.DomListFull.Single(Function(tv) tv.Iid = domId)
        ' The AccountManagement options are taken from the low six bits only. For example, a
        ' stored value of &H85 becomes &H5, which is Negotiate plus SecureSocketLayer. The machine
        ' context ignores these options.
        Dim ctxtopt As System.DirectoryServices.AccountManagement.ContextOptions = CType(Dom.ContextOptions And ssprContextOptions.COMask, System.DirectoryServices.AccountManagement.ContextOptions)
        Try
            Dim cont As String
            Select Case Dom.ContextType
                Case 0
                    ' The machine context needs no server, container or credentials, and it
                    ' searches the local account store.
                    pc = New System.DirectoryServices.AccountManagement.PrincipalContext(System.DirectoryServices.AccountManagement.ContextType.Machine)
                    mLog4.Log4.Debug("At Gbl CheckUserExistsAndEnabled have PC for Machine")

                    ' FindByIdentity returns Nothing when the name does not exist, which leaves
                    ' every output at its reset value. The Using block disposes the principal.
                    Using up As System.DirectoryServices.AccountManagement.UserPrincipal = System.DirectoryServices.AccountManagement.UserPrincipal.FindByIdentity(pc, System.DirectoryServices.AccountManagement.IdentityType.SamAccountName, UNam)
                        If Not up Is Nothing Then
                            uservalid = up.SamAccountName
                            If Not up.EmailAddress Is Nothing Then emailMain = up.EmailAddress
                            credate = GetPrincipalProperty(up, "whenCreated")
                            ' GetValueOrDefault turns an unknown Enabled state into False.
                            enabled = up.Enabled.GetValueOrDefault
                        End If
                    End Using

                Case 1
                    ' The domain context binds with the stored server, container DN, options and
                    ' credentials for the lookup.
                    pc = New System.DirectoryServices.AccountManagement.PrincipalContext(System.DirectoryServices.AccountManagement.ContextType.Domain, Dom.Server, Dom.ContainerDN, ctxtopt, Dom.Username, Dom.Password)
                    mLog4.Log4.Debug("At Gbl CheckUserExistsAndEnabled have PC for Domain")

                    Using up As System.DirectoryServices.AccountManagement.UserPrincipal = System.DirectoryServices.AccountManagement.UserPrincipal.FindByIdentity(pc, System.DirectoryServices.AccountManagement.IdentityType.SamAccountName, UNam)
                        If Not up Is Nothing Then
                            uservalid = up.SamAccountName
                            If Not up.EmailAddress Is Nothing Then
                                emailMain = up.EmailAddress
                            Else
                                mLog4.Log4.Debug("At Gbl CheckUserExistsAndEnabled up.EmailAdress was Nothing")
                            End If
                            credate = GetPrincipalProperty(up, "whenCreated")
                            ' Enabled is Nullable(Of Boolean), so it is only copied after HasValue
                            ' has been checked; otherwise enabled stays False.
                            If up.Enabled.HasValue Then
                                enabled = up.Enabled
                            Else
                                mLog4.Log4.Debug("At Gbl CheckUserExistsAndEnabled up.Enabled was Nothing")
                            End If
                        End If
                    End Using
                Case 2
                    ' An application directory is addressed as "server:port", for example "srv01"
                    ' with port 389 gives "srv01:389".
                    cont = Dom.Server & ":" & Dom.Port.ToString
                    pc = New System.DirectoryServices.AccountManagement.PrincipalContext(System.DirectoryServices.AccountManagement.ContextType.ApplicationDirectory, cont, Dom.ContainerDN, ctxtopt, Dom.Username, Dom.Password)
                    mLog4.Log4.Debug("At Gbl CheckUserExistsAndEnabled have PC for AppDir")
                    ' In this branch the name is matched as a UserPrincipalName, and uservalid
                    ' receives the UPN rather than the SAM account name.
                    Using up As System.DirectoryServices.AccountManagement.UserPrincipal = System.DirectoryServices.AccountManagement.UserPrincipal.FindByIdentity(pc, System.DirectoryServices.AccountManagement.IdentityType.UserPrincipalName, UNam)

                        If Not up Is Nothing Then
                            uservalid = up.UserPrincipalName
                            If Not up.EmailAddress Is Nothing Then
                                emailMain = up.EmailAddress
                            End If
                            credate = GetPrincipalProperty(up, "whenCreated")
                            If up.Enabled.HasValue Then
                                enabled = up.Enabled
                            End If
                        End If
                    End Using
                Case Else
                    ' The exception is thrown inside the Try, so the Catch below logs it and the
                    ' method returns False.
                    Throw New ApplicationException(String.Format("Invalid Context Type {0} for DomainID {1}", Dom.ContextType, domId))
            End Select

            mLog4.Log4.Debug("At Gbl CheckUserExistsAndEnabled with uservalid |" & uservalid & "|")
        Catch ex As Exception
            ' Outputs set before an exception keep their values, so the return value still depends
            ' only on whether uservalid was filled.
            mLog4.Log4.Error(String.Format("Exception getting {0} PrincipalContext for domain ID {1} options {2}", CType(Dom.ContextType, System.DirectoryServices.AccountManagement.ContextType).ToString, domId, ctxtopt), ex)
        Finally
            mLog4.Log4.Debug("At Finally for Gbl CheckUserExistsAndEnabled")
            ' Finally disposes the context on every path, including the one where the exception
            ' was caught.
            If Not pc Is Nothing Then
                mLog4.Log4.Debug("pc is not nothing so disposing")
                pc.Dispose()
                pc = Nothing
            End If
        End Try

        Return Not String.IsNullOrWhiteSpace(uservalid)
    End Function

    ''' <summary>
    ''' Reads a raw attribute from the DirectoryEntry behind a principal and returns the ToString of
    ''' its Value. For a DateTime attribute such as whenCreated this uses the current culture's
    ''' format. A missing attribute gives a warning and an empty string; any exception is logged and
    ''' also gives an empty string.
    ''' </summary>
    Public Shared Function GetPrincipalProperty(ByVal princ As System.DirectoryServices.AccountManagement.Principal, _
                ByVal prop As String) As String
        Dim retstr As String = String.Empty
        Try
            ' The cast throws when the underlying object is not a DirectoryEntry, and the Catch
            ' below turns that into the empty result.
            Dim u As System.DirectoryServices.DirectoryEntry = CType(princ.GetUnderlyingObject(), System.DirectoryServices.DirectoryEntry)
            If u.Properties.Contains(prop) Then
                retstr = u.Properties(prop).Value.ToString
                mLog4.Log4.Debug(String.Format("Property={0} for Principal.Name={1} retstr={2}", prop, princ.Name, retstr))
            Else
                mLog4.Log4.Warn(String.Format("Property={0} not found for Principal.Name={1}", prop, princ.Name))
            End If
        Catch ex As Exception
            mLog4.Log4.Error("Exception getting underlying DirectoryEntry - Principal.Name=" & princ.Name, ex)
        End Try
        Return retstr
    End Function

    ''' <summary>
    ''' Sends notification email if there is a To email address
    ''' </summary>
    ''' <param name="EmlTo">Notification recipient</param>
    ''' <param name="EmlSubFmt">Email subject template</param>
    ''' <param name="EmlBodyFmt">Email body template</param>
    ''' <param name="userspec">Replacement string</param>
    ''' <returns>Result from the email attempt or Empty</returns>
    ''' <remarks></remarks>
    Public Shared Function EMNotify(EmlTo As String, EmlSubFmt As String, EmlBodyFmt As String, userspec As String) As String
        ' Sends only when the recipient, the subject template and the body template are all
        ' non-blank; otherwise it returns an empty string without trying. Both templates are
        ' formatted with userspec as {0}. For example, "Password changed for {0}" with "DOM\jdoe"
        ' becomes "Password changed for DOM\jdoe". A template containing {1} throws
        ' FormatException, which the Catch returns as text.
        Dim eMess As String = String.Empty
        If Not String.IsNullOrWhiteSpace(EmlTo) AndAlso _
            Not String.IsNullOrWhiteSpace(EmlBodyFmt) AndAlso _
            Not String.IsNullOrWhiteSpace(EmlSubFmt) Then
            Try
                Dim EmlSub As String = String.Format(EmlSubFmt, userspec)
                Dim EmlBody As String = String.Format(EmlBodyFmt, userspec)

                eMess = Email.SendMail(EmlTo, EmlSub, EmlBody, AppConfig.EmailUserAlertCc, AppConfig.EmailUserAlertBcc, AppConfig.EmailSmtpFrom, AppConfig.EmailSmtpHost, AppConfig.EmailSmtpPort, AppConfig.EmailSmtpUserName, AppConfig.EmailSmtpPassword)
            Catch ex As Exception
                ' The message carries the unformatted subject template, because formatting may
                ' itself have been what failed.
                eMess = String.Format("Exception sending email subj=|{1}| to=|{2}|:{0}{3}", vbCrLf, EmlSubFmt, EmlTo, ex.ToString)
            End Try
        End If
        Return eMess

    End Function

#End Region

#Region "Database Maintenance"

#Region "shares"
    ''' <summary>
    ''' Reads the "Database1Entities" entry from the exe's own configuration and pulls out the
    ''' embedded SQL string. It rebuilds that string for dbServer and splices it back into the
    ''' Entity Framework string. Only DB1EConnectionString is changed; nothing is saved back to the
    ''' configuration file. The method returns the new SQL string, or an empty string when the old
    ''' one could not be parsed.
    ''' </summary>
    Public Shared Function FixConnString(dbServer As String) As String
        Dim objConfig As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
        Dim csSection As System.Configuration.ConnectionStringsSection = objConfig.ConnectionStrings
        Dim csSettings As System.Configuration.ConnectionStringSettingsCollection = csSection.ConnectionStrings
        Dim csInst As System.Configuration.ConnectionStringSettings = csSettings("Database1Entities")
        Dim aStr As String = csInst.ConnectionString
        Dim sqlCStr As String = ExtractSQLConnString(aStr)
        If String.IsNullOrWhiteSpace(sqlCStr) Then
            MessageBox.Show(String.Format("In FixConnString: Error adjusting connection string for {1}{0}{0}Application will terminate", vbCrLf, dbServer), "Unexpected Connection String Mishap", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return String.Empty
        End If
        'Update the Config file with the new server location
        Dim newSqlCstr As String = UpdateSQLConnString(sqlCStr, dbServer, f1Maint._attachDB)
        ' The old SQL part is replaced in place, so the metadata and provider parts of the Entity
        ' Framework string stay as they were.
        DB1EConnectionString = aStr.Replace(sqlCStr, newSqlCstr)
        Return newSqlCstr

    End Function

    ''' <summary>
    ''' Example: newdbServer "DBHOST\SQLEXPRESS" gives DataSource "DBHOST\SQLEXPRESS" and, when
    ''' attach is True, AttachDBFilename "\\DBHOST\" &amp; DBShareName &amp; "\" &amp; DBFileName.
    ''' Keywords already present in oldSQLcs and not set here are kept by the builder. When attach
    ''' is False, any existing AttachDBFilename stays as it was.
    ''' </summary>
    Public Shared Function UpdateSQLConnString(oldSQLcs As String, newdbServer As String, attach As Boolean) As String
        ' Without a backslash, element 0 is the whole string, so a plain machine name is used as
        ' it is.
        Dim dbServer As String = newdbServer.Split("\"c)(0)
        Dim newAFDBF As String = String.Format("\\{0}\{1}\{2}", dbServer, DBShareName, DBFileName)
        Dim sqlSB As New Data.SqlClient.SqlConnectionStringBuilder(oldSQLcs)
        sqlSB.ConnectTimeout = SQLConnectionTimeoutSeconds
        If attach Then
            sqlSB.AttachDBFilename = newAFDBF
        End If
        sqlSB.InitialCatalog = dbInitCat  'SQL instance name - NOT the data base file name

        sqlSB.DataSource = newdbServer
        sqlSB.IntegratedSecurity = True
        Return sqlSB.ConnectionString
    End Function
    ''' <summary>
    ''' The greedy capture runs from the first quote after "provider connection string=" to the last
    ''' double quote in cs. For example, ...provider connection string="data source=.\X;integrated
    ''' security=True" yields data source=.\X;integrated security=True. When the pattern does not
    ''' match, the group value is empty, and FixConnString treats a blank result as failure.
    ''' </summary>
    Public Shared Function ExtractSQLConnString(cs As String) As String
        Dim pattern As String = "provider connection string=""(.+)"""
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(cs, pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim g As System.Text.RegularExpressions.GroupCollection = m.Groups
        If g.Count <> 2 Then
            MessageBox.Show("Couldn't parse connection string - Application will exit")
            Return String.Empty
        End If
        Return g(1).Value
    End Function
    ''' <summary>
    ''' A name equal to this computer's name (a case-sensitive comparison) counts as present without
    ''' using the network. Otherwise the network must be up and the host must answer a ping. A ping
    ''' that throws, for example on a name that cannot be resolved, returns False without a message
    ''' box.
    ''' </summary>
    Public Shared Function ComputerExists(cn As String) As Boolean
        If cn = My.Computer.Name Then Return True

        If Not My.Computer.Network.IsAvailable Then
            MessageBox.Show("The network isn't currently available")
            Return False
        End If

        Try

            If Not My.Computer.Network.Ping(cn) Then
                MessageBox.Show(String.Format("{0} is not currently responding to Ping", cn), "Not responding to Ping", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' The cache behind CheckDBConnectionStatus: the last string tested and its result. A repeated
    ''' call with the same string and force False returns the stored result without showing any
    ''' dialog.
    ''' </summary>
    Private Shared lastSQLConnString As String
    Private Shared lastSQLConnResult As Boolean

    ''' <summary>
    ''' A blank cs returns False without any dialog. With a non-zero splashSeconds, the splash
    ''' screen is shown and this thread waits for its event, then reads its DialogResult. With zero,
    ''' the modal f3DBPleaseWait is shown over frm, with the unopened SqlConnection passed in. In
    ''' both cases Yes means connected. EL1 must be set before an exception reaches the Catch,
    ''' because WriteEntry would otherwise throw from inside the Catch itself.
    ''' </summary>
    Public Shared Function CheckDBConnectionStatus(cs As String, force As Boolean, _
    splashSeconds As Integer, frm As Form, min As Boolean) As Boolean

        Dim result As Boolean = False
        If Not String.IsNullOrWhiteSpace(cs) Then
            'Check to see if we did this already and whether or not it worked
            If lastSQLConnString = cs AndAlso Not force Then Return lastSQLConnResult

            Try
                Using sqlconn As New Data.SqlClient.SqlConnection(cs)
                    ' The string is recorded before the check runs, so a check that throws is
                    ' still cached, with the False stored at the end.
                    lastSQLConnString = cs
                    If Not splashSeconds = 0 Then

                        mLog4.Log4.Debug("ShowSplashScreen min=" & min.ToString)
                        DBSplashScreen.ShowSplashScreen(cs, min)
                        mLog4.Log4.Debug("In CheckDBConnectionStatus waiting for mre")
                        ' WaitOne has no timeout; this thread blocks until the splash-screen code
                        ' signals mreDBConnected.
                        DBSplashScreen.mreDBConnected.WaitOne()
                        Dim splash As Form = DBSplashScreen.GetSplashScreen()
                        result = (splash.DialogResult = DialogResult.Yes)
                    Else
                        ' The Using block disposes the dialog after ShowDialog returns. The outer
                        ' Using then disposes the connection the dialog was given.
                        Using f As New f3DBPleaseWait
                            f.sqlConn = sqlconn
                            mLog4.Log4.Debug("f3DBPleaseWait min=" & min.ToString)
                            If min Then f.WindowState = FormWindowState.Minimized
                            Dim dr As DialogResult = f.ShowDialog(frm)
                            result = (dr = Windows.Forms.DialogResult.Yes)
                        End Using
                    End If
                End Using
            Catch ex As Exception
                EL1.WriteEntry("Unexpected exception in CheckDBConnectionStatus=" & ex.ToString)
                If Not ex.InnerException Is Nothing Then EL1.WriteEntry(String.Format("{0}InnerException: {1}", vbCrLf, ex.InnerException.ToString))
            End Try
        End If
        ' The result is stored even for a blank cs, but lastSQLConnString is left unchanged in
        ' that case.
        lastSQLConnResult = result
        Return result

    End Function

    ''' <summary>
    ''' Backing field for the event log that CheckDBConnectionStatus writes unexpected exceptions
    ''' to.
    ''' </summary>
    Private Shared _EL1 As System.Diagnostics.EventLog
    Public Shared Property EL1 As System.Diagnostics.EventLog
        Get
            Return _EL1
        End Get
        Set(value As System.Diagnostics.EventLog)
            _EL1 = value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Opens its own context from DB1EConnectionString and asks the stored procedure for the user's
    ''' ID, passing the name first and the domain second. It takes the first row with status 0 and a
    ''' non-zero ID and returns Nothing if there is none. The user's questions are loaded through
    ''' the same context before it is disposed.
    ''' </summary>
    Public Shared Function UserRecGetOrAddNoEmailNoActivity(ByVal DNam As String, _
    ByVal UNam As String) As DB.UserRec
        mLog4.Log4.Info(String.Format("At UserRecGetOrAddNoEmail with:{0}DNam {1} UNam {2}", vbCrLf, DNam, UNam))

        Dim rslt As DB.UserRec = Nothing

        Using DB1Ents = New Database1Entities(Gbl.DB1EConnectionString)
            Try
                mLog4.Log4.Info("Doing DB udpUserIDGetOrAddNoEmailNoActivity")
                Dim qr As System.Data.Entity.Core.Objects.ObjectResult(Of udpUserIDGetOrAddNoEmailNoActivity_Result) = _
                    DB1Ents.udpUserIDGetOrAddNoEmailNoActivity(UNam, DNam)
                Using e = qr.GetEnumerator
                    While e.MoveNext

                        Dim r As udpUserIDGetOrAddNoEmailNoActivity_Result = e.Current
                        mLog4.Log4.Info(String.Format("Got Sts {0} ID {1}", r.RetStsValue, r.RetID))

                        ' Later rows are not read once one row passes this test, because of the
                        ' Exit While below.
                        If r.RetStsValue = 0 AndAlso r.RetID <> 0 Then

                            If r.RetNewFlag <> 0 Then
                                ' A non-zero RetNewFlag means the procedure created the user, so
                                ' the in-memory user count in AppConfig goes up by one.
                                AppConfig.LicDBCnt += 1
                            End If
                            rslt = New DB.UserRec
                            rslt.UserID = r.RetID
                            rslt.domId = r.RetDomID
                            rslt.Domain = DNam
                            rslt.Name = UNam
                            ' Null and whitespace-only addresses both become an empty string, so
                            ' callers never receive Nothing here.
                            If String.IsNullOrWhiteSpace(r.RetEM) Then r.RetEM = String.Empty
                            rslt.EmailMain = r.RetEM
                            If String.IsNullOrWhiteSpace(r.RetEMAddl) Then r.RetEMAddl = String.Empty
                            rslt.EmailAddl = r.RetEMAddl
                            mLog4.Log4.Info("Created new UserRec")
                            Exit While
                        End If
                    End While
                End Using
            Catch ex As Exception
                mLog4.Log4.Error(String.Format("UserRecGetOrAddNoEmail: Unable to retrieve/create DB record for user ""{1}"" on domain ""{2}""{0}{3}", vbCrLf, UNam, DNam, ex.ToString))
            End Try
            ' This call sits outside the Try, so an ApplicationException from a failed decryption
            ' in GetUQsFromDB reaches the caller.
            If Not rslt Is Nothing Then GetUQsFromDB(DB1Ents, rslt)
        End Using
        Return rslt
    End Function

    ''' <summary>
    ''' Always returns a UserRec; failures are reported through ErrorText. The caller's context is
    ''' used. acnt and qcnt are written only when a row has all three statuses 0 and a non-zero ID,
    ''' so on any other outcome they keep the values the caller passed in.
    ''' </summary>
    Protected Friend Shared Function UserRecGetByNameQcnt(ByVal DomID As Integer, ByVal UNam As String, _
        ByVal DB1Ents As Database1Entities, ByRef acnt As Integer, ByRef qcnt As Integer) As DB.UserRec
        mLog4.Log4.Debug(String.Format("At UserRecGetByNameQcnt with: DomID={1} UNam={2}", vbCrLf, DomID.ToString, UNam))
        Dim rslt As New DB.UserRec  'don't return nothing
        Dim rsltmess As String
        Try
            Dim qr As System.Data.Entity.Core.Objects.ObjectResult(Of udpUserGetByNameQcnt_Result) = _
                        DB1Ents.udpUserGetByNameQcnt(UNam, DomID)
            Using e = qr.GetEnumerator
                While e.MoveNext
                    Dim uid As Integer
                    Dim rslt0 As udpUserGetByNameQcnt_Result = e.Current
                    ' A Nothing RetID becomes 0, which sends the row into the "User not found"
                    ' branch below.
                    uid = rslt0.RetID.GetValueOrDefault
                    If rslt0.RetStsValue = 0 AndAlso rslt0.RetStsValue2 = 0 AndAlso rslt0.RetStsValue3 = 0 Then
                        Dim DNam As String
                        Try
                            ' Single throws both when no domain has this ID and when several do.
                            ' Either way the ApplicationException is caught by the outer Catch,
                            ' which replaces ErrorText with its own message containing the inner
                            ' text.
                            DNam = AppConfig.DomListFull.Single(Function(tv) tv.Iid = DomID).DomainName
                        Catch ex2 As Exception
                            rsltmess = "No match for domId=" & DomID.ToString
                            rslt.ErrorText = rsltmess
                            Throw New ApplicationException(rsltmess)
                        End Try
                        If uid <> 0 Then
                            Dim retLockoutTimeReset As DateTime
                            Dim retLockoutTimeSetup As DateTime

                            ' A Nothing lockout time becomes DateTime.MinValue, and that value is
                            ' what the UserRec receives.
                            retLockoutTimeReset = rslt0.RetLockoutTimeReset.GetValueOrDefault
                            If IsDate(retLockoutTimeReset) Then
                                mLog4.Log4.Debug("rslt.RetLockoutTimeReset=" & retLockoutTimeReset.ToString("o"))
                            Else
                                mLog4.Log4.Warn("rslt.RetLockoutTimeReset is not a Date")
                            End If
                            retLockoutTimeSetup = rslt0.RetLockoutTimeSetup.GetValueOrDefault
                            If IsDate(retLockoutTimeSetup) Then
                                mLog4.Log4.Debug("RetLockoutTimeSetup=" & retLockoutTimeSetup.ToString("o"))
                            Else
                                mLog4.Log4.Warn("retLockoutTimeSetup is not a Date")
                            End If
                            ' The constructor arguments are positional; the same order is used in
                            ' UserRecGetByIDqcnt.
                            rslt = New DB.UserRec(uid, DomID, DNam, UNam, rslt0.RetDisabled.GetValueOrDefault, rslt0.RetEmailMain, rslt0.RetEmailAddl, retLockoutTimeReset, retLockoutTimeSetup)
                            rslt.ModDat = rslt0.RetModified.GetValueOrDefault
                            rslt.CreDat = rslt0.RetCreated.GetValueOrDefault
                            qcnt = rslt0.RetQCnt.GetValueOrDefault
                            acnt = rslt0.RetACnt.GetValueOrDefault
                            Exit While
                        Else
                            'call to GetUserRec specified an ID but received NoneExist from DB
                            'This shouldn't happen
                            rsltmess = String.Format("User not found: Domain={0} User={1}", DNam, UNam)
                            ' The loop continues after this. A later good row replaces rslt with a
                            ' new UserRec built by the constructor.
                            rslt.ErrorText = rsltmess
                            mLog4.Log4.Warn(rsltmess)
                        End If
                    Else
                        rsltmess = String.Format("UserRecGetByNameQcnt: Bad result for domID={5} uNam={1}{0}RetID={2} StsValue={3} StsValue2={4} StsValue3={6}", _
                            vbCrLf, UNam, uid.ToString, rslt0.RetStsValue.ToString, rslt0.RetStsValue2.ToString, DomID.ToString, rslt0.RetStsValue3.ToString)
                        rslt.ErrorText = rsltmess
                        mLog4.Log4.Error(rsltmess)
                    End If
                End While
            End Using
        Catch ex As Exception
            rsltmess = String.Format("GetUserRec: Unable to retrieve DB record for domID={3} uNam={1}{0}{2}", vbCrLf, UNam, ex.ToString, DomID.ToString)
            rslt.ErrorText = rsltmess
            mLog4.Log4.Error(rsltmess)
        End Try
        Return rslt
    End Function


    ''' <summary>
    ''' Returns Nothing unless a row has both statuses 0 and a non-zero ID. That row must also carry
    ''' a domain ID present in AppConfig.DomListFull; otherwise the throws below end in the Catch,
    ''' which logs and returns Nothing. qcnt is set only on success.
    ''' </summary>
    Protected Friend Shared Function UserRecGetByIDqcnt(ByVal UID As Integer, _
                                            ByVal DB1Ents As Database1Entities, ByRef qcnt As Integer) As DB.UserRec
        mLog4.Log4.Debug(String.Format("At UserRecGetByIDqcnt with UID={0}", UID))
        Dim rslt As DB.UserRec = Nothing
        Try

            Dim qr As System.Data.Entity.Core.Objects.ObjectResult(Of udpUserGetByIDQcnt_Result) = DB1Ents.udpUserGetByIDQcnt(UID)
            Using e = qr.GetEnumerator
                While e.MoveNext
                    Dim rslt0 As udpUserGetByIDQcnt_Result = e.Current
                    If rslt0.RetStsValue = 0 AndAlso rslt0.RetStsValue2 = 0 AndAlso rslt0.RetID <> 0 Then
                        Dim DNam As String
                        Dim DomIDtmp As Integer
                        ' Without a domain ID the user's domain name cannot be found, so this case
                        ' is turned into an exception and the method returns Nothing.
                        If rslt0.RetDomID.HasValue Then
                            DomIDtmp = rslt0.RetDomID.Value
                        Else
                            Throw New ApplicationException("rslt.RetDomId is Nothing for UID=" & UID.ToString)
                        End If
                        Try
                            DNam = AppConfig.DomListFull.Single(Function(tv) tv.Iid = DomIDtmp).DomainName
                        Catch ex2 As Exception
                            Throw New ApplicationException("No match for domId=" & DomIDtmp.ToString)
                        End Try
                        Dim retLockoutTimeReset As DateTime
                        Dim retLockoutTimeSetup As DateTime
                        ' The locals start at DateTime's default, so a Nothing lockout time
                        ' reaches the UserRec as DateTime.MinValue.
                        If rslt0.RetLockoutTimeReset.HasValue Then
                            retLockoutTimeReset = rslt0.RetLockoutTimeReset.Value
                        End If
                        If IsDate(retLockoutTimeReset) Then
                            mLog4.Log4.Debug("retLockoutTimeReset=" & retLockoutTimeReset.ToString)
                        Else
                            mLog4.Log4.Warn("retLockoutTimeReset is not a Date")
                        End If
                        If rslt0.RetLockoutTimeSetup.HasValue Then
                            retLockoutTimeSetup = rslt0.RetLockoutTimeSetup.Value
                        End If
                        If IsDate(retLockoutTimeSetup) Then
                            mLog4.Log4.Debug("RetLockoutTimeSetup=" & retLockoutTimeSetup.ToString)
                        Else
                            mLog4.Log4.Warn("retLockoutTimeSetup is not a Date")
                        End If
                        rslt = New DB.UserRec(rslt0.RetID.GetValueOrDefault, DomIDtmp, DNam, rslt0.RetUserName, _
                                              rslt0.RetDisabled.GetValueOrDefault, rslt0.RetEmailMain, rslt0.RetEmailAddl, _
                                               retLockoutTimeReset, retLockoutTimeSetup)
                        ' A Nothing question count is reported as 0.
                        qcnt = 0
                        If rslt0.RetQCnt.HasValue Then
                            qcnt = rslt0.RetQCnt.Value
                        End If
                        Exit While
                    Else
                        'sts3 = -2 or -3 means uid = -1 and that shouldn't happen either
                        mLog4.Log4.Error(String.Format("UserRecGetByIDqcnt: Bad result for UID={1}{0}RetID={2} StsValue={3} StsValue2={4} ",
                          vbCrLf, UID.ToString, rslt0.RetID.GetValueOrDefault.ToString, rslt0.RetStsValue.ToString, rslt0.RetStsValue2.ToString))
                    End If
                End While
            End Using

        Catch ex As Exception
            mLog4.Log4.Error(String.Format("GetUserRec: Unable to retrieve DB record for UID={1}{0}{2}", vbCrLf, UID.ToString, ex.ToString))
        End Try
        Return rslt
    End Function

    ''' <summary>
    ''' Rows named "Email=&lt;type&gt;_&lt;field&gt;" are grouped by type. Consecutive rows of one
    ''' type fill a 30-slot array in arrival order, and the array is added to AppConfig.EmailStrDict
    ''' under that type. Every other row fills the next slot of AppConfig.EmailStrings. The
    ''' procedure must return each type's rows together, because a type that appears again hits a
    ''' duplicate key. EmailStrDict is not cleared here, so calling this twice fails the same way.
    ''' The method returns an empty string or the exception text.
    ''' </summary>
    Protected Friend Shared Function GetSettingsEmails(DB1Ents As Database1Entities) As String
        mLog4.Log4.Debug("At GetSettingsEmails")

        Dim excptStr As String = String.Empty
        Try
            Dim qr As System.Data.Entity.Core.Objects.ObjectResult(Of udpGetEmailSettings_Result) = DB1Ents.udpGetEmailSettings()
            Dim rcnt As Integer = 0
            Dim eSub As Integer = 0
            Dim eName As Integer = 0
            Dim t2 As String = String.Empty
            Dim aArr(29) As String

            Using Enum0 = qr.GetEnumerator
                While Enum0.MoveNext
                    Dim r0 = Enum0.Current
                    ' Both groups are greedy, so the split falls at the last underscore:
                    ' "Email=Lockout_User_Subj" gives type "Lockout_User" and field "Subj". The
                    ' slot index comes from row order, not from the field part.
                    Dim m As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(r0.Name, "^Email=(.+)_(.+)$")
                    If m.Count > 0 Then
                        Dim mtch As System.Text.RegularExpressions.Match = m(0) 'Group 1 is the alert type (lockout, password change, etc.). group 2 is the value type (subj, body)
                        Dim t1 As String = mtch.Groups(1).Value
                        If Not String.Equals(t2, t1) Then
                            If Not String.IsNullOrWhiteSpace(t2) Then
                                ' The filled array goes into the dictionary before ReDim allocates
                                ' a new one. Without the ReDim, every key would share a single
                                ' array.
                                AppConfig.EmailStrDict.Add(t2, aArr)
                                ReDim aArr(29)
                            End If
                            t2 = t1
                            eSub = 0
                        End If
                        ' More than 30 rows of one type throw IndexOutOfRangeException here, and
                        ' the Catch returns it as text.
                        aArr(eSub) = r0.Value

                        eSub += 1
                    Else
                        AppConfig.EmailStrings(eName) = r0.Value
                        eName += 1
                    End If
                    rcnt += 1
                End While
            End Using
            If Not String.IsNullOrWhiteSpace(t2) Then
                AppConfig.EmailStrDict.Add(t2, aArr)
            End If
            ' The total row count must be a multiple of the length of AppConfig.EmailStrings. For
            ' example, a length of 10 with 23 rows leaves 3 and raises the exception below; an
            ' empty EmailStrings throws DivideByZeroException.
            Dim d = rcnt Mod AppConfig.EmailStrings.Count
            If d <> 0 Then
                Throw New ApplicationException(String.Format("GetSettingsEmails count expected={0} actual={1}", (rcnt + d).ToString, rcnt.ToString))
            End If

        Catch ex As Exception
            excptStr = String.Format("GetSettingsEmails Exception:{0}{1}", vbCrLf, ex.ToString)
            mLog4.Log4.Error(excptStr)
        End Try
        Return excptStr

    End Function

    ''' <summary>
    ''' A UserID of 0 does nothing and leaves UQs untouched. Otherwise UQs is cleared and refilled
    ''' with each question's QID and encrypted bytes, and each record is then decrypted with the
    ''' master keys and parsed by the dlQ offsets. A query failure is logged and leaves UQs empty. A
    ''' decryption failure is rethrown as an ApplicationException.
    ''' </summary>
    Protected Friend Shared Sub GetUQsFromDB(ByVal DB1Ents As Database1Entities, ByRef ur As DB.UserRec)
        Dim UID As Integer = ur.UserID

        If CBool(UID) Then
            ur.UQs.Clear()
            Dim UIDClosure As Integer = UID 'DOC: "local variable cannot be promoted to a closure Because it is passed ByRef"
            Dim qdata As System.Linq.IQueryable(Of UQ)
            Try
                mLog4.Log4.Info("Accessing DB QView for UID " & UID.ToString)
                'DOC: Entity SQL (ObjectQuery) as opposed to LINQ to Entities (System.Data.Entity.DbSet)
                qdata = From qv In DB1Ents.QViews _
                  Where qv.UID = UIDClosure _
                  Select New UQ With {.QID = qv.QID, .Bdata = qv.BData}
                ' The query runs only when ToList executes it. That is why this line, not the
                ' query expression, has to be inside the Try.
                ur.UQs = qdata.ToList
            Catch ex As Exception
                mLog4.Log4.Error(String.Format("Error accessing DB QView for UID {1}{0}{2}", vbCrLf, UIDClosure, ex.ToString), ex)
                Exit Sub
            End Try
            ' The same variable serves as the ByRef output of DecryptRecord for each record in
            ' turn.
            Dim oldbdata2() As Byte = Nothing
            Try
                ' The keys are loaded into the Shared arrays Crypto.k1 and Crypto.k2, and the
                ' Finally below overwrites them with zeros.
                Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, ConfigIDs.InstanceName)
                For Each uqrec As UQ In ur.UQs
                    If Not uqrec.Bdata Is Nothing Then
                        Crypto.DecryptRecord(uqrec.QID, uqrec.Bdata, Crypto.k1, Crypto.k2, oldbdata2)
                        uqrec.CQQID = BitConverter.ToInt32(oldbdata2, dlQ.CQID)
                        ' The lengths are byte counts of UTF-16 text, and each is stored in one
                        ' byte. For example, the question "Pet?" takes 8 bytes.
                        Dim lenQspc As Integer = oldbdata2(dlQ.LenQ)
                        Dim lenQsh As Integer = oldbdata2(dlQ.LenA)
                        Dim lenHspc As Integer = oldbdata2(dlQ.LenH)
                        Dim ptr As Integer = dlQ.Q
                        ' Example with LenQ = 8, LenA = 16 and LenH = 12: the question is in bytes
                        ' 7 to 14, the answer hash in 15 to 30, and the hint in 31 to 42. The
                        ' record is 43 bytes long.
                        uqrec.QText = System.Text.Encoding.Unicode.GetString(oldbdata2, ptr, lenQspc)
                        ptr = ptr + lenQspc
                        uqrec.QAnsMd5 = CType(Array.CreateInstance(GetType(Byte), lenQsh), Byte())
                        Array.Copy(oldbdata2, ptr, uqrec.QAnsMd5, 0, lenQsh)
                        ptr = ptr + lenQsh
                        uqrec.QHint = System.Text.Encoding.Unicode.GetString(oldbdata2, ptr, lenHspc)
                    End If
                Next
            Catch ex As Exception
                Dim aex As New ApplicationException("Exception decrypting security questions gotten from database", ex)
                mLog4.Log4.Error(aex.ToString, ex)
                Throw aex
            Finally
                'zeroise them
                If Not Crypto.k1 Is Nothing Then
                    ' The arrays are overwritten in place, so every other reference to Crypto.k1
                    ' or Crypto.k2 sees zeros until GetMasterKeys runs again.
                    For i As Integer = 0 To Crypto.k1.Length - 1
                        Crypto.k1(i) = 0
                    Next
                End If
                If Not Crypto.k2 Is Nothing Then
                    For i As Integer = 0 To Crypto.k2.Length - 1
                        Crypto.k2(i) = 0
                    Next
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads the activity-view rows of one user into a new BindingListView. Each item's ID is the
    ''' user ID, not a row ID. On error the message is both logged and shown in a message box, and
    ''' the list is returned with whatever was added before the failure.
    ''' </summary>
    Protected Friend Shared Function GetUAV(DB1Ents As Database1Entities, UID As Integer) As BindingListView(Of UAV)

        Dim UIDClosure As Integer = UID
        Dim rslt As New BindingListView(Of UAV)
        Try
            mLog4.Log4.Info("Accessing DB UAView for UID=" & UID.ToString)
            Dim qdata As IQueryable(Of UAV) = From qv In DB1Ents.UAViews _
                             Where qv.UID = UIDClosure _
                             Select New UAV With {.ID = qv.UID, .Code = qv.Code, .Txt = qv.Txt, .AccessTime = qv.AccessTime, .Refnum = qv.Refnum, .IPAddr = qv.IPAddr, .Comment = qv.Comment}
            ' ToList runs the query inside the Try, so database errors reach the Catch.
            Dim lst As List(Of UAV) = qdata.ToList
            For Each uav As UAV In lst
                rslt.Add(uav)
            Next
        Catch ex As Exception
            Dim mess As String = String.Format("Error accessing DB UAView for UID={1}{0}{2}", vbCrLf, UIDClosure, ex.ToString)
            mLog4.Log4.Error(mess)
            MessageBox.Show(mess)
        End Try
        Return rslt
    End Function

    ''' <summary>
    ''' Works in two rounds. The first udpQUpsert, with QID 0 and no data, allocates a new QID. The
    ''' record is then built and encrypted with that QID, and a second udpQUpsert stores the
    ''' encrypted bytes on the same row. The two rounds are needed because the QID is an input to
    ''' EncryptRecord. On success the method adds the question to ur.UQs, bumps the canned
    ''' question's usage count, and returns an empty string.
    ''' </summary>
    Public Shared Function QInsert(ur As DB.UserRec, cqid As Integer, txtq As String, aMd5 As Byte(),
                         txth As String, IpAddr As String, ByRef newQID As Integer) As String

        ' This generic text is returned when a status check fails; exception paths replace it with
        ' detailed text.
        Dim rerror As String = "A database error has occurred"
        ' The caller sees 0 in newQID unless the first round returned an ID.
        newQID = 0
        Using DB1Ents As New Database1Entities(Gbl.DB1EConnectionString)
            Dim bdata2 As Byte() = Nothing
            Try

                mLog4.Log4.Info("Doing DB udpQUpsert to get QID")
                ' The first round must create a row, so the check below treats retNewFlag = 0 as
                ' an error.
                Dim qr As System.Data.Entity.Core.Objects.ObjectResult(Of udpQUpsert_Result) = DB1Ents.udpQUpsert(newQID, ur.UserID, IpAddr, bdata2)
                Dim rslt0 As udpQUpsert_Result = qr(0)
                If IsNothing(rslt0.retQID) Then
                    Throw New ArgumentException("In QInsert null returned 1", "retQID")
                End If
                If IsNothing(rslt0.retRowsAffected) Then
                    Throw New ArgumentException("In QInsert null returned 1", "retRowsAffected")
                End If
                If IsNothing(rslt0.retStsValue1) Then
                    Throw New ArgumentException("In QInsert null returned 1", "retStsValue1")
                End If
                If IsNothing(rslt0.retNewFlag) Then
                    Throw New ArgumentException("In QInsert null returned 1", "retNewFlag")
                End If
                newQID = rslt0.retQID
                If rslt0.retRowsAffected <> 1 OrElse
                    rslt0.retStsValue1 <> 0 OrElse
                    rslt0.retNewFlag = 0 OrElse
                    rslt0.retQID = 0 Then

                    mLog4.Log4.Error(String.Format("Error1 RowsAffected {0} inserting CQID {1} for UID {2} Sts1 {3} New {4} QID {5}", _
                        rslt0.retRowsAffected, cqid, ur.UserID, rslt0.retStsValue1, rslt0.retNewFlag.ToString, newQID))
                    Return rerror
                End If
            Catch ex As Exception
                rerror = String.Format("Error1 adding question for ID {1}{0}{2}", vbCrLf, ur.UserID, ex.ToString)
                mLog4.Log4.Error(rerror, ex)
            End Try
            ' A QID of 0 skips all encryption and falls through to Return rerror at the end.
            If CBool(newQID) Then
                Try
                    Crypto.GetMasterKeys(Crypto.k1, Crypto.k2, ConfigIDs.InstanceName)
                    Dim txtq0 As Byte() = System.Text.Encoding.Unicode.GetBytes(txtq)
                    Dim txth0 As Byte() = System.Text.Encoding.Unicode.GetBytes(txth)
                    Dim lenQ0 As Integer = txtq0.Length
                    Dim lenH0 As Integer = txth0.Length
                    Dim lenA0 As Integer = aMd5.Length
                    ' VB array bounds are inclusive, so the length is lenQ0 + lenH0 + lenA0 + 7.
                    ' With 8, 12 and 16 bytes that gives 43 bytes, indices 0 to 42.
                    Dim bdata1(lenQ0 + lenH0 + lenA0 + dlQ.Q - 1) As Byte

                    ' GetBytes produces 4 bytes in the machine's byte order, matching the
                    ' BitConverter.ToInt32 read in GetUQsFromDB.
                    Array.Copy(BitConverter.GetBytes(cqid), 0, bdata1, dlQ.CQID, 4)
                    ' Each length must fit in one byte. A question or hint of 128 characters is
                    ' 256 UTF-16 bytes and makes CByte overflow. The outer Catch then returns the
                    ' generic error.
                    bdata1(dlQ.LenA) = CByte(lenA0)
                    bdata1(dlQ.LenH) = CByte(lenH0)
                    bdata1(dlQ.LenQ) = CByte(lenQ0)

                    Dim ptr As Integer = dlQ.Q
                    ' Text, then hash, then hint: the same order GetUQsFromDB reads them in.
                    ' Changing the order here or there breaks decoding of stored records.
                    Array.Copy(txtq0, 0, bdata1, ptr, lenQ0)
                    ptr = ptr + lenQ0
                    Array.Copy(aMd5, 0, bdata1, ptr, lenA0)
                    ptr = ptr + lenA0
                    Array.Copy(txth0, 0, bdata1, ptr, lenH0)
                    ' GetUQsFromDB decrypts with the row's QID, so the record must be encrypted
                    ' with exactly the QID that the second round stores it under.
                    Crypto.EncryptRecord(newQID, bdata1, Crypto.k1, Crypto.k2, bdata2)
                    Try
                        mLog4.Log4.Info("Doing DB udpQUpsert to update BData")
                        Dim rslt As System.Data.Entity.Core.Objects.ObjectResult = DB1Ents.udpQUpsert(newQID, ur.UserID, IpAddr, bdata2)
                        Dim rslt0b As udpQUpsert_Result = CType(rslt(0), udpQUpsert_Result)
                        If IsNothing(rslt0b.retQID) Then
                            Throw New ArgumentException("In QInsert null returned 2", "retQID")
                        End If
                        If IsNothing(rslt0b.retRowsAffected) Then
                            Throw New ArgumentException("In QInsert null returned 2", "retRowsAffected")
                        End If
                        If IsNothing(rslt0b.retStsValue1) Then
                            Throw New ArgumentException("In QInsert null returned 2", "retStsValue1")
                        End If
                        If IsNothing(rslt0b.retNewFlag) Then
                            Throw New ArgumentException("In QInsert null returned 2", "retNewFlag")
                        End If

                        newQID = rslt0b.retQID
                        ' The second round must update the existing row, so a retNewFlag of 1 here
                        ' counts as an error.
                        If rslt0b.retRowsAffected <> 1 OrElse
                            rslt0b.retStsValue1 <> 0 OrElse
                            rslt0b.retNewFlag = 1 OrElse
                            rslt0b.retQID = 0 Then

                            mLog4.Log4.Error(String.Format("Error2 RowsAffected {0} updating CQID {1} for UID {2} Sts1 {3} New {4} QID {5}", _
                                rslt0b.retRowsAffected, cqid, ur.UserID, rslt0b.retStsValue1, rslt0b.retNewFlag.ToString, newQID))
                            Return rerror
                        End If
                    Catch ex As Exception
                        rerror = String.Format("Error2 adding QID {1} for UID {2}{0}{3}", vbCrLf, newQID, ur.UserID, ex.ToString)
                        mLog4.Log4.Error(rerror, ex)
                        Return rerror
                    End Try
                Catch ex As Exception
                    mLog4.Log4.Error(String.Format("Encryption error adding QID {1} for UID {2} CQID {3}{0}{4}", vbCrLf, newQID, ur.UserID, cqid, ex.ToString), ex)
                    Return rerror
                Finally
                    ' Finally also runs on the Return statements inside the Try, so the keys are
                    ' zeroed on every exit from this block.
                    If Not Crypto.k1 Is Nothing Then
                        For i As Integer = 0 To Crypto.k1.Length - 1
                            Crypto.k1(i) = 0
                        Next
                    End If
                    If Not Crypto.k2 Is Nothing Then
                        For i As Integer = 0 To Crypto.k2.Length - 1
                            Crypto.k2(i) = 0
                        Next
                    End If
                End Try
                ' The in-memory entry holds both the plain fields and the encrypted bytes,
                ' matching what GetUQsFromDB would produce after reloading.
                Dim uq As New UQ
                uq.QID = newQID
                uq.QText = txtq
                uq.QAnsMd5 = aMd5
                uq.QHint = txth
                uq.CQQID = cqid
                uq.Bdata = bdata2 'Save the encrypted form for later processing 
                ur.UQs.Add(uq)
                ' Success is settled at this point; a failed usage update below is only logged and
                ' still returns an empty string.
                rerror = String.Empty
                Try
                    mLog4.Log4.Info("Doing DB udpCQUsageUpdate")
                    'Typically amount will be zero and isValid false when updating usage
                    'when record has newflag=1 (i.e., don't check of it already exists
                    Dim rowsafftd As New System.Data.Entity.Core.Objects.ObjectParameter("rowsAfftd", GetType(Integer))
                    ' The procedure reports the rows it changed through the output parameter,
                    ' which is read back after the call. Anything other than exactly 1 is logged.
                    Dim rsltCQUsage As Integer = DB1Ents.udpCQUsageUpdate(cqid, 1, rowsafftd)
                    Dim rowsaftd As Integer = rowsafftd.Value
                    If rowsaftd <> 1 Then
                        mLog4.Log4.Error(String.Format("RowsAffected was {0} when updating usage for canned question ID {1}", rowsaftd, cqid))
                    End If
                Catch ex As Exception
                    mLog4.Log4.Error(String.Format("Error updating usage for canned question ID {1}{0}{2}", vbCrLf, cqid, ex.ToString), ex)
                End Try
                Return String.Empty
            End If
            Return rerror
        End Using
    End Function
#Region "Delete"
    ''' <summary>
    ''' Uses the caller's context. Each result row carries a nullable status, and a Nothing status
    ''' counts as -1. Every non-zero status adds a line starting with a line break, so an empty
    ''' return means success.
    ''' </summary>
    Public Shared Function UserActivityDelete(uid As Integer, DB1Ents As Database1Entities) As String
        Dim retstr As String = String.Empty

        Try

            mLog4.Log4.Debug("In UserActivityDelete doing DB udpUserActivityDelete for UID=" & uid.ToString)
            Dim qr As System.Data.Entity.Core.Objects.ObjectResult(Of Integer?) = DB1Ents.udpUserActivityDelete(uid)
            Using e = qr.GetEnumerator
                While e.MoveNext
                    'There should be only one result record from this query
                    Dim itt = e.Current
                    Dim rsltstatus As Integer = -1
                    If itt.HasValue Then
                        rsltstatus = itt.Value
                    End If

                    If Not rsltstatus = 0 Then
                        Dim mess As String = String.Format("UserActivityDelete for {0} got status={1}", uid, rsltstatus)
                        mLog4.Log4.Error(mess)
                        retstr &= vbCrLf & mess
                    End If

                End While
            End Using
        Catch ex As Exception
            Dim mess As String = String.Format("UserActivityDelete exception for UID={1}{0}{2}", vbCrLf, uid, ex.ToString)
            mLog4.Log4.Error(mess)
            retstr &= vbCrLf & mess
        End Try
        Return retstr

    End Function
    ''' <summary>
    ''' sqdr serves as the loop variable itself, so each row is written into the caller's ByRef
    ''' variable. After the loop the caller holds the last row, or its old value if there were no
    ''' rows. A row fails when either status is non-zero or when RetRowAfftd2 is not exactly 1;
    ''' RetRowAfftd1 is only reported.
    ''' </summary>
    Public Shared Function UserSQsDelete(uid As Integer, DB1Ents As Database1Entities, ByRef sqdr As udpSQsDelete_Result, ipAddr As String) As String
        Dim retstr As String = String.Empty

        Try

            mLog4.Log4.Debug("In UserSQsDelete doing DB udpUserDelete for UID=" & uid.ToString)
            Dim qr As System.Data.Entity.Core.Objects.ObjectResult = DB1Ents.udpSQsDelete(uid, ipAddr)
            For Each sqdr In qr
                'There should be only one result record from this query
                Dim rsltstatus As Integer = 0
                ' Or is bitwise on the two statuses, so any non-zero bit in either one makes the
                ' result True. For example, 0 Or 2 is True.
                If sqdr.RetStatus1 Or sqdr.RetStatus2 Then
                    Dim mess As String = String.Format("UserSQsDelete for {0} got statuses {1} {2}", uid, sqdr.RetStatus1.ToString, sqdr.RetStatus2.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If
                rsltstatus = 1
                If sqdr.RetRowAfftd2 <> rsltstatus Then
                    Dim mess As String = String.Format("UserSQsDelete for {0} got RowsAffecteds {1} {2}", uid, sqdr.RetRowAfftd1.ToString, sqdr.RetRowAfftd2.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If
            Next
        Catch ex As Exception
            Dim mess As String = String.Format("UserSQsDelete exception for UID={1}{0}{2}", vbCrLf, uid, ex.ToString)
            mLog4.Log4.Error(mess)
            retstr &= vbCrLf & mess
        End Try
        Return retstr

    End Function
    ''' <summary>
    ''' Follows the same pattern as UserSQsDelete: the caller's udr receives the last row. Success
    ''' needs both statuses to be 0 and RetRowAfftd1 to be exactly 1.
    ''' </summary>
    Public Shared Function UserDisable(uid As Integer, DB1Ents As Database1Entities, ByRef udr As udpUserDisable_Result, ipAddr As String) As String
        Dim retstr As String = String.Empty

        Try

            mLog4.Log4.Debug("In UserDisable doing DB udpUserDisable for UID=" & uid.ToString)
            Dim qr As System.Data.Entity.Core.Objects.ObjectResult = DB1Ents.udpUserDisable(uid, ipAddr)
            For Each udr In qr
                'There should be only one result record from this query
                Dim rsltstatus As Integer = 0
                If udr.RetStatus1 Or udr.RetStatus2 Then
                    Dim mess As String = String.Format("UserDisable for {0} got statuses {1} {2}", uid, udr.RetStatus1.ToString, udr.RetStatus2.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If
                rsltstatus = 1
                If udr.RetRowAfftd1 <> rsltstatus Then
                    Dim mess As String = String.Format("UserDisable for {0} got RowsAffected={1}", uid, udr.RetRowAfftd1.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If
            Next
        Catch ex As Exception
            Dim mess As String = String.Format("UserDisable exception for UID={1}{0}{2}", vbCrLf, uid, ex.ToString)
            mLog4.Log4.Error(mess)
            retstr &= vbCrLf & mess
        End Try
        Return retstr

    End Function
    ''' <summary>
    ''' The mirror of UserDisable, with the same status and row-count rules and the same last row
    ''' left in udr.
    ''' </summary>
    Public Shared Function UserEnable(uid As Integer, DB1Ents As Database1Entities, ByRef udr As udpUserEnable_Result, ipAddr As String) As String
        Dim retstr As String = String.Empty

        Try

            mLog4.Log4.Debug("In UserEnable doing DB udpUserEnable for UID=" & uid.ToString)
            Dim qr As System.Data.Entity.Core.Objects.ObjectResult = DB1Ents.udpUserEnable(uid, ipAddr)
            For Each udr In qr
                'There should be only one result record from this query
                Dim rsltstatus As Integer = 0
                If udr.RetStatus1 Or udr.RetStatus2 Then
                    Dim mess As String = String.Format("UserEnable for {0} got statuses {1} {2}", uid, udr.RetStatus1.ToString, udr.RetStatus2.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If
                rsltstatus = 1
                If udr.RetRowAfftd1 <> rsltstatus Then
                    Dim mess As String = String.Format("UserEnable for {0} got RowsAffected={1}", uid, udr.RetRowAfftd1.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If
            Next
        Catch ex As Exception
            Dim mess As String = String.Format("UserEnable exception for UID={1}{0}{2}", vbCrLf, uid, ex.ToString)
            mLog4.Log4.Error(mess)
            retstr &= vbCrLf & mess
        End Try
        Return retstr

    End Function
    ''' <summary>
    ''' Success needs RetRowAfftd1 to be exactly 1 and RetRowAfftd2 to be at least 1. For example,
    ''' (1, 3) passes while (1, 0) and (2, 1) are reported. udr is left holding the last row.
    ''' </summary>
    Public Shared Function UserDelete(uid As Integer, DB1Ents As Database1Entities, ByRef udr As udpUserDelete_Result) As String
        Dim retstr As String = String.Empty


        Try

            mLog4.Log4.Debug("In UserDelete doing DB udpUserDelete for UID=" & uid.ToString)
            Dim qr As System.Data.Entity.Core.Objects.ObjectResult = DB1Ents.udpUserDelete(uid)
            For Each udr In qr
                'There should be only one result record from this query
                Dim rsltstatus As Integer = 0
                If udr.RetStatus1 Or udr.RetStatus2 Then
                    Dim mess As String = String.Format("UserDelete for {0} got statuses {1} {2}", uid, udr.RetStatus1.ToString, udr.RetStatus2.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If
                rsltstatus = 1
                If udr.RetRowAfftd1 <> rsltstatus OrElse udr.RetRowAfftd2 < rsltstatus Then
                    Dim mess As String = String.Format("UserDelete for {0} got RowsAffecteds {1} {2}", uid, udr.RetRowAfftd1.ToString, udr.RetRowAfftd2.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If
            Next
        Catch ex As Exception
            Dim mess As String = String.Format("UserDelete exception for UID={1}{0}{2}", vbCrLf, uid, ex.ToString)
            mLog4.Log4.Error(mess)
            retstr &= vbCrLf & mess
        End Try
        Return retstr

    End Function

    ''' <summary>
    ''' Passes the question, user and canned question IDs, plus the client address, to the
    ''' procedure. A row whose three statuses add up to a non-zero total is reported. An exception
    ''' adds its full text after the message.
    ''' </summary>
    Public Shared Function QDelete(qid As Integer, uid As Integer, cqid As Integer, DB1Ents As Database1Entities, ipAddr As String) As String
        Dim retstr As String = String.Empty
        Try

            mLog4.Log4.Debug("In QDelete doing DB udpQDelete")
            Dim rowsafftd As New System.Data.Entity.Core.Objects.ObjectParameter("rowsAfftd", GetType(Integer))
            Dim qr As System.Data.Entity.Core.Objects.ObjectResult = DB1Ents.udpQDelete(qid, uid, cqid, ipAddr, rowsafftd)
            For Each udr As udpQDelete_Result In qr

                'There should be only one result record from this query
                If (udr.RetStatus1 + udr.RetStatus2 + udr.RetStatus3) <> 0 Then
                    Dim mess As String = String.Format("QDelete got statuses {0} {1} {2}", udr.RetStatus1.ToString, udr.RetStatus2.ToString, udr.RetStatus3.ToString)
                    mLog4.Log4.Error(mess)
                    retstr &= vbCrLf & mess
                End If

            Next
        Catch ex As Exception
            Dim mess As String = String.Format("QDelete exception for QID={0} UID={1}", qid, uid)
            mLog4.Log4.Error(mess, ex)
            retstr &= vbCrLf & mess & ":" & vbCrLf & ex.ToString
        End Try
        Return retstr

    End Function
#End Region

    ''' <summary>
    ''' Selects AIs(idx) as the current instance after taking an exclusive lock file on that
    ''' instance's database share. When f1.v2Import is non-blank, no lock is taken and the instance
    ''' is selected directly. If the lock is refused or fails, Instance becomes Nothing, a message
    ''' box explains why, and InstanceIdx is left unchanged.
    ''' </summary>
    Public Shared Sub SingleThreadInstance(idx As Integer, f1 As f1Maint)
        Dim inst = AIs(idx)
        Dim lockExists As Boolean
        If Not String.IsNullOrWhiteSpace(f1.v2Import) Then
            'This case occurs when we start the program from the license file add context-menu item
        Else

            ' dbServer must contain a backslash. LastIndexOf returns -1 without one, and Substring
            ' then throws outside the Try.
            Dim lastslash As Integer = inst.dbServer.LastIndexOf("\")
            Dim rawdbServer As String = inst.dbServer.Substring(0, lastslash)
            If rawdbServer = "." Then rawdbServer = My.Computer.Name
            ' Example: dbServer "DBHOST\SQLEXPRESS" with catalog "Cat1" gives "\\DBHOST\" plus the
            ' share plus "\Cat1MaintenanceProgramLock.txt". A server of "." first becomes this
            ' machine's name.
            Dim lockFileName As String = String.Format("\\{0}\JalremexSSPRDB$\{1}MaintenanceProgramLock.txt", rawdbServer, inst.dbInitialCatalog)

            Dim errstr As String
            Dim lockFileStreamWriter As StreamWriter = Nothing
            errstr = String.Empty

            Dim psi As Diagnostics.Process

            Try
                ' CreateNew fails if the file already exists, which makes the existence test and
                ' the creation one step. The share mode allows Read and Delete so that another
                ' process can open the file for reading below while this handle holds it for
                ' writing.
                lockFileStream = New FileStream(lockFileName, FileMode.CreateNew, FileAccess.Write, FileShare.Read Or FileShare.Delete, 4096, FileOptions.DeleteOnClose)
                psi = Diagnostics.Process.GetCurrentProcess()
                ' The fourth argument, True, keeps lockFileStream open when the writer is disposed
                ' in Finally, so the lock survives this method.
                lockFileStreamWriter = New StreamWriter(lockFileStream, System.Text.Encoding.Unicode, 4096, True)
                Dim mystr As String = String.Format("Currently locked by:{0}Machine={1} PID={2} ProcessName={3} SessionId={4}", _
                    vbCrLf, Environment.MachineName, psi.Id, psi.ProcessName, psi.SessionId)
                lockFileStreamWriter.WriteLine(mystr)
                lockFileStreamWriter.Flush()
                ' Flush(True) pushes the holder text to the file on the share, so another machine
                ' that finds the lock can read who holds it.
                lockFileStream.Flush(True)
            Catch ioex As IOException
                If ioex.HResult = -2147024816 Then 'can't find this in header files anywhere - had to try it out with various "fixed-behaviors"
                    ' This code treats this HResult as the file already being held. The holder
                    ' text is then read back and added to the message below.
                    lockExists = True
                    errstr = "Maintenance program already in use for " & inst.Name
                ' Mono gives a share missing on a server that is there (on Windows this HResult,
                ' "network name not found") as a missing directory.
                ElseIf ioex.HResult = -2147024829 OrElse (TypeOf ioex Is DirectoryNotFoundException AndAlso Directory.Exists("\\" & rawdbServer & "\")) Then 'file already there and creating it failed
                    'nothing to do because SET error system access is denied and we've lost control when this happens


                Else
                    ' Any other IO failure is shown as the lock-file name together with the full
                    ' exception.
                    errstr = String.Format("Lock file= {1}{0}{2}", vbCrLf, lockFileName, ioex.ToString)
                End If
            Catch ex As Exception
                errstr = String.Format("Lock file={1}{0}{2}", vbCrLf, lockFileName, ex.ToString)
            Finally
                If Not lockFileStreamWriter Is Nothing Then
                    lockFileStreamWriter.Dispose()
                End If
            End Try

            ' In the ElseIf branch above errstr stays empty, so execution falls through and
            ' selects the instance without a lock handle.
            If Not String.IsNullOrWhiteSpace(errstr) Then
                Gbl.Instance = Nothing
                If lockExists Then
                    Dim rFileStream As FileStream = Nothing
                    Dim sr As StreamReader = Nothing
                    Try
                        ' The share mode must allow Write and Delete because the holder's handle
                        ' was opened for writing with delete-on-close. Leaving them out makes this
                        ' open fail with a sharing violation.
                        rFileStream = New FileStream(lockFileName, FileMode.Open, FileAccess.Read, FileShare.Read Or FileShare.Write Or FileShare.Delete)
                        ' The Unicode encoding matches the one the holder used when it wrote the
                        ' file.
                        sr = New StreamReader(rFileStream, System.Text.Encoding.Unicode)
                        Dim rM As String = sr.ReadToEnd()

                        If Not String.IsNullOrWhiteSpace(rM) Then
                            errstr &= vbCrLf & rM
                        End If
                    Catch exr As Exception
                        errstr &= String.Format("{0}Exception reading {1}{0}{2}", vbCrLf, lockFileName, exr.ToString)
                    Finally
                        If Not sr Is Nothing Then
                            sr.Dispose()
                        End If
                        If Not rFileStream Is Nothing Then
                            rFileStream.Dispose()
                        End If
                    End Try
                    MessageBox.Show(errstr, "Instance already in use")
                Else
                    MessageBox.Show(errstr, "Exception accessing lock file")
                End If
                Exit Sub
            End If
        End If
        ' Reached both when the lock was taken and when the license-import path skipped locking.
        Gbl.Instance = inst
        Gbl.InstanceIdx = idx
    End Sub
#End Region

    ''' <summary>
    ''' Arrays of different lengths are unequal. Two empty arrays are equal, because u is -1 and the
    ''' loop does not run. The comparison stops at the first differing byte, and a Nothing argument
    ''' throws.
    ''' </summary>
    Public Shared Function BytesEqual(b1 As Byte(), b2 As Byte()) As Boolean
        Dim u As Integer = b1.Length - 1
        If b2.Length - 1 <> u Then
            Return False
        End If
        For i As Integer = 0 To u
            If b1(i) <> b2(i) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Removes at most one trailing punctuation character: "Why?!" becomes "Why?", and an empty
    ''' string comes back unchanged. Symbols that Char.IsPunctuation does not count, such as "$" or
    ''' "+", are kept.
    ''' </summary>
    Public Shared Function RemoveEndPunc(txt As String) As String
        Dim uu As Integer = txt.Length - 1
        If uu >= 0 Then
            If Char.IsPunctuation(txt, uu) Then
                txt = txt.Substring(0, uu)
            End If
        End If
        Return txt
    End Function

    ''' <summary>
    ''' Places f2's top-left corner at f1's bottom-right corner, then moves it up or left so that it
    ''' ends inside the working area of the screen showing f1. For example, with a bottom edge of
    ''' 1040, f1.Bottom at 900 and f2 300 high, dv is -160 and v becomes 740. Only the right and
    ''' bottom edges are corrected.
    ''' </summary>
    Public Shared Sub SetF2Location(ByVal f1 As Form, ByVal f2 As Form)
        Dim sa As Rectangle = Screen.FromControl(f1).WorkingArea
        Dim v As Integer = f1.Bottom
        Dim h As Integer = f1.Right
        Dim dv As Integer = sa.Bottom - (v + f2.Height)
        'Fix other screens
        If dv < 0 Then
            v = v + dv
        End If
        Dim dh As Integer = sa.Right - (h + f2.Width)
        'Fix other screens
        If dh < 0 Then
            h = h + dh
        End If
        f2.Location = New Point(h, v)
    End Sub

    Public Shared Function GetSharePath(dbServerName As String, shrVal As String) As String
        Dim fldrPath As String = String.Empty
        ' The constructor does not connect yet; GetInstances does. That is why connection failures
        ' are caught inside the Try.
        Using mc As New System.Management.ManagementClass("\\" + dbServerName + "\root\cimv2", "Win32_Share", New ObjectGetOptions)
            Try
                For Each ShareInstance As System.Management.ManagementObject In mc.GetInstances
                    Dim name As String = CType(ShareInstance("Name"), String)
                    Dim lpath As String = CType(ShareInstance("Path"), String)
                    ' Only a share named DBShareName is matched, ignoring case, and the first
                    ' match ends the loop. shrVal appears only in the error text, and an empty
                    ' string means no such share or an error.
                    If String.Equals(name, Gbl.DBShareName, StringComparison.OrdinalIgnoreCase) Then
                        fldrPath = lpath
                        Exit For
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(String.Format("Exception getting local folder path for share {1}:{0}{0}{2}", vbCrLf, shrVal.Trim, ex.ToString), _
                                                                 "Unable to get local folder path for share", _
                                                                 MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Using
        Return fldrPath
    End Function

    ''' <summary>
    ''' Returns the trimmed dbServer value under HKEY_LOCAL_MACHINE\RegKeySSPR, or an empty string
    ''' when the key or the value is missing. A non-string value comes back as its text form.
    ''' </summary>
    Public Shared Function ReadRegistryValue() As String
        Dim retval As String = String.Empty
        Dim key As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(RegKeySSPR)
        If key IsNot Nothing Then
            retval = CStr(key.GetValue(RegValdbServer, String.Empty))
            retval = retval.Trim
        End If
        Return retval
    End Function
    ''' <summary>
    ''' CreateSubKey opens the key or creates it, and then the value is written. Writing under
    ''' HKEY_LOCAL_MACHINE needs elevated rights, which is why UnauthorizedAccessException gets its
    ''' own Run as Administrator message. Every failure returns False after the message box.
    ''' </summary>
    Public Shared Function WriteReg(dbs As String) As Boolean
        'Returns true if successful
        Try
            Dim lHK As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine
            Dim regkey As Microsoft.Win32.RegistryKey = lHK.CreateSubKey(RegKeySSPR)
            regkey.SetValue(RegValdbServer, dbs)
            Return True
        Catch ex As System.UnauthorizedAccessException
            MessageBox.Show(String.Format("Registry entry not updated:{0}{1}", vbCrLf, "You do not have sufficient privileges to write to the registry. Please start the program using 'Run as Administrator'"), "Exception Writing Registry", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As Exception
            MessageBox.Show(String.Format("Registry entry not updated:{0}{1}", vbCrLf, ex.ToString), "Exception Writing Registry", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        Return False
    End Function
    Public Shared Function WriteCS2AppConfig(dbs As String) As wcsapret
        Dim writeCSRslt As New wcsapret

        ' The only change made here is through FixConnString, which sets Gbl.DB1EConnectionString
        ' in memory. A blank result means parsing failed, and the caller receives Abort.
        writeCSRslt.newSQLcs = Gbl.FixConnString(dbs)
        If String.IsNullOrWhiteSpace(writeCSRslt.newSQLcs) Then
            MessageBox.Show("An unexpected error occurred creating the new SQL connection string" & vbCrLf & "The application will exit",
                            "Unexpected fatal error",
                            MessageBoxButtons.OK, MessageBoxIcon.Stop)
            writeCSRslt.dr = Windows.Forms.DialogResult.Abort
            Return writeCSRslt
        End If
        writeCSRslt.dr = Windows.Forms.DialogResult.OK
        MessageBox.Show(String.Format("The registry value has been updated to: {0}", dbs))
        Return writeCSRslt

    End Function

    ''' <summary>
    ''' Shows at most one warning and always returns AppConfig.LicTerm. After the term ends, it
    ''' warns until LicExpiredWarnDays days have passed, and a negative setting turns this warning
    ''' off. Before the term ends, it warns once fewer than LicExpireWarnDays days remain. For
    ''' example, with a setting of 30 and 10.5 days left, it reports "10 days", because
    ''' TimeSpan.Days truncates.
    ''' </summary>
    Public Shared Function CheckLicExpiredMsgBox(callerName As String) As Date
        'Licensing
        Dim latemess As String = String.Empty
        Dim MBTitle = "License Expiration"
        Dim licterm = AppConfig.LicTerm
        If Date.Compare(DateTime.Now, licterm) > 0 Then
            If AppConfig.LicExpiredWarnDays >= 0 Then
                If Date.Compare(DateTime.Now, licterm.AddDays(AppConfig.LicExpiredWarnDays)) <= 0 Then
                    latemess = "License expired " & licterm.ToString & " - password-reset and account-unlock are no longer functional."
                End If
            End If
        ElseIf Date.Compare(DateTime.Now.AddDays(AppConfig.LicExpireWarnDays), licterm) > 0 Then
            Dim timetill As TimeSpan = CDate(licterm) - Date.Now
            MBTitle = "Upcomming License Expiration"
            latemess = "License will expire in " & timetill.Days.ToString & " days on " & licterm.ToString & _
                       vbCrLf & vbCrLf & "Password-reset and account-unlock will no longer function after that date."
        End If
        If Not String.IsNullOrEmpty(latemess) Then
            MessageBox.Show("Regarding your Jalremex Self-Service Password Reset license:" & vbCrLf & vbCrLf &
                            latemess & vbCrLf & vbCrLf &
                            "Users will still be able to maintain their security questions, but attempts to reset their passwords or unlock their accounts will fail with a License-Expired message.",
                            MBTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return licterm
    End Function

    ''' <summary>
    ''' The same windows as CheckLicExpiredMsgBox, applied to AppConfig.LicMaintTerm with
    ''' SupportExpiredWarnDays after the end date and SupportExpireWarnDays before it. It always
    ''' returns LicMaintTerm.
    ''' </summary>
    Public Shared Function CheckMaintExpiredMsgBox(callerName As String) As Date
        'Licensing
        Dim latemess As String = String.Empty
        Dim MBTitle = "Maintenance Expiration"
        Dim licMterm = AppConfig.LicMaintTerm
        If Date.Compare(DateTime.Now, licMterm) > 0 Then
            If AppConfig.SupportExpiredWarnDays >= 0 Then
                If Date.Compare(DateTime.Now, licMterm.AddDays(AppConfig.SupportExpiredWarnDays)) <= 0 Then
                    latemess = "Maintenance contract expired " & licMterm.ToString & " - Password-Reset is no longer under support."
                End If
            End If
        ElseIf Date.Compare(DateTime.Now.AddDays(AppConfig.SupportExpireWarnDays), licMterm) > 0 Then
            MBTitle = "Upcomming Maintenance Expiration"
            Dim timetill As TimeSpan = CDate(licMterm) - Date.Now
            latemess = "Maintenance contract will expire in " & timetill.Days.ToString & " days on " & licMterm.ToString & " - Password-Reset will no longer be under support after that date."
        End If
        If Not String.IsNullOrEmpty(latemess) Then
            MessageBox.Show("Regarding your Jalremex Password-Reset maintenance contract:" & vbCrLf & vbCrLf &
                            latemess & vbCrLf & vbCrLf &
                            "Users will still be able to maintain their security questions and reset their passwords or unlock their accounts but product support from Jalremex will no longer be available and any attempted product updates will fail with a Maintenance-Expired message.",
                            MBTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return licMterm
    End Function


End Class
