''' <summary>
''' Holds one canned question record as a set of independent read/write properties, each kept in its
''' own private backing field with no validation or change tracking. Setting one property never
''' touches another, so nothing here keeps related values, such as a value and its Mod date, in
''' step.
''' </summary>
Public Class CannedQuestion
    ''' <summary>
    ''' No range check is made, so zero, negative or duplicate IDs are stored as given.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property
    Private _ID As Integer
    Public Property Disabled() As Boolean
        Get
            Return _Disabled
        End Get
        Set(value As Boolean)
            _Disabled = value
        End Set
    End Property
    Private _Disabled As Boolean
    Public Property DisplayOrder() As Integer
        Get
            Return _DisplayOrder
        End Get
        Set(value As Integer)
            _DisplayOrder = value
        End Set
    End Property
    Private _DisplayOrder As Integer
    ''' <summary>
    ''' String defaults to Nothing and the setter accepts any value, so this can read as Nothing
    ''' until assigned.
    ''' </summary>
    Public Property Question() As String
        Get
            Return _Question
        End Get
        Set(value As String)
            _Question = value
        End Set
    End Property
    Private _Question As String
    ''' <summary>
    ''' The class never adds to this count itself; any change is a plain assignment by the caller.
    ''' </summary>
    Public Property UsedCount() As Integer
        Get
            Return _UsedCount
        End Get
        Set(value As Integer)
            _UsedCount = value
        End Set
    End Property
    Private _UsedCount As Integer
    ''' <summary>
    ''' Date is a value type, so this and the other plain Date properties read as Date.MinValue
    ''' until assigned, never Nothing.
    ''' </summary>
    Public Property ModQuest() As Date
        Get
            Return _ModQuest
        End Get
        Set(value As Date)
            _ModQuest = value
        End Set
    End Property
    Private _ModQuest As Date
    Public Property ModDisab() As Date
        Get
            Return _ModDisab
        End Get
        Set(value As Date)
            _ModDisab = value
        End Set
    End Property
    Private _ModDisab As Date
    Public Property ModDispOrd() As Date
        Get
            Return _ModDispOrd
        End Get
        Set(value As Date)
            _ModDispOrd = value
        End Set
    End Property
    Private _ModDispOrd As Date
    Public Property ModUsed() As Date
        Get
            Return _ModUsed
        End Get
        Set(value As Date)
            _ModUsed = value
        End Set
    End Property
    Private _ModUsed As Date
    Public Property CreateTime() As Date
        Get
            Return _CreateTime
        End Get
        Set(value As Date)
            _CreateTime = value
        End Set
    End Property
    Private _CreateTime As Date
    ''' <summary>
    ''' Unlike the other dates this one is Nullable, so an unset value has HasValue False; check
    ''' HasValue before reading Value.
    ''' </summary>
    Public Property DeleteTime() As Nullable(Of Date)
        Get
            Return _DeleteTime
        End Get
        Set(value As Nullable(Of Date))
            _DeleteTime = value
        End Set
    End Property
    Private _DeleteTime As Nullable(Of Date)

End Class
