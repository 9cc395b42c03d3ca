''' <summary>
''' Holds one question's id together with its text, hint and tip.
''' </summary>
Public Class UQExt
    Public Property QID As Integer
    Public Property QText As String
    Public Property QHint As String
    Public Property QTip As String
End Class
