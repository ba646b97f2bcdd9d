' Declares the row shapes for payroll reports: a payslip row, vacation rows, allowance and
' deduction rows, and a bank transfer row. Every class holds only auto-implemented properties and
' performs no calculation, so each figure must already be computed when a row is filled. Payslip
' and vacation rows extend EmployeeView, while allowance, deduction and transfer rows extend
' EmployeeBaseView. Two classes add no members and exist only as distinct types over their
' parent's fields.
Imports Raldano.Daltedex.Business.HR.BusinessView
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core
Imports Raldano.Daltedex.Business.ST.BusinessView
Imports Raldano.Daltedex.Entities.Extensions


Namespace Daltedex.Business.Reports.ReportViews

#Region "Payroll Views"
    ''' <summary>
    ''' Unset Decimal properties read as 0, unset Date properties as Date.MinValue (Nothing) and
    ''' Booleans as False, so a partly filled payslip shows zeros rather than failing.
    ''' </summary>
    Public Class PayslipView
        Inherits EmployeeView

        ''' <summary>
        ''' PayMonth is a String in every view here and nothing parses it, so writers and readers of
        ''' these rows must agree on its format.
        ''' </summary>
        Public Property PayMonth As String
        Public Property EmployeeTypeName As String
        Public Property CurrencyName As String
        ''' <summary>
        ''' CurrencyFormat is only stored with the row; no property in this class applies it to the
        ''' amounts.
        ''' </summary>
        Public Property CurrencyFormat As String
        Public Property NationalNumber As String
        Public Property SSNumber As String
        Public Property BankName As String
        Public Property BankBranchName As String
        Public Property BankAccountNumber As String
        Public Property MovementDate As Date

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
        ''' <summary>
        ''' No property derives one salary figure from another; gross, net, basic and due amounts
        ''' are independent values.
        ''' </summary>
        Public Property GrossSalary As Decimal
        Public Property NetSalary As Decimal
        Public Property PaidVacationDaysAmount As Decimal
        Public Property UnpaidVacationDaysAmount As Decimal
        Public Property Terminated As Boolean
        Public Property Posted As Boolean

        Public Property SCRate As Decimal
        Public Property MonthPayRollDays As Decimal
        Public Property Notes As String
    End Class

    Public Class EmployeeVacationsView
        Inherits EmployeeView

        Public Property PayMonth As String
        Public Property CurrencyName As String
        Public Property CurrencyFormat As String

        ' Vacation information
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationDays As Decimal
        Public Property Amount As Decimal
        Public Property FirstDate As Date
        Public Property LastDate As Date
        Public Property EndDate As Date
        Public Property PMStartDate As Date

        ' Pay Month information
        Public Property BasicSalary As Decimal
        Public Property MonthPayrollDays As Decimal
        Public Property AdjustmentFlag As String
    End Class

    ''' <summary>
    ''' Declares no members, so it carries exactly the fields of EmployeeVacationsView and can be
    ''' passed anywhere that type is expected.
    ''' </summary>
    Public Class EmployeePaidVacationsView
        Inherits EmployeeVacationsView
    End Class

    Public Class EmployeeAllowancesView
        Inherits EmployeeBaseView

        Public Property PayMonth As String
        Public Property AllowancesCode As String
        Public Property AllowanceName As String
        Public Property AllowanceAmount As Decimal
        Public Property CalculatedAmount As Decimal
        Public Property TotalAmount As Decimal
        Public Property AllowanceDays As Decimal
        Public Property CalculatedAllowanceDays As Decimal
        ''' <summary>
        ''' OriginalAmount, AllowanceAmount, CalculatedAmount and TotalAmount are unrelated
        ''' auto-properties; nothing here keeps them consistent.
        ''' </summary>
        Public Property OriginalAmount As Decimal
        Public Property InKind As Boolean
    End Class

    Public Class EmployeeDeductionView
        Inherits EmployeeBaseView

        Public Property PayMonth As String
        Public Property DeductionCode As String
        Public Property DeductionName As String
        Public Property DeductionAmount As Decimal
        Public Property CalculatedAmount As Decimal
        Public Property TotalAmount As Decimal
        Public Property DeductionDays As Decimal
        Public Property CalculatedDeductionDays As Decimal
    End Class

    ''' <summary>
    ''' Adds nothing to EmployeeAllowancesView, so it differs from it only as a type, not in its
    ''' fields.
    ''' </summary>
    Public Class EmployeeInKindAllowancesView
        Inherits EmployeeAllowancesView
    End Class

    Public Class EmployeeBankTransfareView
        Inherits EmployeeBaseView

        Public Property PayMonth As String
        Public Property BankBranchCode As String
        Public Property BankCode As String
        Public Property BankBranchName As String
        Public Property BankName As String
        Public Property BankAccountNumber As String
        ''' <summary>
        ''' Defaults to 0 when unset, while the bank name, code and account strings stay Nothing
        ''' unless assigned.
        ''' </summary>
        Public Property TransferAmount As Decimal
    End Class

#End Region

End Namespace
