''' <summary>
''' Holds one user's record in the nested UserRec class: two ids, user and domain names, two email
''' addresses and two lockout times behind properties, plus lists for that user's UQ entries and
''' session ID strings. A record is filled either by the eight-argument constructor or by setting
''' properties one at a time after the empty constructor.
''' </summary>
Public Class DB
    Public Class UserRec
        Private _emailMain As String = String.Empty
        Private _emailAddl As String = String.Empty
        Private _UName As String = String.Empty
        Private _DName As String = String.Empty
        Private _userID As Int32
        Private _domID As Int32
        Private _lockoutTimeReset As Date                   'the earliest reset time
        Private _lockoutTimeSetup As Date                   'the earliest setup time

        '============= PROPERTIES
        Public Property UserID() As Int32
            Get
                Return _userID
            End Get
            Set(ByVal value As Int32)
                ' The compare only skips storing an equal value, so the outcome is the same as a
                ' plain assignment; the other guarded setters below work the same way.
                If _userID <> value Then _userID = value
            End Set
        End Property
        Public Property domId As Int32
            Get
                Return _domID
            End Get
            Set(ByVal value As Int32)
                If _domID <> value Then _domID = value
            End Set
        End Property
        Public Property EmailMain() As String
            Get
                ' Each read of EmailMain writes the address to the Info log, so code that reads it
                ' repeatedly produces one log entry per read.
                Log4.Info("UserRec EmailMain Get returning: " & _emailMain)
                Return _emailMain
            End Get
            Set(ByVal value As String)
                ' Logged before the compare, so every set is logged even when the value stays the
                ' same.
                Log4.Info("EmailMain Prop Set from: |" & _emailMain & "| to: |" & value & "|")
                ' VB string comparison treats Nothing as equal to String.Empty, so setting Nothing
                ' while the field is still empty keeps String.Empty; EmailAddl behaves the same.
                If value <> _emailMain Then _emailMain = value
            End Set
        End Property
        Public Property EmailAddl() As String
            Get
                Return _emailAddl
            End Get
            Set(ByVal value As String)
                If value <> _emailAddl Then _emailAddl = value
            End Set
        End Property
        Public Property Name() As String
            Get
                Return _UName
            End Get
            Set(ByVal value As String)
                If _UName <> value Then _UName = value
            End Set
        End Property
        Public Property Domain() As String
            Get
                Return _DName
            End Get
            Set(ByVal value As String)
                If _DName <> value Then _DName = value
            End Set
        End Property
        ''' <summary>
        ''' Both lockout setters assign without a compare; a record built with the empty constructor
        ''' holds Date.MinValue here until it is set.
        ''' </summary>
        Public Property LockoutTimeReset() As Date
            Get
                Return _lockoutTimeReset
            End Get
            Set(ByVal value As Date)
                _lockoutTimeReset = value
            End Set
        End Property
        Public Property LockoutTimeSetup() As Date
            Get
                Return _lockoutTimeSetup
            End Get
            Set(ByVal value As Date)
                _lockoutTimeSetup = value
            End Set
        End Property

        '=================  'INSTANCE DATA
        Public UQs As New List(Of UQ)                           'list of questions and answers for this user
        ''' <summary>
        ''' Created with each instance and empty at first, like UQs above, so neither list is
        ''' Nothing unless a caller replaces these public fields.
        ''' </summary>
        Public SessIDs As New List(Of String)                   'list of (active and otherwise) session IDs for this user 


        '=============== METHODS
        Sub New()
        End Sub
        Public Sub New(ByVal UID As Int32, _
                       ByVal DID As Int32, _
                       ByVal DName As String, _
                       ByVal UName As String, _
                       ByVal EMailMain As String, _
                       ByVal EmailAddl As String, _
                       ByVal LockoutTimeReset As Date, _
                       ByVal LockoutTimeSetup As Date)
            'this is used when registering a new user
            UserID = UID
            domId = DID
            Me.Domain = DName
            Name = UName
            ' Me. is required because the parameters EMailMain and EmailAddl match the property
            ' names (VB names ignore case); without it the parameter would be assigned to itself.
            ' Going through the property also logs the set.
            Me.EmailMain = EMailMain
            Me.EmailAddl = EmailAddl
            ' The lockout parameters shadow their property names too, so the fields are written
            ' directly, which gives the same result as the unconditional setters.
            _lockoutTimeReset = LockoutTimeReset
            _lockoutTimeSetup = LockoutTimeSetup
        End Sub

    End Class

End Class
