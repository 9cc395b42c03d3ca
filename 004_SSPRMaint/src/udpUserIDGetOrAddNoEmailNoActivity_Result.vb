' Holds RetID, RetDomID, RetUserName, nullable status and RetNewFlag integers, and the strings
' RetEM and RetEMAddl; any integer may be Nothing.
Partial Public Class udpUserIDGetOrAddNoEmailNoActivity_Result
    Public Property RetID As Nullable(Of Integer)

    Public Property RetDomID As Nullable(Of Integer)

    Public Property RetUserName As String

    Public Property RetStsValue As Nullable(Of Integer)

    Public Property RetNewFlag As Nullable(Of Integer)

    Public Property RetEM As String

    Public Property RetEMAddl As String
End Class
