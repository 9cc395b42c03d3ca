''' <summary>
''' Puts one user's SSPR and Windows data side by side: creation dates, existence and newer flags,
''' disabled flags, emails, user id and name, a disposition text and a question count.
''' </summary>
Public Class uInfo
    Public Property SSPRCreated As Date
    Public Property WinCreated As Date
    Public Property WinExists As Boolean
    Public Property WinNewer As Boolean
    Public Property SSPRDisabled As Boolean
    Public Property WinDisabled As Boolean
    Public Property DomainID As Integer
    Public Property EmailMain As String
    Public Property WinEmail As String
    Public Property EmailAddl As String
    Public Property UID As Integer
    Public Property UserName As String
    Public Property Disposition As String
    Public Property SQCount As Integer
End Class
