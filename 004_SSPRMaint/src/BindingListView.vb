Imports System.ComponentModel

''' <summary>
''' A BindingList that sorts, so a BindingSource bound to it takes a Sort such as
''' "IdisplayOrder ASC" and a bound grid sorts on a column header click.
''' </summary>
Public Class BindingListView(Of T)
    Inherits BindingList(Of T)

    ''' <summary>
    ''' Nothing means the list is unsorted: IsSortedCore reads it, ApplySortCore sets it and
    ''' RemoveSortCore clears it.
    ''' </summary>
    Private _sortProp As PropertyDescriptor
    Private _sortDir As ListSortDirection

    Protected Overrides ReadOnly Property SupportsSortingCore As Boolean
        Get
            Return True
        End Get
    End Property
    Protected Overrides ReadOnly Property IsSortedCore As Boolean
        Get
            Return _sortProp IsNot Nothing
        End Get
    End Property
    Protected Overrides ReadOnly Property SortPropertyCore As PropertyDescriptor
        Get
            Return _sortProp
        End Get
    End Property
    Protected Overrides ReadOnly Property SortDirectionCore As ListSortDirection
        Get
            Return _sortDir
        End Get
    End Property

    ''' <summary>
    ''' The keys are the property's values as Object, compared by the default comparer, so they must
    ''' be comparable with each other; OrderBy is stable, so rows with equal keys keep their order.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        Dim sorted As List(Of T)
        If direction = ListSortDirection.Ascending Then
            sorted = Items.OrderBy(Function(i) prop.GetValue(i)).ToList
        Else
            sorted = Items.OrderByDescending(Function(i) prop.GetValue(i)).ToList
        End If
        _sortProp = prop : _sortDir = direction
        ' Items is the inner list, so the refill raises no per-item events; the single Reset below
        ' tells bound controls to reread every row.
        Items.Clear()
        For Each i As T In sorted : Items.Add(i) : Next
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    ''' <summary>
    ''' The rows keep their sorted order; only IsSorted turns False.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        _sortProp = Nothing
    End Sub
End Class
