''' <summary>
''' Wraps UserRec, an in-memory record of one user: ids, user and domain names, two email addresses,
''' lockout times, a disabled flag, timestamps, and lists of UQ entries and session ids. The
''' properties are plain stores, apart from EmailMain, which writes an Info log entry on every read
''' and write.
''' </summary>
Public Class DB
    ''' <summary>
    ''' Holds data only and performs no database access itself; callers fill it either field by
    ''' field or through the full constructor.
    ''' </summary>
    Public Class UserRec
        Private _userID As Integer
        Public Property UserID As Integer
            Get
                Return _userID
            End Get
            Set(value As Integer)
                ' Assigns only when the value differs, which ends the same as assigning
                ' unconditionally, since nothing else reacts to the change.
                If (Not (_userID = value)) Then
                    _userID = value
                End If
            End Set
        End Property
        Private _domID As Integer
        Public Property domId As Integer
            Get
                Return _domID
            End Get
            Set(value As Integer)
                If (Not (_domID = value)) Then
                    _domID = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starts as String.Empty rather than Nothing, so an unset record reads back as an empty
        ''' address.
        ''' </summary>
        Private _emailMain As String = String.Empty
        Property EmailMain As String
            Get
                ' Every read is logged together with the address itself, so code that reads this
                ' often adds one log line per access.
                mLog4.Log4.Info("UserRec EmailMain Get returning: " + _emailMain)
                Return _emailMain
            End Get
            Set(value As String)
                ' Logs before the comparison, so even a set that changes nothing is recorded; the
                ' pipes make leading or trailing spaces in the old and new values visible.
                mLog4.Log4.Info("EmailMain Prop Set from: |" + _emailMain + "| to: |" + value + "|")
                ' VB string equality treats Nothing as equal to an empty string, so setting
                ' Nothing while the field is empty leaves it as String.Empty.
                If Not value = _emailMain Then
                    _emailMain = value
                End If
            End Set
        End Property

        Private _emailAddl As String = String.Empty
        Property EmailAddl As String
            Get
                Return _emailAddl
            End Get
            Set(value As String)
                If Not value = _emailAddl Then
                    _emailAddl = value
                End If
            End Set
        End Property

        Private _UName As String = String.Empty
        Property Name As String
            Get
                Return _UName
            End Get
            Set(value As String)
                If (Not (_UName = value)) Then
                    _UName = value
                End If
            End Set
        End Property
        Private _DName As String = String.Empty
        Property Domain As String
            Get
                Return _DName
            End Get
            Set(value As String)
                If (Not (_DName = value)) Then
                    _DName = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Has no change check; if never assigned, the value is DateTime.MinValue.
        ''' </summary>
        Private _lockoutTimeReset As DateTime
        Public Property LockoutTimeReset As DateTime
            Get
                Return _lockoutTimeReset
            End Get
            Set(value As DateTime)
                _lockoutTimeReset = value
            End Set
        End Property
        Private _lockoutTimeSetup As DateTime
        Public Property LockoutTimeSetup As DateTime
            Get
                Return _lockoutTimeSetup
            End Get
            Set(value As DateTime)
                _lockoutTimeSetup = value
            End Set
        End Property

        ''' <summary>
        ''' Both lists are created with the record and are public fields, so callers add to them
        ''' directly rather than replacing them.
        ''' </summary>
        Public UQs As New List(Of UQ)
        Public SessIDs As New List(Of String)

        ''' <summary>
        ''' Left as Nothing until an error is recorded, so code reading it must allow for Nothing as
        ''' well as text.
        ''' </summary>
        Private _ErrorText As String
        ' this is used for reporting errors back to UI for the Display method/the UserRecord list in the Display form
        Public Property ErrorText As String
            Get
                Return _ErrorText
            End Get
            Set(value As String)
                _ErrorText = value
            End Set
        End Property
        Private _Disabled As Boolean
        Public Property Disabled As Boolean
            Get
                Return _Disabled
            End Get
            Set(value As Boolean)
                _Disabled = value
            End Set
        End Property

        Private _ModDat As DateTime
        Public Property ModDat As DateTime
            Get
                Return _ModDat
            End Get
            Set(value As DateTime)
                _ModDat = value
            End Set
        End Property

        Private _CreDat As DateTime
        Public Property CreDat As DateTime
            Get
                Return _CreDat
            End Get
            Set(value As DateTime)
                _CreDat = value
            End Set
        End Property

        ''' <summary>
        ''' Leaves ids at 0, names and emails empty, dates at DateTime.MinValue and both lists
        ''' empty.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(UID As Integer, DID As Integer, DName As String, UName As String,
                       Disab As Boolean,
                       EMailMain As String, EmailAddl As String,
                       LockoutTimeReset As DateTime, LockoutTimeSetup As DateTime)
            Me.UserID = UID
            Me.domId = DID
            Me.Domain = DName
            Me.Name = UName
            Me.Disabled = Disab
            ' Goes through the property, so building a record writes one EmailMain log entry.
            Me.EmailMain = EMailMain
            Me.EmailAddl = EmailAddl
            ' Writes the backing fields directly; the result matches using the properties, whose
            ' setters only store the value.
            Me._lockoutTimeReset = LockoutTimeReset
            Me._lockoutTimeSetup = LockoutTimeSetup
        End Sub

    End Class
End Class
