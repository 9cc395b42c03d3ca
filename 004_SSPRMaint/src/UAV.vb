' Holds one record in read-write properties; Refnum alone among its value-typed properties may be
' Nothing.
Partial Public Class UAV
    Public Property ID As Integer
    Public Property Code As Integer
    Public Property Txt As String
    Public Property AccessTime As Date
    Public Property Refnum As Nullable(Of Integer)
    Public Property IPAddr As String
    Public Property Comment As String
End Class
