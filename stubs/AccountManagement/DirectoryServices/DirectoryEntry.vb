' Stand-in for System.DirectoryServices (part of the Active Directory stand-in in
' stubs/AccountManagement): the DirectoryEntry that UserPrincipal.GetUnderlyingObject returns, with
' the property cache the code reads (whenCreated, mail), and the exception it catches. Mono's own
' DirectoryEntry fetches its properties from an LDAP server and cannot be filled without one.

Public Class DirectoryEntry
    Public ReadOnly Property Properties As New PropertyCollection()
End Class

Public Class PropertyCollection
    Private ReadOnly _values As New Dictionary(Of String, PropertyValueCollection)(StringComparer.OrdinalIgnoreCase)

    ' Gives the values of a property; a property not yet held is added empty, as on a real entry.
    Default Public ReadOnly Property Item(propertyName As String) As PropertyValueCollection
        Get
            If Not _values.ContainsKey(propertyName) Then _values(propertyName) = New PropertyValueCollection()
            Return _values(propertyName)
        End Get
    End Property

    Public Function Contains(propertyName As String) As Boolean
        Return _values.ContainsKey(propertyName) AndAlso _values(propertyName).Value IsNot Nothing
    End Function
End Class

Public Class PropertyValueCollection
    Public Property Value As Object
End Class

Public Class DirectoryServicesCOMException
    Inherits Runtime.InteropServices.COMException

    Public Sub New(message As String, errorCode As Integer, extendedError As Integer)
        MyBase.New(message, errorCode)
        Me.ExtendedError = extendedError
    End Sub

    Public ReadOnly Property ExtendedError As Integer
End Class
