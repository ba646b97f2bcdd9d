' Plain data holder for one paid vacation line of a payslip: the vacation type with its names and
' the number of days.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip
    Public Class PaidVacation

#Region " Properties "

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PayMonth As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
        ''' <summary>
        ''' Decimal, so partial days can be held.
        ''' </summary>
        Public Property VacationDays As Decimal

#End Region

    End Class
End Namespace
