' One name and value string pair; either may be Nothing.
Partial Public Class udpGetEmailSettings_Result
    Public Property Name As String

    Public Property Value As String
End Class
