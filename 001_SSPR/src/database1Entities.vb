' Entity Framework context for a database-first model: it opens through a named or supplied
' connection string, exposes five entity sets and wraps stored procedures as methods. Each wrapper
' turns its arguments into ObjectParameter values, sending a typed parameter with no value for any
' Nothing or valueless argument so the procedure receives NULL, then runs the procedure through
' the underlying ObjectContext. Output parameters such as row counts are created by the caller and
' passed straight through, and the caller reads their Value afterwards. Code-first model building
' is blocked, so the model must come from mapping metadata named in the connection string.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Public Class Database1Entities
    Inherits DbContext

    ''' <summary>
    ''' The string must carry the EF model metadata as well as the database connection; a plain
    ''' provider string makes EF build a model from the classes, which reaches OnModelCreating and
    ''' throws.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub


    Public Sub New()
        ' The name= form makes EF look up the connection string named Database1Entities in the
        ' application configuration, and construction fails if it is absent.
        MyBase.New("name=Database1Entities")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' EF calls this only when it must derive the model from the classes, so throwing here
        ' stops the context from running against a model built by convention instead of the mapped
        ' one.
        Throw New UnintentionalCodeFirstException()
    End Sub

    ''' <summary>
    ''' DbContext fills these DbSet properties when the context is constructed; Overridable lets
    ''' subclasses or test code replace them.
    ''' </summary>
    Public Overridable Property CannedQuestions() As DbSet(Of CannedQuestion)
    Public Overridable Property Configs() As DbSet(Of Config)
    Public Overridable Property Domains() As DbSet(Of Domain)
    Public Overridable Property DomainAliases() As DbSet(Of DomainAlias)
    Public Overridable Property QViews() As DbSet(Of QView)

    Public Overridable Function udpCQInsert(question As String, disabled As Nullable(Of Boolean), displayOrder As Nullable(Of Integer), rowsAfftd As ObjectParameter) As ObjectResult(Of udpCQInsert_Result)
        ' A parameter created with only a type carries no value and reaches the procedure as NULL,
        ' so the parameter list has the same shape whether or not question was supplied; every
        ' wrapper here follows this pattern.
        Dim questionParameter As ObjectParameter = If(question IsNot Nothing, New ObjectParameter("Question", question), New ObjectParameter("Question", GetType(String)))

        Dim disabledParameter As ObjectParameter = If(disabled.HasValue, New ObjectParameter("Disabled", disabled), New ObjectParameter("Disabled", GetType(Boolean)))

        Dim displayOrderParameter As ObjectParameter = If(displayOrder.HasValue, New ObjectParameter("DisplayOrder", displayOrder), New ObjectParameter("DisplayOrder", GetType(Integer)))

        ' rowsAfftd is passed through unchanged; its Value is filled from the procedure's output
        ' once the returned ObjectResult has been read through, and an ObjectResult can be
        ' enumerated only once.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpCQInsert_Result)("udpCQInsert", questionParameter, disabledParameter, displayOrderParameter, rowsAfftd)
    End Function

    ''' <summary>
    ''' Unlike udpCQInsert, this also sends the key iD and usedCount, each as NULL when the Nullable
    ''' has no value.
    ''' </summary>
    Public Overridable Function udpCQUpdate(iD As Nullable(Of Integer), question As String, disabled As Nullable(Of Boolean), displayOrder As Nullable(Of Integer), usedCount As Nullable(Of Integer), rowsAfftd As ObjectParameter) As ObjectResult(Of udpCQUpdate_Result)
        Dim iDParameter As ObjectParameter = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Integer)))

        Dim questionParameter As ObjectParameter = If(question IsNot Nothing, New ObjectParameter("Question", question), New ObjectParameter("Question", GetType(String)))

        Dim disabledParameter As ObjectParameter = If(disabled.HasValue, New ObjectParameter("Disabled", disabled), New ObjectParameter("Disabled", GetType(Boolean)))

        Dim displayOrderParameter As ObjectParameter = If(displayOrder.HasValue, New ObjectParameter("DisplayOrder", displayOrder), New ObjectParameter("DisplayOrder", GetType(Integer)))

        Dim usedCountParameter As ObjectParameter = If(usedCount.HasValue, New ObjectParameter("UsedCount", usedCount), New ObjectParameter("UsedCount", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpCQUpdate_Result)("udpCQUpdate", iDParameter, questionParameter, disabledParameter, displayOrderParameter, usedCountParameter, rowsAfftd)
    End Function

    ''' <summary>
    ''' bValue is sent as a binary parameter; Nothing becomes NULL rather than an empty array.
    ''' </summary>
    Public Overridable Function udpConfigSet(iD As Nullable(Of Integer), bValue As Byte()) As ObjectResult(Of udpConfigSet_Result)
        Dim iDParameter As ObjectParameter = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Integer)))

        Dim bValueParameter As ObjectParameter = If(bValue IsNot Nothing, New ObjectParameter("BValue", bValue), New ObjectParameter("BValue", GetType(Byte())))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpConfigSet_Result)("udpConfigSet", iDParameter, bValueParameter)
    End Function

    ''' <summary>
    ''' Differs from udpDomainUpdate further down only in taking no domID, so the procedure receives
    ''' the domain by name alone; rowsAffected is passed through as in the other wrappers.
    ''' </summary>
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

    ''' <summary>
    ''' Takes no output parameter, so any result comes back only through the returned rows.
    ''' </summary>
    Public Overridable Function udpUserIDGetOrAddNoEmailNoActivity(userNam As String, aliasNam As String) As ObjectResult(Of udpUserIDGetOrAddNoEmailNoActivity_Result)
        Dim userNamParameter As ObjectParameter = If(userNam IsNot Nothing, New ObjectParameter("UserNam", userNam), New ObjectParameter("UserNam", GetType(String)))

        Dim aliasNamParameter As ObjectParameter = If(aliasNam IsNot Nothing, New ObjectParameter("AliasNam", aliasNam), New ObjectParameter("AliasNam", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpUserIDGetOrAddNoEmailNoActivity_Result)("udpUserIDGetOrAddNoEmailNoActivity", userNamParameter, aliasNamParameter)
    End Function

    ''' <summary>
    ''' Uses the non-generic ExecuteFunction, which runs the procedure at once and returns the
    ''' affected-row count as an Integer instead of rows; rowsAfftd is passed through as well.
    ''' </summary>
    Public Overridable Function udpCQUsageUpdate(cQID As Nullable(Of Integer), incVal As Nullable(Of Integer), rowsAfftd As ObjectParameter) As Integer
        Dim cQIDParameter As ObjectParameter = If(cQID.HasValue, New ObjectParameter("CQID", cQID), New ObjectParameter("CQID", GetType(Integer)))

        Dim incValParameter As ObjectParameter = If(incVal.HasValue, New ObjectParameter("IncVal", incVal), New ObjectParameter("IncVal", GetType(Integer)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("udpCQUsageUpdate", cQIDParameter, incValParameter, rowsAfftd)
    End Function

    ''' <summary>
    ''' qID and userID may each be Nothing and are then sent as NULL; bData goes as a binary value,
    ''' NULL when Nothing.
    ''' </summary>
    Public Overridable Function udpQUpsert(qID As Nullable(Of Integer), userID As Nullable(Of Integer), bData As Byte()) As ObjectResult(Of udpQUpsert_Result)
        Dim qIDParameter As ObjectParameter = If(qID.HasValue, New ObjectParameter("QID", qID), New ObjectParameter("QID", GetType(Integer)))

        Dim userIDParameter As ObjectParameter = If(userID.HasValue, New ObjectParameter("UserID", userID), New ObjectParameter("UserID", GetType(Integer)))

        Dim bDataParameter As ObjectParameter = If(bData IsNot Nothing, New ObjectParameter("BData", bData), New ObjectParameter("BData", GetType(Byte())))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpQUpsert_Result)("udpQUpsert", qIDParameter, userIDParameter, bDataParameter)
    End Function

    ''' <summary>
    ''' Same shape as udpDomainUpsert with domID added in front; the names given to each
    ''' ObjectParameter must match the mapped procedure's parameter names for the values to reach
    ''' the right arguments.
    ''' </summary>
    Public Overridable Function udpDomainUpdate(domID As Nullable(Of Integer), domNam As String, disabled As Nullable(Of Boolean), displayOrder As Nullable(Of Integer), bData As Byte(), rowsAffected As ObjectParameter) As ObjectResult(Of udpDomainUpdate_Result)
        Dim domIDParameter As ObjectParameter = If(domID.HasValue, New ObjectParameter("DomID", domID), New ObjectParameter("DomID", GetType(Integer)))

        Dim domNamParameter As ObjectParameter = If(domNam IsNot Nothing, New ObjectParameter("DomNam", domNam), New ObjectParameter("DomNam", GetType(String)))

        Dim disabledParameter As ObjectParameter = If(disabled.HasValue, New ObjectParameter("Disabled", disabled), New ObjectParameter("Disabled", GetType(Boolean)))

        Dim displayOrderParameter As ObjectParameter = If(displayOrder.HasValue, New ObjectParameter("DisplayOrder", displayOrder), New ObjectParameter("DisplayOrder", GetType(Integer)))

        Dim bDataParameter As ObjectParameter = If(bData IsNot Nothing, New ObjectParameter("BData", bData), New ObjectParameter("BData", GetType(Byte())))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of udpDomainUpdate_Result)("udpDomainUpdate", domIDParameter, domNamParameter, disabledParameter, displayOrderParameter, bDataParameter, rowsAffected)
    End Function

End Class
