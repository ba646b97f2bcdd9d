' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Payroll/Payslip/Vacation.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip

    ''' <summary>
    ''' Row for vacation taken in a pay month. AdjustmentFlag is free text and is not checked here.
    ''' </summary>
    Public Class Vacation

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property EmployeeNumber As String

        Public Property PayMonth As String

        Public Property VacationTypeCode As String

        Public Property VacationTypeName As String

        Public Property VacationTypeNameAlternate As String

        Public Property VacationDays As Decimal

        Public Property Amount As Decimal

        Public Property AdjustmentFlag As String

    End Class

End Namespace
