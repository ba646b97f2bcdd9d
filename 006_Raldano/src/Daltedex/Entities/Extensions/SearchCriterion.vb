Namespace Daltedex.Entities.Extensions
    ''' <summary>
    ''' One filter that the attendance monitor queries hand on to the employee lookup: the field to
    ''' search and the text it must contain.
    ''' </summary>
    Public Class SearchCriterion
        Public Property FieldName As String
        Public Property Value As String
    End Class
End Namespace
