' Entity Framework context over a database-first model. It exposes five entity sets and seven
' function imports. Each import wrapper turns its arguments into ObjectParameter values and runs
' through the underlying ObjectContext.ExecuteFunction. A Nothing argument becomes a typed
' parameter without a value, so the function receives a database null. The model is never built
' from code: its mapping comes from the metadata named in the connection string, and
' OnModelCreating refuses to run.
Option Strict On
Option Explicit On


Imports System
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Entity
Imports System.Data.Entity.Core.Common.CommandTrees.ExpressionBuilder
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class Database1Entities
    Inherits DbContext

    ''' <summary>
    ''' Accepts either a full connection string or the "name=..." form. For the mapping to load, it
    ''' must carry the model metadata; otherwise OnModelCreating throws on first use.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub
    Public Sub New()
        ' The "name=" prefix makes DbContext look up a connection string called Database1Entities
        ' in the application configuration and fail if none exists, instead of treating the text
        ' as a database name.
        MyBase.New("name=Database1Entities")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Runs only when EF falls back to building the model by Code First convention; throwing
        ' here stops it from inventing a model that differs from the mapped one.
        Throw New UnintentionalCodeFirstException()
    End Sub

    ''' <summary>
    ''' DbContext fills in these DbSet properties when it is constructed; Overridable lets derived
    ''' contexts or test doubles supply their own sets.
    ''' </summary>
    Public Overridable Property Configs() As DbSet(Of Config)

    Public Overridable Property Domains() As DbSet(Of Domain)

    Public Overridable Property QViews() As DbSet(Of QView)

    Public Overridable Property CannedQuestions() As DbSet(Of CannedQuestion)

    Public Overridable Property DomainAliases() As DbSet(Of DomainAlias)

    ''' <summary>
    ''' ExecuteFunction runs the import at once, and the returned ObjectResult can be enumerated
    ''' only once, so callers that reuse rows must copy them first. Parameter names must match those
    ''' declared for the import in the model.
    ''' </summary>
    Public Overridable Function udpUserActivity(userID As Integer?, actnum As Integer?, refnum As Integer?, iPAddr As String) As ObjectResult(Of udpUserActivity_Result)
        ' A typed parameter with no value is sent as null: userID = Nothing yields
        ' ObjectParameter("UserID", GetType(Integer)), while 5 yields a parameter whose value is
        ' 5.
        Dim userIDParameter = If(userID.HasValue, New ObjectParameter("UserID", userID), New ObjectParameter("UserID", GetType(Integer)))

        Dim actnumParameter = If(actnum.HasValue, New ObjectParameter("Actnum", actnum), New ObjectParameter("Actnum", GetType(Integer)))

        Dim refnumParameter = If(refnum.HasValue, New ObjectParameter("Refnum", refnum), New ObjectParameter("Refnum", GetType(Integer)))

        ' Strings are tested only for Nothing, so an empty string is passed as an empty value, not
        ' as null.
        Dim iPAddrParameter = If(iPAddr IsNot Nothing, New ObjectParameter("IPAddr", iPAddr), New ObjectParameter("IPAddr", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserActivity_Result)("udpUserActivity", userIDParameter, actnumParameter, refnumParameter, iPAddrParameter)
    End Function

    Public Overridable Function udpUserActivitySince(userID As Integer?, tarDate As Date?) As ObjectResult(Of udpUserActivitySince_Result)
        Dim userIDParameter = If(userID.HasValue, New ObjectParameter("UserID", userID), New ObjectParameter("UserID", GetType(Integer)))

        Dim tarDateParameter = If(tarDate.HasValue, New ObjectParameter("TarDate", tarDate), New ObjectParameter("TarDate", GetType(Date)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserActivitySince_Result)("udpUserActivitySince", userIDParameter, tarDateParameter)
    End Function

    Public Overridable Function udpUserGetByID(uID As Integer?) As ObjectResult(Of udpUserGetByID_Result)
        Dim uIDParameter = If(uID.HasValue, New ObjectParameter("UID", uID), New ObjectParameter("UID", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserGetByID_Result)("udpUserGetByID", uIDParameter)
    End Function

    Public Overridable Function udpUserIDGet(userNam As String, aliasNam As String) As ObjectResult(Of udpUserIDGet_Result)
        Dim userNamParameter = If(userNam IsNot Nothing, New ObjectParameter("UserNam", userNam), New ObjectParameter("UserNam", GetType(String)))

        Dim aliasNamParameter = If(aliasNam IsNot Nothing, New ObjectParameter("AliasNam", aliasNam), New ObjectParameter("AliasNam", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserIDGet_Result)("udpUserIDGet", userNamParameter, aliasNamParameter)
    End Function

    Public Overridable Function udpUserLockoutReset(userID As Integer?, lockoutTime As Date?) As ObjectResult(Of udpUserLockoutReset_Result)
        Dim userIDParameter = If(userID.HasValue, New ObjectParameter("UserID", userID), New ObjectParameter("UserID", GetType(Integer)))

        Dim lockoutTimeParameter = If(lockoutTime.HasValue, New ObjectParameter("LockoutTime", lockoutTime), New ObjectParameter("LockoutTime", GetType(Date)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserLockoutReset_Result)("udpUserLockoutReset", userIDParameter, lockoutTimeParameter)
    End Function

    Public Overridable Function udpGetEmailSettings() As ObjectResult(Of udpGetEmailSettings_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpGetEmailSettings_Result)("udpGetEmailSettings")
    End Function

    ''' <summary>
    ''' Takes the same arguments as udpUserIDGet but calls a separate import with its own result
    ''' type.
    ''' </summary>
    Public Overridable Function udpUserIDGet1(userNam As String, aliasNam As String) As ObjectResult(Of udpUserIDGet1_Result)
        Dim userNamParameter = If(userNam IsNot Nothing, New ObjectParameter("UserNam", userNam), New ObjectParameter("UserNam", GetType(String)))

        Dim aliasNamParameter = If(aliasNam IsNot Nothing, New ObjectParameter("AliasNam", aliasNam), New ObjectParameter("AliasNam", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserIDGet1_Result)("udpUserIDGet1", userNamParameter, aliasNamParameter)
    End Function

End Class
