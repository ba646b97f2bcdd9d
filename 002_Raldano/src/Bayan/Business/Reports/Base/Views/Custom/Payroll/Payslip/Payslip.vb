' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Payroll/Payslip/Payslip.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip

    ''' <summary>
    ''' Flat row with no methods or validation, so no figure is computed from the others; NetSalary,
    ''' GrossSalary and the day amounts hold only what the filler assigned.
    ''' </summary>
    Public Class Payslip


        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property EmployeeNumber As String

        ''' <summary>
        ''' PayMonth is a String, not a Date, so ordering or comparing months depends on the text
        ''' format the filler chose.
        ''' </summary>
        Public Property PayMonth As String

        Public Property BankCode As String

        Public Property BankName As String

        Public Property BankNameAlternate As String

        Public Property BankBranchCode As String

        Public Property BankBranchName As String

        Public Property BankBranchNameAlternate As String

        Public Property BankAccountNumber As String

        ''' <summary>
        ''' Decimal day counts allow fractional days, and an unset numeric property reads as zero,
        ''' so a missing value looks the same as a real zero.
        ''' </summary>
        Public Property TotalDays As Decimal

        Public Property PaidVacationDays As Decimal

        Public Property UnpaidVacationDays As Decimal

        Public Property DueDays As Decimal

        Public Property DueVacationDays As Decimal

        Public Property DueVacationAmount As Decimal

        Public Property WorkingDays As Decimal

        Public Property DueSalary As Decimal

        Public Property ActualBasicSalary As Decimal

        Public Property BasicSalary As Decimal

        Public Property GrossSalary As Decimal

        Public Property NetSalary As Decimal

        Public Property PaidVacationDaysAmount As Decimal

        Public Property UnpaidVacationDaysAmount As Decimal

        ''' <summary>
        ''' Both flags default to False when left unassigned.
        ''' </summary>
        Public Property Terminated As Boolean

        Public Property Posted As Boolean

        Public Property SCRate As Decimal

        Public Property MonthPayRollDays As Decimal

        Public Property Notes As String

    End Class

End Namespace
