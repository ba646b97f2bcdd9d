Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    ''' <summary>
    ''' A middle management sheet row: the employee's sheet details with the net salary of the
    ''' employee's monthly payroll.
    ''' </summary>
    Public Class MiddleManagement
        Inherits BasicDetails
        Property MonthlyNetSalary As Decimal
    End Class
End Namespace
