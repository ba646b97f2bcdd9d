' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/Vacation/VacationRequestDetails.vb (the sibling line's report base), in the Bayan types.
Option Strict On
Option Explicit On
Option Infer On


Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow.Vacation
    ''' <summary>
    ''' Repeats the VacationRequest key fields so each line can be matched to its request, and adds
    ''' a vacation type per line.
    ''' </summary>
    Public Class VacationRequestDetails
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property RequestID As Integer
        Public Property StartDate As DateTime
        Public Property EndDate As DateTime
        Public Property VacationDays As Integer
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
    End Class
End Namespace
