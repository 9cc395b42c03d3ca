''' <summary>
''' Groups nested record types. UserRec carries one user's IDs, user and domain names, two email
''' addresses, two lockout dates, and lists of UQ items and session ID strings. Callers fill it
''' either through the eight-argument constructor or property by property after the empty one.
''' </summary>
Public Class DB
#Region "Classes"
    Public Class UserRec
        Private _userID As Integer
        Private _domID As Integer
        ''' <summary>
        ''' The four strings start as String.Empty, so their getters return an empty string rather
        ''' than Nothing until they are set.
        ''' </summary>
        Private _emailMain As String = String.Empty
        Private _emailAddl As String = String.Empty
        Private _UName As String = String.Empty
        Private _DName As String = String.Empty
        Private _lockoutTimeReset As Date
        Private _lockoutTimeSetup As Date
        Public Property UserID As Integer
            Get
                Return _userID
            End Get
            Set(Value As Integer)
                ' The inequality guard leaves the stored value the same as a plain assignment
                ' would, because the property raises no change notification.
                If _userID <> Value Then _userID = Value
            End Set
        End Property
        Public Property domId As Integer
            Get
                Return _domID
            End Get
            Set(Value As Integer)
                If _domID <> Value Then _domID = Value
            End Set
        End Property


        ''' <summary>
        ''' Default User Email
        ''' </summary>
        Public Property EmailMain As String
            Get
                Return _emailMain
            End Get
            Set(value As String)
                ' VB's <> treats Nothing and "" as equal, so assigning Nothing while the field
                ' holds "" leaves "" in place.
                If value <> _emailMain Then _emailMain = value
            End Set
        End Property
        ''' <summary>
        ''' Additional User email as set by user
        ''' </summary>
        Public Property EmailAddl As String
            Get
                Return _emailAddl
            End Get
            Set(value As String)
                If value <> _emailAddl Then _emailAddl = value
            End Set
        End Property

        ''' <summary>
        ''' User Name
        ''' </summary>
        Public Property Name As String
            Get
                Return _UName
            End Get
            Set(value As String)
                If _UName <> value Then _UName = value
            End Set
        End Property
        ''' <summary>
        ''' Domain Name
        ''' </summary>
        Public Property Domain As String
            Get
                Return _DName
            End Get
            Set(value As String)
                If _DName <> value Then _DName = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other setters, the lockout dates are assigned unconditionally.
        ''' </summary>
        Public Property LockoutTimeReset As Date
            Get
                Return _lockoutTimeReset
            End Get

            Set(value As Date)
                _lockoutTimeReset = value
            End Set
        End Property

        Public Property LockoutTimeSetup As Date
            Get
                Return _lockoutTimeSetup
            End Get

            Set(value As Date)
                _lockoutTimeSetup = value
            End Set
        End Property

        ''' <summary>
        ''' Each instance gets its own empty lists, but as public fields they can be replaced or
        ''' shared by callers.
        ''' </summary>
        Public UQs As New List(Of UQ)
        Public SessIDs As New List(Of String)

        ''' <summary>
        ''' Leaves both IDs at 0, the strings empty and both dates at Date's default value.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(UID As Integer, DID As Integer, DName As String, UName As String, EMailMain As String, EmailAddl As String, LockoutTimeReset As Date, LockoutTimeSetup As Date)
            MyBase.New()
            Me.UserID = UID
            Me.domId = DID
            Me.Domain = DName
            Me.Name = UName
            Me.EmailMain = EMailMain
            Me.EmailAddl = EmailAddl
            ' Writing the backing fields directly has the same effect as the setters, which only
            ' assign.
            Me._lockoutTimeReset = LockoutTimeReset
            Me._lockoutTimeSetup = LockoutTimeSetup
        End Sub
    End Class


#End Region ' classes

End Class
