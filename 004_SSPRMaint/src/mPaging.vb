''' <summary>
''' Provides a Paged extension that sorts an IQueryable by a key expression and returns one page of
''' it through Skip and Take. A private PagedResult does the same work and also takes a ByRef
''' rowsCount. Pages are 1-based: page 3 with size 20 skips (3-1)*20 = 40 rows and takes 20. A
''' pageSize of zero or less becomes 20. The final ascending or descending OrderBy decides the
''' order, because OrderBy replaces any earlier ordering.
''' </summary>
Module mPaging

    Private Function PagedResult(Of T, TResult)(query As System.Linq.IQueryable(Of T), pageNum As Integer, pageSize As Integer, orderByProperty As System.Linq.Expressions.Expression(Of Func(Of T, TResult)), isAscendingOrder As Boolean, ByRef rowsCount As Integer) As System.Linq.IQueryable(Of T)
        query = query.OrderBy(orderByProperty)
        If pageSize <= 0 Then pageSize = 20
        Dim toSkip As Integer = (pageNum - 1) * pageSize
        If isAscendingOrder Then
            query = query.OrderBy(orderByProperty)
        Else
            query = query.OrderByDescending(orderByProperty)
        End If
        Return query.Skip(toSkip).Take(pageSize)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function Paged(Of T, TResult)(query As System.Linq.IQueryable(Of T), pageNum As Integer, pageSize As Integer, orderByProperty As System.Linq.Expressions.Expression(Of Func(Of T, TResult)), Optional isAscendingOrder As Boolean = True) As System.Linq.IQueryable(Of T)
        query = query.OrderBy(orderByProperty)
        If pageSize <= 0 Then pageSize = 20
        Dim toSkip As Integer = (pageNum - 1) * pageSize
        If isAscendingOrder Then
            query = query.OrderBy(orderByProperty)
        Else
            query = query.OrderByDescending(orderByProperty)
        End If
        Return query.Skip(toSkip).Take(pageSize)
    End Function

End Module
