Namespace Daltedex.Business.Reports.ReportViews
''' <summary>
''' One employee's vacation days taken of one vacation type in the report's dates (the cross tab sums
''' VacationDays per vacation type column).
''' </summary>
Public Class TotalTakenVacationsView
    Inherits EmployeeView

    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationDays As Decimal

End Class
End Namespace
