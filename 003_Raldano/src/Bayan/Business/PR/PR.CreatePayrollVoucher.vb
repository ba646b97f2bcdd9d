' Builds or rebuilds the payroll voucher (type code "P") for one cluster, property and pay month,
' and reports whether the payroll voucher difference views still show an amount.
' CreatePayrollVoucher first validates the payroll month. It then loads the existing voucher or
' creates a new one, clears its details and removes its old error logs. Next it reads setup flags
' and system collections once and passes them, with the same voucher object and the SystemCode and
' UnitSystemCode counters, to a fixed sequence of detail builders. It ends with the difference
' calculation, an insert for new vouchers and a single save.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Filters
Imports System.Data.Entity
Imports Raldano.Core
Imports System.Transactions
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.Business
Imports Raldano.Bayan.Interfaces.Business.PR
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.PR.IPR

#Region "Payroll Voucher"
        ''' <summary>
        ''' Returns OneDecimal as soon as either difference view sums to 0.01 or more, checking
        ''' vacations first and employees second, and returns ZeroDecimal only when both sums stay
        ''' below 0.01.
        ''' </summary>
        Public Function PayrollVoucherDifferenceExist(ClusterCode As String, PropertyCode As String, PayMonth As String) As Constants.BOPayrollVoucherDifferenceTypes Implements Interfaces.PR.IPR.PayrollVoucherDifferenceExist
            'First check whether the difference against vacations is 0.01 or bigger
            Dim ObjOneDecimal As Decimal = (From VoucherDifference In GetPayrollVoucherDifferenceViewAgainstVacation(ClusterCode, PropertyCode, PayMonth)
                                            Select VoucherDifference.Debit).Sum()
            ' The threshold is inclusive: a vacation Debit total of 0.01 returns OneDecimal, while
            ' 0.009 falls through to the employee check.
            If ObjOneDecimal >= 0.01 Then
                Return Constants.BOPayrollVoucherDifferenceTypes.OneDecimal
            End If

            'Then check whether the difference against employees is 0.01 or bigger
            Dim ObjTwoDecimals As Decimal = (From VoucherDifference In GetPayrollVoucherDifferenceViewAgainstEmployee(ClusterCode, PropertyCode, PayMonth)
                                             Select VoucherDifference.Credit).Sum()
            ' This check is reached only when the vacation total was below 0.01, and it sums the
            ' Credit column rather than Debit; a Credit total of 0.02 also returns OneDecimal.
            If ObjTwoDecimals >= 0.01 Then
                Return Constants.BOPayrollVoucherDifferenceTypes.OneDecimal
            End If
            'Otherwise there is no difference
            Return Constants.BOPayrollVoucherDifferenceTypes.ZeroDecimal
        End Function



#Region "Voucher Check"
        ''' <summary>
        ''' Regenerates the whole voucher on every call, so running it again for the same month
        ''' replaces the earlier details instead of adding to them.
        ''' </summary>
        Public Sub CreatePayrollVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements Interfaces.PR.IPR.CreatePayrollVoucher
            Dim ExcludeTerminatedEmployees As Boolean
            ' Validation runs before anything is loaded or changed, so a posted or uncalculated
            ' month throws and leaves the voucher untouched.
            ValidateCreateVoucher(ClusterCode, PropertyCode, PayMonth)
            Dim ObjBOVoucher As BOVoucher = GetBOVoucher(ClusterCode, PropertyCode, "P", PayMonth)
            Dim IsNewBOVoucher As Boolean = False
            If ObjBOVoucher Is Nothing Then
                ObjBOVoucher = New BOVoucher
                ObjBOVoucher.ClusterCode = ClusterCode
                ObjBOVoucher.PropertyCode = PropertyCode
                ObjBOVoucher.VoucherTypeCode = "P"
                ObjBOVoucher.PayMonth = PayMonth
                ObjBOVoucher.LastVoucherByPropertyCode = LoginEmployeePropertyCode
                ObjBOVoucher.LastVoucherByNumber = LoginEmployeeNumber
                ObjBOVoucher.LastVoucherDate = Now
                With ObjBOVoucher
                    ' SingleOrDefault leaves BOVouchType as Nothing when the cluster has no "P"
                    ' voucher type and throws when it has more than one; the error log removal
                    ' below reads this property.
                    .BOVouchType = GetST.GetBOVouchTypes(ClusterCode).SingleOrDefault(Function(x) x.VouchTypeCode = "P")
                End With
                ' Records that the voucher must be inserted, which happens only after all details
                ' have been built.
                IsNewBOVoucher = True
            Else
                ' An existing voucher keeps its identity and keys; only the last-voucher audit
                ' fields are refreshed before its details are rebuilt.
                ObjBOVoucher.LastVoucherDate = Now
                ObjBOVoucher.LastVoucherByNumber = LoginEmployeeNumber
                ObjBOVoucher.LastVoucherByPropertyCode = LoginEmployeePropertyCode
            End If
            'Clear Old Details
            ObjBOVoucher.BOVoucherDetails.Clear()

            'Delete Old Error Logs ...
            Dim OldVoucherErrorLogs As List(Of BOErrorLog) = GetBOErrorLog(ClusterCode, PropertyCode, "P", PayMonth).ToList()
            ' The logs come from a separately materialized list, so removing them from
            ' BOVouchType.BOErrorLogs does not alter the sequence being looped over.
            For Each ErrorLog As BOErrorLog In OldVoucherErrorLogs
                ObjBOVoucher.BOVouchType.BOErrorLogs.Remove(ErrorLog)
            Next

            Dim ObjST As Interfaces.ST.IST = GetST()
            ' This flag is used by the payroll query below: when it is True, rows marked
            ' Terminated are left out of every detail builder.
            ExcludeTerminatedEmployees = ObjST.GetBOVoucherTypeSetup(ClusterCode, PropertyCode, "P").ExcludeTerminatedEmployees
            ' Passed only to the due salary builder, which is the one step given the working hours
            ' setting.
            Dim ExportWorkingHoursInPayrollVoucher As Boolean = ObjST.GetBOMainSetupView(ClusterCode, PropertyCode).ExportWorkingHoursInPayrollVoucher
            Dim VouchTypes As IQueryable(Of SystemCollection) = ObjST.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.VouchTypes)
            Dim VouchTrans As IQueryable(Of SystemCollection) = ObjST.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.VouchTrans)
            Dim SectionNo As IQueryable(Of SystemCollection) = ObjST.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.SectionNo)
            Dim VouchCodes As IQueryable(Of SystemCollection) = ObjST.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.VouchCodes)
            Dim DeductionRuleTypes As IQueryable(Of SystemCollection) = ObjST.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.VacationRuleType)
            Dim CashAllowanceCodes As IQueryable(Of SystemCollection) = ObjST.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.CashAllowanceCodes)
            Dim DeductionCodes As IQueryable(Of SystemCollection) = ObjST.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.DeductionCodes)
            Dim VoucherTCodeSource As IQueryable(Of SystemCollection) = ObjST.GetSystemCollectionsByCollectionType(ClusterCode, SystemCollections.VoucherTCodeSource)
            ' Materialized once so that each builder reuses the same in-memory list instead of
            ' querying again.
            Dim BOTCodeSources As List(Of BOTCodeSource) = ObjST.GetBOTCodeSources(ClusterCode).ToList()
            Dim BOSetup As BOSetup = ObjST.GetBOSetup(ClusterCode, PropertyCode)
            'Payroll Details
            Dim MonthlyPayroll As IQueryable(Of MonthlyPayroll) = (From M In GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth) Where ExcludeTerminatedEmployees = False OrElse M.Terminated = False)
            ' The list feeds the detail builders, while the unmaterialized query itself is what
            ' CalculatePayrollVoucherDifference receives.
            Dim MonthlyPayrolls As List(Of MonthlyPayroll) = MonthlyPayroll.ToList()

            'Start Create Details
            Dim UnitSystemCode As Integer = 0
            ' Both counters start at zero and are handed to each builder in the order below, so
            ' changing that order changes what every later builder receives.
            Dim SystemCode As Integer = 0
            'DSD
            CreateDueSalaryDetails(ObjST, ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, VouchTypes, VouchTrans, SectionNo, VouchCodes, DeductionRuleTypes, ObjBOVoucher, BOTCodeSources, ExportWorkingHoursInPayrollVoucher, SystemCode, UnitSystemCode)
            'CAD
            CreateCashAllowanceDetails(ObjST, ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, VouchTypes, VouchTrans, SectionNo, VouchCodes, DeductionRuleTypes, CashAllowanceCodes, ObjBOVoucher, BOTCodeSources, SystemCode, UnitSystemCode)
            'VD 
            CreateVacationsDetails(ObjST, ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, VouchTypes, VouchTrans, SectionNo, VouchCodes, DeductionRuleTypes, VoucherTCodeSource, ObjBOVoucher, BOTCodeSources, SystemCode, UnitSystemCode)
            'VNDD
            CreateDeductionDetails(ObjST, ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, VouchTypes, VouchTrans, SectionNo, VouchCodes, DeductionRuleTypes, DeductionCodes, ObjBOVoucher, BOTCodeSources, SystemCode, UnitSystemCode)
            'NSD 
            CreateNetSalaryDetails(ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, BOSetup, ObjBOVoucher, SystemCode, UnitSystemCode)
            'UWD 
            CreateUnClaimedWagesDetails(ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, BOSetup, ObjBOVoucher, SystemCode, UnitSystemCode)
            'WRD 
            CreateWagesReceivablesDetails(ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, BOSetup, ObjBOVoucher, SystemCode, UnitSystemCode)
            'DESD
            CreateDeductionEmployerShareDetails(ObjST, ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, VouchTypes, VouchTrans, SectionNo, VouchCodes, DeductionRuleTypes, DeductionCodes, ObjBOVoucher, BOTCodeSources, SystemCode, UnitSystemCode)
            'IAD 
            CreateInkindAllowanceDetails(ObjST, ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, VouchTypes, VouchTrans, SectionNo, VouchCodes, DeductionRuleTypes, CashAllowanceCodes, ObjBOVoucher, BOTCodeSources, SystemCode, UnitSystemCode)
            'Issued Tickets 
            Dim UseTicketAccruals As Boolean = ObjST.GetTicketSetup(ClusterCode, PropertyCode).UseTicketAccruals
            ' Issued ticket details are added only when the property's ticket setup uses accruals;
            ' otherwise the voucher has no ticket lines.
            If UseTicketAccruals Then
                CreateIssuedTicketsDetails(ObjST, ClusterCode, PropertyCode, PayMonth, MonthlyPayrolls, VouchTypes, VouchTrans, SectionNo, VouchCodes, DeductionRuleTypes, ObjBOVoucher, BOTCodeSources, SystemCode, UnitSystemCode)
            End If
            ' Difference
            CalculatePayrollVoucherDifference(ClusterCode, PropertyCode, PayMonth, MonthlyPayroll, BOSetup, ObjBOVoucher, SystemCode, UnitSystemCode)

            'End Create Voucher details       
            If IsNewBOVoucher Then
                ' Only a newly created voucher is inserted; an existing voucher is not inserted
                ' again, and its changes go through the SaveChanges call.
                InsertBOVoucher(ObjBOVoucher, False)
            End If
            ' A single save at the end persists the cleared details, the removed error logs and
            ' all the new lines together.
            SaveChanges(True)
        End Sub
        ''' <summary>
        ''' Throws when the month cannot have a voucher built; it returns normally only for a month
        ''' that is calculated and not posted.
        ''' </summary>
        Private Sub ValidateCreateVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String)
            Dim ObjPayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            ' Posted is checked first, so a month that is both posted and uncalculated raises the
            ' closed-month exception.
            If ObjPayrollMonth.Posted Then
                Throw New CreateVoucherForClosedMonthException
            ElseIf ObjPayrollMonth.PayrollCalculated = False Then
                Throw New CreateVoucherForUnCalculatedMonthException
            End If
        End Sub
#End Region

#End Region


    End Class
End Namespace
