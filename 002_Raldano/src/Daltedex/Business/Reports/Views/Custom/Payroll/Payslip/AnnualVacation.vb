Namespace Daltedex.Business.Reports.Views.Custom.Payroll.Payslip

    ''' <summary>
    ''' Row for the annual leave of one employee in one month of the payslip report: the month's
    ''' key and name beside that month's opening and closing balance, days added and days taken.
    ''' </summary>
    Public Class AnnualVacation

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property EmployeeNumber As String

        Public Property PayMonth As String

        Public Property Month As String

        Public Property MonthName As String

        Public Property VacationTypeCode As String

        Public Property OpenBalance As Decimal

        Public Property CloseBalance As Decimal

        Public Property Added As Decimal

        Public Property Taken As Decimal

    End Class

End Namespace
