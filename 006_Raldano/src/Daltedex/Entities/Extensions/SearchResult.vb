Namespace Daltedex.Entities.Extensions
    ''' <summary>
    ''' One page of an attendance monitor query: the rows of the page and the number of rows that
    ''' the whole query matched.
    ''' </summary>
    Public Class SearchResult(Of T)
        Public Property Rows As New List(Of T)
        Public Property TotalCount As Integer
    End Class
End Namespace
