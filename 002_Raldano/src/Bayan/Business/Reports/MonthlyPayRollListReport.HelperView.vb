' Declares a nested row type that extends the payroll list's Payroll record with salary totals and
' an in-kind flag, as plain auto-properties with no logic.
Imports System.Data.Entity
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Common
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports
Partial Public Class MonthlyPayRollListReport
    Inherits MonthlyPayrollBase

    ''' <summary>
    ''' Nothing here computes or checks these totals against one another; each Decimal starts at
    ''' zero and InKind at False until assigned.
    ''' </summary>
    Public Class MonthlyPayrollListHelperView

        Inherits MonthlyPayrollList.Payroll

        Public Property NetSalary As Decimal
        Public Property BasicSalary As Decimal
        Public Property ActualBasicSalary As Decimal
        Public Property TotalAllowances As Decimal
        Public Property TotalInkindAllowances As Decimal
        Public Property GrossSalary As Decimal
        Public Property DueSalary As Decimal
        Public Property TotalDeductions As Decimal
        ''' <summary>
        ''' Typed as Decimal, so fractional day counts can be stored.
        ''' </summary>
        Public Property WorkingDays As Decimal
        Public Property InKind As Boolean

    End Class

End Class
End Namespace
