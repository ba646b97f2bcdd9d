' A prepayment sheet row: the employee's sheet details plus the vacation dates, the expected and
' optional actual return dates, an optional total, a calculated flag and the list of vacation
' parts, each with its type names, dates and day count.
Namespace Bayan.Entities.Extensions.Views.Payroll.Precalculation.Prepayment
    Public Class MainDetails
        Inherits Sheets.BasicDetails
        Property PrepaymentID As Integer
        Property VacationStartDate As Date
        Property VacationEndDate As Date
        Property ExpectedReturnDate As Date
        Property ActualReturnDate As Date?
        Property TotalAmount As Decimal?

        Property Calculated As Boolean
        Property PrepaymentVacationsList As List(Of PrepaymentVacation)

    End Class

    Public Class PrepaymentVacation
        Property VacationTypeCode As String
        Property VacationTypeName As String
        Property VacationTypeNameAlternate As String
        Property StartDate As Date
        Property EndDate As Date
        Property VacationDays As Decimal
    End Class
End Namespace
