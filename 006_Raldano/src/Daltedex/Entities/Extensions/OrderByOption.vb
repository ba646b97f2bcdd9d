Namespace Daltedex.Entities.Extensions
    ''' <summary>
    ''' One sort column of the attendance monitor queries, applied in the order the options come.
    ''' </summary>
    Public Class OrderByOption
        Public Property FieldName As String
        Public Property Descending As Boolean
    End Class
End Namespace
