''' <summary>
''' Carries two Integer IDs, two strings and a byte array as one record.
''' </summary>
Public Class QView
    Public Property UID As Integer
    Public Property DNam As String
    Public Property UNam As String
    Public Property QID As Integer
    Public Property BData As Byte()
End Class
