' Builds or rebuilds the head-count payroll voucher, of voucher type "C", for one cluster,
' property and pay month, and declares indemnity voucher members that have no statements.
' CreateHeadCountVoucher validates its inputs and reuses or creates the voucher. It then clears
' earlier details and error logs, loads the master collections and statistic mapping rules from
' the ST implementation, and matches qualifying monthly payroll rows to those rules. Each match
' becomes either a voucher detail or an error log entry, and the method ends with one
' SaveChanges(True) call.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces
Imports System.Data.Objects.SqlClient
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports System.Transactions
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Entities.Extensions.Helpers
Imports Raldano.Bayan.Entities.Extensions.Views

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

        Public Sub CreateHeadCountVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String,
                                    LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements IPR.CreateHeadCountVoucher
            ValidateCreateVoucher(ClusterCode, PropertyCode, PayMonth)
            Dim NewVoucher As Boolean = False
            ' Reusing the stored voucher for the same keys makes a rerun refresh the existing
            ' voucher instead of adding a second one for the month.
            Dim BOVoucher As BOVoucher = GetBOVoucher(ClusterCode, PropertyCode, "C", PayMonth)
            If BOVoucher Is Nothing Then
                BOVoucher = New BOVoucher
                BOVoucher.ClusterCode = ClusterCode
                BOVoucher.PropertyCode = PropertyCode
                BOVoucher.VoucherTypeCode = "C"
                BOVoucher.PayMonth = PayMonth
                BOVoucher.LastVoucherByNumber = LoginEmployeeNumber
                BOVoucher.LastVoucherByPropertyCode = LoginEmployeePropertyCode
                BOVoucher.LastVoucherDate = Now
                ' SingleOrDefault yields Nothing when the cluster has no voucher type "C" and
                ' throws when it has more than one.
                BOVoucher.BOVouchType = GetST.GetBOVouchTypes(ClusterCode).Where(Function(x) x.VouchTypeCode = "C").SingleOrDefault()
                NewVoucher = True
            Else

                ' Old lines are dropped so the loop below writes a full fresh set of details, not
                ' additions on top of the previous run.
                BOVoucher.BOVoucherDetails.Clear()
                BOVoucher.LastVoucherDate = Now
                BOVoucher.LastVoucherByNumber = LoginEmployeeNumber
                BOVoucher.LastVoucherByPropertyCode = LoginEmployeePropertyCode
            End If
            ' The logs are copied into a list first, so removing them from BOErrorLogs does not
            ' change the sequence being looped over.
            Dim ExisitingPayrollErrorLog As List(Of BOErrorLog) = GetBOErrorLog(ClusterCode, PropertyCode, "C", PayMonth).ToList
            For Each PayrollErrorLog As BOErrorLog In ExisitingPayrollErrorLog
                BOVoucher.BOVouchType.BOErrorLogs.Remove(PayrollErrorLog)
            Next
            Dim STIMPlementation As IST = GetST()
            Dim ExcludeTerminatedEmployees As Boolean = STIMPlementation.GetBOVoucherTypeSetup(ClusterCode, PropertyCode, "C").ExcludeTerminatedEmployees
            Dim CurrentUnitCollection As IQueryable(Of SystemCollection) = STIMPlementation.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.UnitMasterCollection)
            Dim CurrentEmpCollection As IQueryable(Of SystemCollection) = STIMPlementation.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.EmployeeMasterCollection)
            Dim OccCollection As IQueryable(Of SystemCollection) = STIMPlementation.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.OccupationMasterCollection)
            Dim GradeCollection As IQueryable(Of SystemCollection) = STIMPlementation.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.GradeMasterCollection)
            Dim EmpTypeCollection As IQueryable(Of SystemCollection) = STIMPlementation.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.EmployeeAccountStatisticSetupCollection)
            Dim DBTCodeSource As List(Of BOTCodeSource) = STIMPlementation.GetBOTCodeSources(ClusterCode).ToList
            ' Only statistic mappings that carry an account number become rules. The credit
            ' account and T-values stay Nothing, so every head-count rule posts to the debit side
            ' only.
            Dim Mapping As IQueryable(Of BOMappingRule) = (From R In STIMPlementation.GetBOStatisticMappings(ClusterCode, PropertyCode, "C") Where Not String.IsNullOrEmpty(R.AccountNumber) Select New BOMappingRule() With {
                         .UnitID = R.UnitID,
                         .UnitCollectionID = R.UnitCollectionID,
                         .OccupationCode = R.OccupationCode,
                         .OccupationCollectionID = R.OccupationCollectionID,
                         .GradeCode = R.GradeCode,
                         .GradeCollectionID = R.GradeCollectionID,
                         .EmployeeTypeCode = R.EmployeeTypeCode,
                         .EmployeeTypeCollectionID = R.EmployeeTypeCollectionID,
                         .EmployeeNumber = R.EmployeeNumber,
                         .DBAccountNumber = R.AccountNumber,
                         .DBTValues = R.TValues,
                         .RuleNumber = R.RuleNumber,
                         .EmployeeCollectionID = R.EmployeeCollectionID,
                         .CRAccountNumber = Nothing,
                         .CRTvalues = Nothing})
            ' A payroll row qualifies when terminated rows are allowed or the row is not
            ' terminated, and also when its payment duration code is "M" or it has more than 16
            ' working days. For example, a non-monthly row with 16 days is left out and one with
            ' 17 is kept.
            Dim EmployeesExtractionRules As List(Of BOVoucherEmployeeMappingRule) = GetBOEmployeesRule(GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).Where(Function(M) (ExcludeTerminatedEmployees = False OrElse M.Terminated = False) AndAlso
                                                                                                                                                                    (M.EmployeeType.PaymentDurationCode = "M" OrElse
                                                                                                                                                                    (M.WorkingDays.HasValue AndAlso
                                                                                                                                                                    M.WorkingDays > 16))).ToList(),
                                                                                                Mapping, CurrentUnitCollection, CurrentEmpCollection, OccCollection, GradeCollection, EmpTypeCollection, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, BOVoucherMappingModes.PayrollTransaction, False)
            Dim AmountDB As Decimal = 0D
            Dim AmountCR As Decimal = 0D
            Dim Discripation As String
            For Each EmployeeRule As BOVoucherEmployeeMappingRule In EmployeesExtractionRules
                Dim HeadCount As Integer = 0
                If EmployeeRule.MonthlyPayroll.EmployeeType.PaymentDurationCode = "M" Then
                    HeadCount = 1
                Else
                    ' Non-monthly staff count as a fraction of the month rounded by CInt. For
                    ' example, 20 working days over 30 payroll days gives 0.667, which rounds to
                    ' 1. When MonthPayrollDays has no value the divisor is 1, so 20 working days
                    ' would count as 20.
                    HeadCount = CInt(EmployeeRule.MonthlyPayroll.WorkingDays / If(EmployeeRule.MonthlyPayroll.MonthPayrollDays.HasValue, EmployeeRule.MonthlyPayroll.MonthPayrollDays, 1D))
                End If
                Discripation = "Head Count"
                ' The rule matcher may return a payroll row with no debit account. Such a row is
                ' recorded in the error log with its head count instead of being posted.
                If Not String.IsNullOrWhiteSpace(EmployeeRule.DBAccountNumber) Then
                    UpdateVoucherDetails(STIMPlementation, EmployeeRule, False, False, HeadCount, Discripation, AmountDB, BOVoucher, Nothing, DBTCodeSource, Nothing, Nothing, Nothing, False)
                Else
                    ' AmountCR is never changed in this method, so it is passed as 0.
                    InsertBOErrorLog(ClusterCode, PropertyCode, EmployeeRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, PayMonth, AmountCR, HeadCount, Discripation, BOVoucher)
                End If
            Next
            ' Only a voucher built in this call goes to InsertBOVoucher, because a reused one was
            ' already obtained through GetBOVoucher.
            If NewVoucher Then
                InsertBOVoucher(BOVoucher, False)
            End If
            ' The cleared details, the removed logs, the new details, the error entries and any
            ' new voucher are all saved by this single call at the end.
            SaveChanges(True)
        End Sub

        Public Function GetIndemnityVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Views.Payroll.Voucher.MainDetails)

        End Function

        Public Sub CreateIndemnityVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

        End Sub
    End Class
End Namespace
