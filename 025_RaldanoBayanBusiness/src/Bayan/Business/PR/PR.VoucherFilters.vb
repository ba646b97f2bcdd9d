Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll

Namespace Bayan.Business.PR

    ''' <summary>
    ''' The record filter of the payroll voucher report (PR.MonthlyPayrollReports MonthlyPayrollReportTemp, filterRecord).
    ''' </summary>
    Public Module VoucherReportFilters

        ''' <summary>
        ''' Keeps the voucher lines that carry an amount, debit or credit; lines of zero on both sides
        ''' are left out of the report.
        ''' </summary>
        <Extension()>
        Public Function FilterRecord(ByVal Vouchers As IQueryable(Of Voucher.MainDetails)) As IQueryable(Of Voucher.MainDetails)
            Return Vouchers.Where(Function(V) V.DBAmount <> 0 OrElse V.CRAmount <> 0)
        End Function

    End Module

End Namespace
