' Builds the back-office voucher lines for one pay month of a cluster and property from payroll
' results. Wages receivable lines come straight from payrolls with a negative net salary.
' Employer-share lines come from deduction mapping rules, matched against employees whose
' deductions carry a positive employer share. Each matched entry yields an AP credit line and an
' expense debit line, or an error-log entry for any side with no account. Both routines add to the
' same voucher and move the caller's RecordNumber forward through ByRef, so lines from successive
' calls keep one running sequence.
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.PR
Imports System.Data.Entity
Imports Raldano.Bayan.Persistence.HR
Imports Raldano.Bayan.Persistence.TK
Imports Raldano.Bayan.Persistence.ST
Imports System.Transactions
Imports someList = System.Collections.Generic.IList(Of Raldano.Bayan.Entities.Extensions.SystemViews.BOVoucherTcodeMappingRule)
Imports Raldano.Bayan.Business.TK
Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "`Private Methods"


        ''' <summary>
        ''' Adds one receivable-wages line per payroll with a negative net salary, numbering
        ''' lines on from the shared RecordNumber.
        ''' </summary>
        Private Sub CreateWagesReceivablesDetails(ClusterCode As String, PropertyCode As String, PayMonth As String, MonthlyPayrolls As List(Of MonthlyPayroll), BOMappingSetup As BOSetup, ByRef BOVOucher As BOVoucher, ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            ' Only negative net salaries pass this filter; zero and positive ones get no line.
            Dim EligibleMonthlyPayrolls = MonthlyPayrolls.Where(Function(M) M.NetSalary < Decimal.Zero)
            For Each EligibleEmployee In EligibleMonthlyPayrolls
                ' The counter rises before it is used, so numbering continues from the caller's
                ' last line. With RecordNumber at 10 and two negative payrolls, the lines get 11
                ' and 12, and the caller sees 12 afterwards.
                RecordNumber += 1
                Dim BOVoucherDetail As New BOVoucherDetail
                With BOVoucherDetail
                    .ClusterCode = ClusterCode
                    .PropertyCode = PropertyCode
                    .RecordNumber = RecordNumber
                    .PayMonth = PayMonth
                    .EmployeeNumber = EligibleEmployee.EmployeeNumber
                    .VoucherTypeCode = BOVOucher.VoucherTypeCode
                    .AccountNumber = BOMappingSetup.WagesReceivableAccountNumber
                    ' Only negative net salaries reach here, so the absolute value turns the
                    ' shortfall into a positive debit. For example, a net salary of -150.25 gives
                    ' a DBAmount of 150.25.
                    .DBAmount = Math.Abs(EligibleEmployee.NetSalary.Value)
                    ' Every line reuses the setup's UnclaimedWagesTValues rather than values from
                    ' the employee.
                    .TValues = BOMappingSetup.UnclaimedWagesTValues
                    .RecordDescription = "Receivable Wages"
                    .CurrencyCode = EligibleEmployee.CurrencyCode
                End With
                ' Lines build up on the voucher's own detail collection, so the caller receives
                ' them on the voucher it passed in.
                BOVOucher.BOVoucherDetails.Add(BOVoucherDetail)
            Next
        End Sub

        ''' <summary>
        ''' Adds employer-share voucher lines for deductions, using the mapping rules of the cluster
        ''' and property. Missing accounts are logged, not skipped silently.
        ''' </summary>
        Private Sub CreateDeductionEmployerShareDetails(STManager As Interfaces.ST.IST, ClusterCode As String, PropertyCode As String, PayMonth As String, MonthlyPayrolls As List(Of MonthlyPayroll), UnitCollections As IQueryable(Of SystemCollection), OccupationCollections As IQueryable(Of SystemCollection), GradeCollections As IQueryable(Of SystemCollection), EmployeeTypeCollections As IQueryable(Of SystemCollection), EmployeeCollections As IQueryable(Of SystemCollection), DeductionCollections As IQueryable(Of SystemCollection), ByRef BOVoucher As BOVoucher, BOTCodeSources As List(Of BOTCodeSource), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            Dim BODeductionMappings = STManager.GetBODeductionMappings(ClusterCode, PropertyCode)
            ' Rules are ordered by RuleNumber and copied into the rule view, including the
            ' employer credit and debit accounts and their TValues. Because this stays an
            ' IQueryable, the query runs only when GetBOEmployeesRule enumerates it.
            Dim BOMappingRules As IQueryable(Of Extensions.SystemViews.BOMappingRule) = BODeductionMappings.OrderBy(Function(x) x.RuleNumber).Select(Function(R) New Extensions.SystemViews.BOMappingRule With {.DeductionCode = R.DeductionCode, .DeductionCollectionID = R.DeductionCollectionID, .EmployeeNumber = R.EmployeeNumber, .EmployeeTypeCode = R.EmployeeTypeCode, .EmployeeTypeCollectionID = R.EmployeeTypeCollectionID, .GradeCode = R.GradeCode, .GradeCollectionID = R.GradeCollectionID, .OccupationCode = R.OccupationCode, .OccupationCollectionID = R.OccupationCollectionID, .RuleNumber = R.RuleNumber, .UnitID = R.UnitID, .UnitCollectionID = R.UnitCollectionID, .EmployerCRAccountNumber = R.EmployerCRAccountNumber, .EmployerCRTvalues = R.EmployerCRTValues, .EmployerDBAccountNumber = R.EmployerDBAccountNumber, .EmployerDBTvalues = R.EmployerDBTValues, .EmployeeCollectionID = R.EmployeeCollectionID})

            Dim MonthlyPayrollDeductions = GetMonthlyPayrollDeductions(ClusterCode, PropertyCode, PayMonth)

            ' Only deductions with an employer share above zero are offered for matching, so zero
            ' or negative shares never produce lines. Collections this mode does not use are
            ' passed as Nothing.
            Dim EligibleMonthlyPayrolls = GetBOEmployeesRule(MonthlyPayrolls, BOMappingRules, UnitCollections, OccupationCollections, GradeCollections, EmployeeTypeCollections, EmployeeCollections, Nothing, Nothing, DeductionCollections, MonthlyPayrollDeductions.Where(Function(M) M.EmployerShareAmount > Decimal.Zero), Nothing, Nothing, Extensions.Constants.BOVoucherMappingModes.DeductionEmployerShare, False)

            ' The same filter is made into a list here, so each lookup inside the loop works in
            ' memory rather than re-querying.
            Dim EligibleMonthlyPayrollDeductions = MonthlyPayrollDeductions.Where(Function(M) M.EmployerShareAmount > Decimal.Zero).ToList
            For Each EligibleMonthlyPayroll In EligibleMonthlyPayrolls
                ' Each matched entry books the employee's deduction of its own code.
                Dim CurrentMonthlyPayrollDeduction = EligibleMonthlyPayrollDeductions.Where(Function(M) M.EmployeeNumber = EligibleMonthlyPayroll.EmployeeNumber AndAlso M.DeductionCode = EligibleMonthlyPayroll.DeductionCode).FirstOrDefault
                Dim CurrentAmount = Decimal.Zero
                CurrentAmount = CurrentMonthlyPayrollDeduction.EmployerShareAmount
                ' For a deduction named X, the base text is "Deduction: X- Employer share". The
                ' suffixes below mark the side and whether it was mapped.
                Dim VoucherRecordDescription = "Deduction: " & CurrentMonthlyPayrollDeduction.Deduction.DeductionName & "- Employer share"
                ' The credit (AP) side is posted only when the matched rule supplies a credit
                ' account. The expense side below is checked on its own, so one side can post
                ' while the other is logged.
                If EligibleMonthlyPayroll.EmployerCRAccountNumber IsNot Nothing Then
                    Dim CurrentVoucherRecordDescription = VoucherRecordDescription & " AP"
                    UpdateVoucherDetails(STManager, EligibleMonthlyPayroll, True, True, CurrentAmount, CurrentVoucherRecordDescription, RecordNumber, BOVoucher, Nothing, BOTCodeSources, CurrentMonthlyPayrollDeduction.DeductionCode, Nothing, Nothing, True)
                Else
                    Dim CurrentValidationErrorString = VoucherRecordDescription & " AP not mapped"
                    ' The error entry keeps the amount and the reason, so the missing mapping can
                    ' be traced to the employee and pay month.
                    InsertBOErrorLog(EligibleMonthlyPayroll.MonthlyPayroll.ClusterCode, EligibleMonthlyPayroll.MonthlyPayroll.PropertyCode, EligibleMonthlyPayroll.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EligibleMonthlyPayroll.MonthlyPayroll.PayMonth, ErrorRecordNumber, CurrentAmount, CurrentValidationErrorString, BOVoucher)
                End If

                If EligibleMonthlyPayroll.EmployerDBAccountNumber IsNot Nothing Then
                    Dim CurrentVoucherRecordDescription = VoucherRecordDescription & " expense"
                    ' This call uses the same amount, description base and deduction code as the
                    ' AP call, but passes False for the two flags where the AP call passes True.
                    UpdateVoucherDetails(STManager, EligibleMonthlyPayroll, False, False, CurrentAmount, CurrentVoucherRecordDescription, RecordNumber, BOVoucher, Nothing, BOTCodeSources, CurrentMonthlyPayrollDeduction.DeductionCode, Nothing, Nothing, True)
                Else
                    Dim CurrentValidationErrorString = VoucherRecordDescription & " expense not mapped"
                    InsertBOErrorLog(EligibleMonthlyPayroll.MonthlyPayroll.ClusterCode, EligibleMonthlyPayroll.MonthlyPayroll.PropertyCode, EligibleMonthlyPayroll.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EligibleMonthlyPayroll.MonthlyPayroll.PayMonth, ErrorRecordNumber, CurrentAmount, CurrentValidationErrorString, BOVoucher)
                End If
            Next

        End Sub


#End Region


    End Class

End Namespace
