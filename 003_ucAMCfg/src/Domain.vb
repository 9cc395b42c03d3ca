' Holds one directory connection's settings and the constants used to pack its option bits. Domain
' keeps two groups of properties. The unmarked ones (id, disabled flag, display order, name, byte
' data, timestamps) stay in the Entity Framework model, while the connection settings marked
' NotMapped live only in memory. ContextOptions packs two option sets into one UInt16 laid out as
' Gbl.ssprContextOptions describes, and the test form splits it again with COMask and VCShift.
#Region " Imports "

Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.DirectoryServices.AccountManagement

#End Region ' Imports

''' <summary>
''' Implements Ival through Iid, Idisabled and IdisplayOrder; every property is a plain field-backed
''' value with no checks.
''' </summary>
Public Class Domain
    Implements Ival

#Region " Public Properties "

    Public Property Iid As Integer Implements Ival.Iid
        Get
            Return _ID
        End Get

        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    Private _ID As Integer

    Public Property Idisabled As Boolean Implements Ival.Idisabled
        Get
            Return _Disabled
        End Get
        Set(ByVal value As Boolean)
            _Disabled = value
        End Set
    End Property
    Private _Disabled As Boolean

    Public Property IdisplayOrder As Integer Implements Ival.IdisplayOrder
        Get
            Return _DisplayOrder
        End Get
        Set(ByVal value As Integer)
            _DisplayOrder = value
        End Set
    End Property
    Private _DisplayOrder As Integer

    Public Property DomainName As String
        Get
            Return _DomainName
        End Get
        Set(ByVal value As String)
            _DomainName = value
        End Set
    End Property
    Private _DomainName As String

    ''' <summary>
    ''' The array reference is stored and returned as given, so callers share the same bytes.
    ''' </summary>
    Public Property BData As Byte()
        Get
            Return _BData
        End Get
        Set(ByVal value As Byte())
            _BData = value
        End Set
    End Property
    Private _BData As Byte()

    Public Property ModifyTime As DateTime
        Get
            Return _ModifyTime
        End Get
        Set(ByVal value As DateTime)
            _ModifyTime = value
        End Set
    End Property
    Private _ModifyTime As DateTime

    Public Property CreateTime As DateTime
        Get
            Return _CreateTime
        End Get
        Set(ByVal value As DateTime)
            _CreateTime = value
        End Set
    End Property
    Private _CreateTime As DateTime

    ''' <summary>
    ''' NotMappedAttribute keeps this and the six properties below out of the Entity Framework
    ''' model, so they are never loaded or saved with the row.
    ''' </summary>
    <Schema.NotMapped()>
    Public Property ContainerDN As String
        Get
            Return _ContainerDN
        End Get
        Set(ByVal value As String)
            _ContainerDN = value
        End Set
    End Property
    Private _ContainerDN As String

    ''' <summary>
    ''' The low six bits are the PrincipalContext options and bits 6 to 8 are the
    ''' ValidateCredentials options; for example &amp;H105 gives Negotiate plus SecureSocketLayer
    ''' for the context and SecureSocketLayer for validation.
    ''' </summary>
    <Schema.NotMapped()>
    Public Property ContextOptions As UInt16
        Get
            Return _ContextOptions
        End Get
        Set(ByVal value As UInt16)
            _ContextOptions = value
        End Set
    End Property
    Private _ContextOptions As UInt16

    ''' <summary>
    ''' Compared with the numeric ContextType values, so the default 0 means Machine.
    ''' </summary>
    <Schema.NotMapped()>
    Public Property ContextType As UInt16
        Get
            Return _ContextType
        End Get
        Set(ByVal value As UInt16)
            _ContextType = value
        End Set
    End Property
    Private _ContextType As UInt16

    <Schema.NotMapped()>
    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property
    Private _Password As String

    <Schema.NotMapped()>
    Public Property Port As UInt16
        Get
            Return _Port
        End Get
        Set(ByVal value As UInt16)
            _Port = value
        End Set
    End Property
    Private _Port As UInt16

    <Schema.NotMapped()>
    Public Property Server As String
        Get
            Return _Server
        End Get
        Set(ByVal value As String)
            _Server = value
        End Set
    End Property
    Private _Server As String

    <Schema.NotMapped()>
    Public Property Username As String
        Get
            Return _Username
        End Get
        Set(ByVal value As String)
            _Username = value
        End Set
    End Property
    Private _Username As String

#End Region ' Public Properties

    ''' <summary>
    ''' The unmapped strings start empty rather than Nothing, and the numbers start at 0.
    ''' </summary>
    Public Sub New()
        Me.ContainerDN = String.Empty
        Me.ContextOptions = 0US
        Me.ContextType = 0US
        Me.Password = String.Empty
        Me.Port = 0US
        Me.Server = String.Empty
        Me.Username = String.Empty
    End Sub

    ''' <summary>
    ''' Runs the defaults first, then copies the connection settings, display order and name; Iid,
    ''' Idisabled, BData and both timestamps keep their defaults.
    ''' </summary>
    Public Sub New(ucdm As Domain)
        Me.New()
        ContainerDN = ucdm.ContainerDN
        ContextOptions = ucdm.ContextOptions
        ContextType = ucdm.ContextType
        IdisplayOrder = ucdm.IdisplayOrder
        DomainName = ucdm.DomainName
        Password = ucdm.Password
        Port = ucdm.Port
        Server = ucdm.Server
        Username = ucdm.Username
    End Sub
End Class ' Domain

Public Class Gbl
    ''' <summary>
    ''' The members count 0 through 6 in order, then Server is set to 8, so no member has the value
    ''' 7.
    ''' </summary>
    Public Enum dlDom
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
    ''' The low members reuse the ContextOptions values 1, 2, 4, 8, 16 and 32; the VC members are
    ''' flags moved up by VCShift, e.g. 2 &lt;&lt; 6 = &amp;H80 and 4 &lt;&lt; 6 = &amp;H100.
    ''' </summary>
    <Flags()>
    Public Enum ssprContextOptions
        Negotiate = ContextOptions.Negotiate
        SimpleBind = ContextOptions.SimpleBind
        SSL = ContextOptions.SecureSocketLayer
        Signing = ContextOptions.Signing
        Sealing = ContextOptions.Sealing
        ServerBind = ContextOptions.ServerBind
        VCNegotiate = &H40  ' Negotating for AM.ValidateCredentials has a different value
        VCSimpleBind = ContextOptions.SimpleBind << 6
        VCSSL = ContextOptions.SecureSocketLayer << 6
        COMask = &H3F   ' Matches all lower bits
        ''' <summary>
        ''' &amp;H1C0 is &amp;H40 + &amp;H80 + &amp;H100, the three VC bits.
        ''' </summary>
        VCMask = &H1C0
        VCShift = 6
    End Enum

End Class ' Gbl
