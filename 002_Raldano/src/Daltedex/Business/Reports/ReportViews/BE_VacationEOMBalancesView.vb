' Two report row shapes: an employee with one timekeeping date for absentees in a period, and a
' payroll employee's closing balance of one vacation type.
Namespace Daltedex.Business.Reports.ReportViews
    Public Class AbsenteesInaPeriodView
        Inherits EmployeeView

#Region " Properties "
        Public Property TKDate As Date
#End Region

    End Class

    Public Class VacationEOMBalancesView
        Inherits MonthlyPayrollEmployeeView


#Region " Properties "

        Public Property CloseBalance As Decimal?
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String

#End Region

    End Class

End Namespace
