Public Class udpUserLockoutReset_Result
    ''' <summary>
    ''' Nullable, so a missing status or found flag stays Nothing rather than zero or False.
    ''' </summary>
    Public Property RetStsValue As Integer?
    Public Property RetFound As Boolean?
End Class

Public Class UQ 'get all information on a user question for a questionID
    Public Property QID As Integer
    Public Property QText As String
    Public Property QAnsMd5 As Byte()
    Public Property QHint As String
    Public Property CQQID As Integer
    Public Property Bdata As Byte()
End Class

Public Class UQExt 'views and returns a few user question properties from QID
    Public Property QID As Integer
    Public Property QText As String
    Public Property QHint As String
    Public Property QTip As String
End Class
