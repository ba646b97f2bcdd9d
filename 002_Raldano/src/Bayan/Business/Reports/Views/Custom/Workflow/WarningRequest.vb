' Flat report row for a warning request, keyed by cluster, property, request ID and employee,
' carrying the warning date, description, and the warning type and reason each as code, name and
' alternate name.
Namespace Bayan.Business.Reports.Views.Custom.Workflow
    Public Class WarningRequest
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' Nullable, so a row can have no warning date.
        ''' </summary>
        Public Property WarningDate As Date?
        Public Property Description As String
        Public Property WarningTypeCode As String
        Public Property WarningTypeName As String
        Public Property WarningTypeNameAlternate As String
        Public Property WarningReasonCode As String
        Public Property WarningReasonName As String
        Public Property WarningReasonNameAlternate As String
        Public Property WarningDescription As String
    End Class
End Namespace
