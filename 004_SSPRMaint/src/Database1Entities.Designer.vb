Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Public Class Database1Entities
    Inherits DbContext

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    Public Sub New()
        MyBase.New("name=Database1Entities")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property CannedQuestions() As DbSet(Of CannedQuestion)
    Public Overridable Property Configs() As DbSet(Of Config)
    Public Overridable Property QViews() As DbSet(Of QView)
    Public Overridable Property UserActivities() As DbSet(Of UserActivity)
    Public Overridable Property SecurityQuestions() As DbSet(Of SecurityQuestion)
    Public Overridable Property DomainAliases() As DbSet(Of DomainAlias)
    Public Overridable Property Users() As DbSet(Of User)
    Public Overridable Property Domains() As DbSet(Of Domain)
    Public Overridable Property UAViews() As DbSet(Of UAView)

    Public Overridable Function udpCQInsert(question As String, disabled As Nullable(Of Boolean), displayOrder As Nullable(Of Integer), rowsAfftd As ObjectParameter) As ObjectResult(Of udpCQInsert_Result)
        Dim questionParameter As ObjectParameter = If(question IsNot Nothing, New ObjectParameter("Question", question), New ObjectParameter("Question", GetType(String)))

        Dim disabledParameter As ObjectParameter = If(disabled.HasValue, New ObjectParameter("Disabled", disabled), New ObjectParameter("Disabled", GetType(Boolean)))

        Dim displayOrderParameter As ObjectParameter = If(displayOrder.HasValue, New ObjectParameter("DisplayOrder", displayOrder), New ObjectParameter("DisplayOrder", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpCQInsert_Result)("udpCQInsert", questionParameter, disabledParameter, displayOrderParameter, rowsAfftd)
    End Function

    Public Overridable Function udpConfigSet(iD As Nullable(Of Integer), bValue As Byte()) As ObjectResult(Of udpConfigSet_Result)
        Dim iDParameter As ObjectParameter = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Integer)))

        Dim bValueParameter As ObjectParameter = If(bValue IsNot Nothing, New ObjectParameter("BValue", bValue), New ObjectParameter("BValue", GetType(Byte())))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpConfigSet_Result)("udpConfigSet", iDParameter, bValueParameter)
    End Function

    Public Overridable Function udpDomainUpsert(domNam As String, disabled As Nullable(Of Boolean), displayOrder As Nullable(Of Integer), bData As Byte(), rowsAffected As ObjectParameter) As ObjectResult(Of udpDomainUpsert_Result)
        Dim domNamParameter As ObjectParameter = If(domNam IsNot Nothing, New ObjectParameter("DomNam", domNam), New ObjectParameter("DomNam", GetType(String)))

        Dim disabledParameter As ObjectParameter = If(disabled.HasValue, New ObjectParameter("Disabled", disabled), New ObjectParameter("Disabled", GetType(Boolean)))

        Dim displayOrderParameter As ObjectParameter = If(displayOrder.HasValue, New ObjectParameter("DisplayOrder", displayOrder), New ObjectParameter("DisplayOrder", GetType(Integer)))

        Dim bDataParameter As ObjectParameter = If(bData IsNot Nothing, New ObjectParameter("BData", bData), New ObjectParameter("BData", GetType(Byte())))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpDomainUpsert_Result)("udpDomainUpsert", domNamParameter, disabledParameter, displayOrderParameter, bDataParameter, rowsAffected)
    End Function

    Public Overridable Function udpDomainAliasUpsert(domID As Nullable(Of Integer), aliasNam As String, displayOrder As Nullable(Of Integer), disabled As Nullable(Of Boolean), rowsAffected As ObjectParameter) As ObjectResult(Of udpDomainAliasUpsert_Result)
        Dim domIDParameter As ObjectParameter = If(domID.HasValue, New ObjectParameter("DomID", domID), New ObjectParameter("DomID", GetType(Integer)))

        Dim aliasNamParameter As ObjectParameter = If(aliasNam IsNot Nothing, New ObjectParameter("AliasNam", aliasNam), New ObjectParameter("AliasNam", GetType(String)))

        Dim displayOrderParameter As ObjectParameter = If(displayOrder.HasValue, New ObjectParameter("DisplayOrder", displayOrder), New ObjectParameter("DisplayOrder", GetType(Integer)))

        Dim disabledParameter As ObjectParameter = If(disabled.HasValue, New ObjectParameter("Disabled", disabled), New ObjectParameter("Disabled", GetType(Boolean)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpDomainAliasUpsert_Result)("udpDomainAliasUpsert", domIDParameter, aliasNamParameter, displayOrderParameter, disabledParameter, rowsAffected)
    End Function

    Public Overridable Function udpCQUsageUpdate(cQID As Nullable(Of Integer), incVal As Nullable(Of Integer), rowsAfftd As ObjectParameter) As Integer
        Dim cQIDParameter As ObjectParameter = If(cQID.HasValue, New ObjectParameter("CQID", cQID), New ObjectParameter("CQID", GetType(Integer)))

        Dim incValParameter As ObjectParameter = If(incVal.HasValue, New ObjectParameter("IncVal", incVal), New ObjectParameter("IncVal", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("udpCQUsageUpdate", cQIDParameter, incValParameter, rowsAfftd)
    End Function

    Public Overridable Function udpQUpsert(qID As Nullable(Of Integer), userID As Nullable(Of Integer), ipAddr As String, bData As Byte()) As ObjectResult(Of udpQUpsert_Result)
        Dim qIDParameter As ObjectParameter = If(qID.HasValue, New ObjectParameter("QID", qID), New ObjectParameter("QID", GetType(Integer)))

        Dim userIDParameter As ObjectParameter = If(userID.HasValue, New ObjectParameter("UserID", userID), New ObjectParameter("UserID", GetType(Integer)))

        Dim ipAddrParameter As ObjectParameter = If(ipAddr IsNot Nothing, New ObjectParameter("IpAddr", ipAddr), New ObjectParameter("IpAddr", GetType(String)))

        Dim bDataParameter As ObjectParameter = If(bData IsNot Nothing, New ObjectParameter("BData", bData), New ObjectParameter("BData", GetType(Byte())))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpQUpsert_Result)("udpQUpsert", qIDParameter, userIDParameter, ipAddrParameter, bDataParameter)
    End Function

    Public Overridable Function udpDomainUpdate(domID As Nullable(Of Integer), domNam As String, disabled As Nullable(Of Boolean), displayOrder As Nullable(Of Integer), bData As Byte(), rowsAffected As ObjectParameter) As ObjectResult(Of udpDomainUpdate_Result)
        Dim domIDParameter As ObjectParameter = If(domID.HasValue, New ObjectParameter("DomID", domID), New ObjectParameter("DomID", GetType(Integer)))

        Dim domNamParameter As ObjectParameter = If(domNam IsNot Nothing, New ObjectParameter("DomNam", domNam), New ObjectParameter("DomNam", GetType(String)))

        Dim disabledParameter As ObjectParameter = If(disabled.HasValue, New ObjectParameter("Disabled", disabled), New ObjectParameter("Disabled", GetType(Boolean)))

        Dim displayOrderParameter As ObjectParameter = If(displayOrder.HasValue, New ObjectParameter("DisplayOrder", displayOrder), New ObjectParameter("DisplayOrder", GetType(Integer)))

        Dim bDataParameter As ObjectParameter = If(bData IsNot Nothing, New ObjectParameter("BData", bData), New ObjectParameter("BData", GetType(Byte())))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpDomainUpdate_Result)("udpDomainUpdate", domIDParameter, domNamParameter, disabledParameter, displayOrderParameter, bDataParameter, rowsAffected)
    End Function

    Public Overridable Function udpCQDelete(qID As Nullable(Of Integer), rowsAfftd As ObjectParameter) As Integer
        Dim qIDParameter As ObjectParameter = If(qID.HasValue, New ObjectParameter("QID", qID), New ObjectParameter("QID", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("udpCQDelete", qIDParameter, rowsAfftd)
    End Function

    Public Overridable Function udpUserGetByID(uID As Nullable(Of Integer)) As ObjectResult(Of udpUserGetByID_Result)
        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserGetByID_Result)("udpUserGetByID", uIDParameter)
    End Function

    Public Overridable Function udpUsersEmailsQs(uID As Nullable(Of Integer)) As ObjectResult(Of udpUsersEmailsQs_Result)
        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUsersEmailsQs_Result)("udpUsersEmailsQs", uIDParameter)
    End Function

    Public Overridable Function udpQDelete(qID As Nullable(Of Integer), uID As Nullable(Of Integer), cQID As Nullable(Of Integer), ipAddr As String, rowsAfftd As ObjectParameter) As ObjectResult(Of udpQDelete_Result)
        Dim qIDParameter As ObjectParameter = If(qID.HasValue, New ObjectParameter("QID", qID), New ObjectParameter("QID", GetType(Integer)))

        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Dim cQIDParameter As ObjectParameter = If(cQID.HasValue, New ObjectParameter("CQID", cQID), New ObjectParameter("CQID", GetType(Integer)))

        Dim ipAddrParameter As ObjectParameter = If(ipAddr IsNot Nothing, New ObjectParameter("IpAddr", ipAddr), New ObjectParameter("IpAddr", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpQDelete_Result)("udpQDelete", qIDParameter, uIDParameter, cQIDParameter, ipAddrParameter, rowsAfftd)
    End Function

    Public Overridable Function udpCQUpdate(iD As Nullable(Of Integer), question As String, disabled As Nullable(Of Boolean), displayOrder As Nullable(Of Integer), usedCount As Nullable(Of Integer), rowsAfftd As ObjectParameter) As ObjectResult(Of udpCQUpdate_Result)
        Dim iDParameter As ObjectParameter = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Integer)))

        Dim questionParameter As ObjectParameter = If(question IsNot Nothing, New ObjectParameter("Question", question), New ObjectParameter("Question", GetType(String)))

        Dim disabledParameter As ObjectParameter = If(disabled.HasValue, New ObjectParameter("Disabled", disabled), New ObjectParameter("Disabled", GetType(Boolean)))

        Dim displayOrderParameter As ObjectParameter = If(displayOrder.HasValue, New ObjectParameter("DisplayOrder", displayOrder), New ObjectParameter("DisplayOrder", GetType(Integer)))

        Dim usedCountParameter As ObjectParameter = If(usedCount.HasValue, New ObjectParameter("UsedCount", usedCount), New ObjectParameter("UsedCount", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpCQUpdate_Result)("udpCQUpdate", iDParameter, questionParameter, disabledParameter, displayOrderParameter, usedCountParameter, rowsAfftd)
    End Function

    Public Overridable Function udpSQsDelete(uID As Nullable(Of Integer), ipAddr As String) As ObjectResult(Of udpSQsDelete_Result)
        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Dim ipAddrParameter As ObjectParameter = If(ipAddr IsNot Nothing, New ObjectParameter("IpAddr", ipAddr), New ObjectParameter("IpAddr", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpSQsDelete_Result)("udpSQsDelete", uIDParameter, ipAddrParameter)
    End Function

    Public Overridable Function udpUserDelete(uID As Nullable(Of Integer)) As ObjectResult(Of udpUserDelete_Result)
        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserDelete_Result)("udpUserDelete", uIDParameter)
    End Function

    Public Overridable Function udpUserActivityDelete(uID As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("udpUserActivityDelete", uIDParameter)
    End Function

    Public Overridable Function udpUserGetByNameQcnt(uNam As String, domID As Nullable(Of Integer)) As ObjectResult(Of udpUserGetByNameQcnt_Result)
        Dim uNamParameter As ObjectParameter = If(uNam IsNot Nothing, New ObjectParameter("UNam", uNam), New ObjectParameter("UNam", GetType(String)))

        Dim domIDParameter As ObjectParameter = If(domID.HasValue, New ObjectParameter("DomID", domID), New ObjectParameter("DomID", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserGetByNameQcnt_Result)("udpUserGetByNameQcnt", uNamParameter, domIDParameter)
    End Function

    Public Overridable Function udpUserEnable(uID As Nullable(Of Integer), ipAddr As String) As ObjectResult(Of udpUserEnable_Result)
        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Dim ipAddrParameter As ObjectParameter = If(ipAddr IsNot Nothing, New ObjectParameter("IpAddr", ipAddr), New ObjectParameter("IpAddr", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserEnable_Result)("udpUserEnable", uIDParameter, ipAddrParameter)
    End Function

    Public Overridable Function udpUserDisable(uID As Nullable(Of Integer), ipAddr As String) As ObjectResult(Of udpUserDisable_Result)
        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Dim ipAddrParameter As ObjectParameter = If(ipAddr IsNot Nothing, New ObjectParameter("IpAddr", ipAddr), New ObjectParameter("IpAddr", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserDisable_Result)("udpUserDisable", uIDParameter, ipAddrParameter)
    End Function

    Public Overridable Function udpGetEmailSettings() As ObjectResult(Of udpGetEmailSettings_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpGetEmailSettings_Result)("udpGetEmailSettings")
    End Function

    Public Overridable Function udpClearUserLockoutReset(userID As Nullable(Of Integer), lockoutTime As Nullable(Of Date), iPAddr As String) As ObjectResult(Of udpClearUserLockoutReset_Result)
        Dim userIDParameter As ObjectParameter = If(userID.HasValue, New ObjectParameter("UserID", userID), New ObjectParameter("UserID", GetType(Integer)))

        Dim lockoutTimeParameter As ObjectParameter = If(lockoutTime.HasValue, New ObjectParameter("LockoutTime", lockoutTime), New ObjectParameter("LockoutTime", GetType(Date)))

        Dim iPAddrParameter As ObjectParameter = If(iPAddr IsNot Nothing, New ObjectParameter("IPAddr", iPAddr), New ObjectParameter("IPAddr", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpClearUserLockoutReset_Result)("udpClearUserLockoutReset", userIDParameter, lockoutTimeParameter, iPAddrParameter)
    End Function

    Public Overridable Function udpClearUserLockoutSetup(userID As Nullable(Of Integer), lockoutTime As Nullable(Of Date), iPAddr As String) As ObjectResult(Of udpClearUserLockoutSetup_Result)
        Dim userIDParameter As ObjectParameter = If(userID.HasValue, New ObjectParameter("UserID", userID), New ObjectParameter("UserID", GetType(Integer)))

        Dim lockoutTimeParameter As ObjectParameter = If(lockoutTime.HasValue, New ObjectParameter("LockoutTime", lockoutTime), New ObjectParameter("LockoutTime", GetType(Date)))

        Dim iPAddrParameter As ObjectParameter = If(iPAddr IsNot Nothing, New ObjectParameter("IPAddr", iPAddr), New ObjectParameter("IPAddr", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpClearUserLockoutSetup_Result)("udpClearUserLockoutSetup", userIDParameter, lockoutTimeParameter, iPAddrParameter)
    End Function

    Public Overridable Function udpUserGetByIDQcnt(uID As Nullable(Of Integer)) As ObjectResult(Of udpUserGetByIDQcnt_Result)
        Dim uIDParameter As ObjectParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserGetByIDQcnt_Result)("udpUserGetByIDQcnt", uIDParameter)
    End Function

    Public Overridable Function udpUserIDGetOrAddNoEmailNoActivity(userNam As String, aliasNam As String) As ObjectResult(Of udpUserIDGetOrAddNoEmailNoActivity_Result)
        Dim userNamParameter As ObjectParameter = If(userNam IsNot Nothing, New ObjectParameter("UserNam", userNam), New ObjectParameter("UserNam", GetType(String)))

        Dim aliasNamParameter As ObjectParameter = If(aliasNam IsNot Nothing, New ObjectParameter("AliasNam", aliasNam), New ObjectParameter("AliasNam", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserIDGetOrAddNoEmailNoActivity_Result)("udpUserIDGetOrAddNoEmailNoActivity", userNamParameter, aliasNamParameter)
    End Function

End Class
