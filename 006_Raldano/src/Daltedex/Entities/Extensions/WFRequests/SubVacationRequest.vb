' Holds one dated, typed segment of a vacation, which VacationRequest writes as a sub-request
' element and reads back.
Namespace Daltedex.Entities.Extensions.WFRequests
Public Class SubVacationRequest
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property VacationTypeCode As String
    Public Property VacationDays As Int32
End Class
End Namespace
