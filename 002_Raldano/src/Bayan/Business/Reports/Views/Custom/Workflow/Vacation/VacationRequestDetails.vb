' Flat report row for one vacation detail line, keyed by cluster, property, employee and request
' ID, with start and end dates, day count, and the vacation type as code, name and alternate name.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.Vacation
    Public Class VacationRequestDetails
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property RequestID As Integer

        Public Property StartDate As Date
        Public Property EndDate As Date
        Public Property VacationDays As Integer

        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
    End Class
End Namespace
