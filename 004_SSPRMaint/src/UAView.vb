' Same shape as UAV but keyed by UID instead of ID; Refnum is again the only nullable value-typed
' property.
Partial Public Class UAView
    Public Property UID As Integer
    Public Property Code As Integer
    Public Property Txt As String
    Public Property AccessTime As Date
    Public Property Refnum As Nullable(Of Integer)
    Public Property IPAddr As String
    Public Property Comment As String

End Class
