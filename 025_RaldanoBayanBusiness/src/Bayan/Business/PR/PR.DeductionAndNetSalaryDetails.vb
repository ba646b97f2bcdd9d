' Bayan PR helpers for the deduction and net salary voucher details, which the other Bayan PR files call; they
' follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence
Imports System.Transactions
Imports Raldano.Bayan.Base

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The credit counterpart of the allowance lines: each positive deduction row is matched to
        ''' a deduction mapping rule and written as a voucher line, or logged when no rule matches.
        ''' </summary>
        Private Sub CreateDeductionDetails(
            ByVal STManager As IST,
            ByVal ClusterCode As String,
            ByVal PropertyCode As String,
            ByVal PayMonth As String,
            ByVal MonthlyPayrolls As List(Of MonthlyPayroll),
            ByVal UnitCollections As IQueryable(Of SystemCollection),
            ByVal OccupationCollections As IQueryable(Of SystemCollection),
            ByVal GradeCollections As IQueryable(Of SystemCollection),
            ByVal EmployeeTypeCollections As IQueryable(Of SystemCollection),
            ByVal EmployeeCollections As IQueryable(Of SystemCollection),
            ByVal DeductionCollections As IQueryable(Of SystemCollection),
            ByRef BOVoucher As BOVoucher,
            ByVal BOTCodeSources As List(Of BOTCodeSource),
            ByRef RecordNumber As Integer,
            ByRef ErrorRecordNumber As Integer
            )

            Dim OriginalAmount As Decimal?

            ' Only mappings that carry a credit account become rules, and they are sorted by
            ' RuleNumber. The allowance and vacation fields stay Nothing, and the debit account is
            ' not set.
            Dim BODeductionMapping = (From y In STManager.GetBODeductionMappings(ClusterCode, PropertyCode)
                        Where Not String.IsNullOrEmpty(y.CRAccountNumber) Order By y.RuleNumber Ascending
            Select New SystemViews.BOMappingRule() With {
                .AllowanceCode = Nothing,
                .AllowanceCollectionID = Nothing,
                .DeductionCode = y.DeductionCode,
                .DeductionCollectionID = y.DeductionCollectionID,
                .EmployeeNumber = y.EmployeeNumber,
                .EmployeeTypeCode = y.EmployeeTypeCode,
                .EmployeeTypeCollectionID = y.EmployeeTypeCollectionID,
                .GradeCode = y.GradeCode,
                .GradeCollectionID = y.GradeCollectionID,
                .OccupationCode = y.OccupationCode,
                .OccupationCollectionID = y.OccupationCollectionID,
                .RuleNumber = y.RuleNumber,
                .UnitID = y.UnitID,
                .UnitCollectionID = y.UnitCollectionID,
                .EmployeeCollectionID = y.EmployeeCollectionID,
                .VacationTypeCode = Nothing,
                .VacationTypeCollectionID = Nothing,
                .CRAccountNumber = y.CRAccountNumber,
                .CRTvalues = y.CRTValues
            })
            ' Deductions with a zero or negative total are left out of both the voucher and the
            ' error log.
            Dim MonthlyPayrollDeductions = GetMonthlyPayrollDeductions(ClusterCode, PropertyCode, PayMonth).Where(Function(M) M.TotalAmount > 0)
            Dim BOEmployeeMappingRules As List(Of SystemViews.BOVoucherEmployeeMappingRule)
            ' In Deduction mode the deduction collections and rows go in their own slots, and the
            ' allowance and vacation slots are Nothing.
            BOEmployeeMappingRules = GetBOEmployeesRule(
                                                MonthlyPayrolls, BODeductionMapping, UnitCollections, OccupationCollections,
                                               GradeCollections, EmployeeTypeCollections, EmployeeCollections, Nothing, Nothing,
                                               DeductionCollections, MonthlyPayrollDeductions, Nothing, Nothing,
                                               Constants.BOVoucherMappingModes.Deduction, False)

            For Each x In BOEmployeeMappingRules
                ' The amount and the deduction name are taken from the payroll deduction row of
                ' this employee and code.
                Dim MonthlyPayrollDeduction = (From y In MonthlyPayrollDeductions Where y.EmployeeNumber = x.MonthlyPayroll.EmployeeNumber AndAlso y.DeductionCode = x.DeductionCode).FirstOrDefault()
                Dim RecordDescription As String = "Deduction: " & MonthlyPayrollDeduction.Deduction.DeductionName
                If x.RuleNumber IsNot Nothing Then
                    ' Both True flags, with the deduction code in the deduction slot, make this a
                    ' credit line; OriginalAmount is never assigned, so it holds no value here.
                    UpdateVoucherDetails(STManager, x, True, True, MonthlyPayrollDeduction.TotalAmount, RecordDescription, RecordNumber, BOVoucher, Nothing, BOTCodeSources, MonthlyPayrollDeduction.DeductionCode, Nothing, OriginalAmount, False)
                Else
                    ' With no matching rule, the deduction amount goes to the error log instead of
                    ' the voucher.
                    InsertBOErrorLog(ClusterCode, PropertyCode, x.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, BOVoucher.PayMonth, ErrorRecordNumber, MonthlyPayrollDeduction.TotalAmount, RecordDescription, BOVoucher)

                End If
            Next
        End Sub
        ''' <summary>
        ''' Adds a "Net Salary" line (a credit, a debit when negative) to the voucher for each employee
        ''' with a nonzero net salary, using the account and T-values from the mapping setup.
        ''' </summary>
        Private Sub CreateNetSalaryDetails(
            ByVal ClusterCode As String,
            ByVal PropertyCode As String,
            ByVal PayMonth As String,
            ByVal MonthlyPayrolls As List(Of MonthlyPayroll),
            ByVal BOMappingSetup As BOSetup,
            ByRef BOVOucher As BOVoucher,
            ByRef RecordNumber As Integer,
            ByRef ErrorRecordNumber As Integer
            )
            ' Every nonzero net salary goes to the single account from the setup; no mapping rules
            ' are consulted and nothing is sent to the error log. Zero net salaries are skipped.
            For Each MonthlyPayroll In MonthlyPayrolls.Where(Function(M) M.NetSalary.Value <> Decimal.Zero)
                ' The counter is raised before it is used, so numbering carries on from the
                ' earlier detail builders: if the last line was 41, this one becomes 42.
                RecordNumber += 1
                Dim BOVoucherDetail As New BOVoucherDetail
                BOVoucherDetail.ClusterCode = ClusterCode
                BOVoucherDetail.PropertyCode = PropertyCode
                BOVoucherDetail.RecordNumber = RecordNumber
                BOVoucherDetail.PayMonth = PayMonth
                BOVoucherDetail.EmployeeNumber = MonthlyPayroll.EmployeeNumber
                BOVoucherDetail.VoucherTypeCode = BOVOucher.VoucherTypeCode
                'so adding the code in voucher detail table as account and value of net salary 
                BOVoucherDetail.AccountNumber = BOMappingSetup.NetSalaryAccountNumber
                ' A positive net salary is posted as a credit; a negative one as a debit of its
                ' absolute value.
                If MonthlyPayroll.NetSalary.Value < Decimal.Zero Then
                    ' A net salary of -150 gives DBAmount 150 and leaves CRAmount unset.
                    BOVoucherDetail.DBAmount = Math.Abs(MonthlyPayroll.NetSalary.Value)
                Else
                    BOVoucherDetail.CRAmount = MonthlyPayroll.NetSalary.Value
                End If
                BOVoucherDetail.TValues = BOMappingSetup.NetSalaryTValues
                BOVoucherDetail.RecordDescription = "Net Salary"
                BOVoucherDetail.CurrencyCode = MonthlyPayroll.CurrencyCode
                ' The line is only added to the voucher's collection; nothing is saved here.
                BOVOucher.BOVoucherDetails.Add(BOVoucherDetail)


            Next
        End Sub

    End Class

End Namespace
