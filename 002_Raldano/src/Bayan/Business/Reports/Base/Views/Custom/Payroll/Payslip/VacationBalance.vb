' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Payroll/Payslip/VacationBalance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip

    ''' <summary>
    ''' Row for a closing vacation balance per vacation type and pay month. An unset CloseBalance
    ''' reads as 0.
    ''' </summary>
    Public Class VacationBalance

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property EmployeeNumber As String

        Public Property PayMonth As String

        Public Property CloseBalance As Decimal

        Public Property VacationTypeCode As String

        Public Property VacationTypeName As String

        Public Property VacationTypeNameAlternate As String

    End Class

End Namespace
