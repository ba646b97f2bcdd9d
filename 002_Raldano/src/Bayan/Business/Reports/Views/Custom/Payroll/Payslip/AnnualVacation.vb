' Payslip vacation row keyed like Allowance, for one month and vacation type. It holds opening and
' closing balances, days added and taken, and a date range, and has no logic.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip
    Public Class AnnualVacation

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PayMonth As String

        Public Property Month As String
        Public Property MonthName As String
        Public Property MonthNameAlternate As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String

        Public Property OpenBalance As Decimal
        Public Property CloseBalance As Decimal
        Public Property Added As Decimal
        Public Property Taken As Decimal

        ''' <summary>
        ''' DateTime is a value type, so an unset FirstDate or LastDate holds DateTime.MinValue
        ''' rather than Nothing.
        ''' </summary>
        Public Property FirstDate As DateTime
        Public Property LastDate As DateTime

    End Class
End Namespace
