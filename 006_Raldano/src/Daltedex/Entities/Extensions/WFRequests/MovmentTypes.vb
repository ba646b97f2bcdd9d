Namespace Daltedex.Entities.Extensions.WFRequests
Public Class MovmentTypes
    ''' <summary>
    ''' Holds the code and display name of one movement type.
    ''' </summary>
    Public Property MovmentTypeCode As String
    Public Property MovmentTypeName As String
End Class
End Namespace
