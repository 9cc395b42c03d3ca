' Like udpUserGetByIDQcnt_Result but without RetDomID or RetUserName, adding RetACnt and a third
' status value, RetStsValue3. All value-typed properties are nullable, so each may be Nothing and
' reading Value on an empty one throws.
Partial Public Class udpUserGetByNameQcnt_Result
    Public Property RetID As Nullable(Of Integer)

    Public Property RetEmailAddl As String

    Public Property RetEmailMain As String

    Public Property RetDisabled As Nullable(Of Boolean)

    Public Property RetModified As Nullable(Of Date)

    Public Property RetCreated As Nullable(Of Date)

    Public Property RetLockoutTimeReset As Nullable(Of Date)

    Public Property RetLockoutTimeSetup As Nullable(Of Date)

    Public Property RetQCnt As Nullable(Of Integer)

    Public Property RetACnt As Nullable(Of Integer)

    Public Property RetStsValue As Nullable(Of Integer)

    Public Property RetStsValue2 As Nullable(Of Integer)

    Public Property RetStsValue3 As Nullable(Of Integer)
End Class
