''' <summary>
''' Holds six auto-implemented properties, two Integers, two Strings and two Byte arrays, without
''' validation; unset Strings and arrays stay Nothing.
''' </summary>
Public Class UQ
    Public Property QID As Integer
    Public Property QText As String
    Public Property QAnsMd5 As Byte()
    Public Property QHint As String
    Public Property CQQID As Integer
    Public Property Bdata As Byte()
End Class
