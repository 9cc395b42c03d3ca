' Carries one record: RetID, RetDomID, RetUserName, two email strings, a disabled flag, four
' dates, RetQCnt and two status values. Every value-typed property is nullable, so check HasValue
' before reading Value.
Partial Public Class udpUserGetByIDQcnt_Result
    Public Property RetEmailAddl As String

    Public Property RetEmailMain As String

    Public Property RetDisabled As Nullable(Of Boolean)

    Public Property RetModified As Nullable(Of Date)

    Public Property RetCreated As Nullable(Of Date)

    Public Property RetLockoutTimeReset As Nullable(Of Date)

    Public Property RetLockoutTimeSetup As Nullable(Of Date)

    Public Property RetQCnt As Nullable(Of Integer)

    Public Property RetStsValue As Nullable(Of Integer)

    Public Property RetStsValue2 As Nullable(Of Integer)

    Public Property RetDomID As Nullable(Of Integer)

    Public Property RetID As Nullable(Of Integer)

    Public Property RetUserName As String

End Class
