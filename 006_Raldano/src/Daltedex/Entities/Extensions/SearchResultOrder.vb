Imports System.Runtime.CompilerServices

Namespace Daltedex.Entities.Extensions

    ''' <summary>
    ''' The last step of each attendance monitor query: the finished rows sorted by the caller's sort
    ''' columns (looked up in the view's FunctionsMaps map), and one page of them.
    ''' </summary>
    Public Module SearchResultOrder

        ''' <summary>
        ''' Sorts Rows by each option in turn (descending where the option says so; IsReversedOrder turns
        ''' every direction round, and with no option the rows' own order), then skips StartRowIndex rows
        ''' and takes PageSize of them (every remaining row when PageSize is 0 or less). TotalCount is
        ''' the number of rows before paging. A field name missing from Map throws ArgumentException.
        ''' </summary>
        <Extension()>
        Public Function OrderBy(Of T)(Rows As IEnumerable(Of T), OrderByOptions As IEnumerable(Of OrderByOption), Map As IDictionary(Of String, Func(Of T, Object)),
                                      IsReversedOrder As Boolean, StartRowIndex As Integer, PageSize As Integer) As SearchResult(Of T)
            Dim All As List(Of T) = Rows.ToList()
            Dim Ordered As IOrderedEnumerable(Of T) = Nothing
            For Each Option_ In If(OrderByOptions, Enumerable.Empty(Of OrderByOption)())
                Dim Key As Func(Of T, Object) = Nothing
                If Not Map.TryGetValue(Option_.FieldName, Key) Then Throw New ArgumentException("No sort column named " & Option_.FieldName & ".", "orderBy")
                Dim Descending As Boolean = Option_.Descending Xor IsReversedOrder
                If Ordered Is Nothing Then
                    Ordered = If(Descending, Enumerable.OrderByDescending(All, Key), Enumerable.OrderBy(All, Key))
                Else
                    Ordered = If(Descending, Enumerable.ThenByDescending(Ordered, Key), Enumerable.ThenBy(Ordered, Key))
                End If
            Next
            Dim Sorted As IEnumerable(Of T) = If(Ordered IsNot Nothing, Ordered, If(IsReversedOrder, Enumerable.Reverse(All), All))
            Dim Page As IEnumerable(Of T) = Enumerable.Skip(Sorted, Math.Max(StartRowIndex, 0))
            If PageSize > 0 Then Page = Enumerable.Take(Page, PageSize)
            Return New SearchResult(Of T) With {.Rows = Page.ToList(), .TotalCount = All.Count}
        End Function

    End Module

End Namespace
