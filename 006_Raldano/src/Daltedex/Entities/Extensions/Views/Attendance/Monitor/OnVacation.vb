' Vacation row built on SummarizedMainDetails, not MainDetails, so it has no check-in fields; it
' holds the vacation type, start, end and a decimal day count.
Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
Public Class OnVacation
    Inherits HR.EmployeeProfile.SummarizedMainDetails


    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    Public Property VacationStartDate As Date
    Public Property VacationEndDate As Date
    Public Property VacationDays As Decimal
End Class
End Namespace
