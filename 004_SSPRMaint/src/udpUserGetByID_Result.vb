' A smaller record than udpUserGetByIDQcnt_Result, with no disabled flag, created or modified
' dates, RetQCnt or RetStsValue2; its integers and dates stay nullable.
Partial Public Class udpUserGetByID_Result
    Public Property RetID As Nullable(Of Integer)

    Public Property RetStsValue As Nullable(Of Integer)

    Public Property RetEmailAddl As String

    Public Property RetEmailMain As String

    Public Property RetUserName As String

    Public Property RetDomID As Nullable(Of Integer)

    Public Property RetLockoutTimeReset As Nullable(Of Date)

    Public Property RetLockoutTimeSetup As Nullable(Of Date)
End Class
