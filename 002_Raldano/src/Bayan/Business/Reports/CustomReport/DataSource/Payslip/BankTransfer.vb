Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    Partial Public Class BankTransfer
        Inherits Base.MonthlyPayroll

#Region "ToPayMonth,FromPayMonth"
        ''' <summary>
        ''' These bounds stay at Date's default (MinValue) until assigned.
        ''' </summary>
        Private FromPayMonthFirstDate As Date
        Private ToPayMonthFirstDate As Date
#End Region

#Region "New"
        ''' <summary>
        ''' Every argument goes unchanged to MonthlyPayroll, and no month bounds are set here.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub
#End Region

        ''' <summary>
        ''' One row per bank transfer of the employees and months in FilterView, within the considered pay
        ''' months, with the branch's and bank's names.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Runs before the query is built, because the Where clause below reads
            ' ConsideredPayrollMonths, so any month setup this call does for ByPayMonth must
            ' already be in place.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            ' The cluster, property and month filter is applied to the entity set, and ToList then
            ' loads the results into memory, so the four-key join with FilterView runs in memory.
            ' Because this is an inner join, a transfer with no matching filter row is dropped,
            ' and a transfer that matches two filter rows appears twice. Branch and bank fields
            ' fall back to Nothing when either navigation is missing, and OrElse keeps Bank from
            ' being read when BankBranch is Nothing. For example, a transfer with TransferAmount
            ' Nothing and no branch yields BankBranchName Nothing and TransferAmount 0.
            Return (From Transfer In DataContext.Set(Of Entities.MonthlyPayrollBankTransfer)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(x.PayMonth)).ToList()
                    Join Filter In FilterView.ToList() On Transfer.ClusterCode Equals Filter.ClusterCode And Transfer.PropertyCode Equals Filter.PropertyCode And Transfer.PayMonth Equals Filter.PayMonth And Transfer.EmployeeNumber Equals Filter.EmployeeNumber
                    Select New Reports.Views.Custom.Payroll.Payslip.BankTransfer With {
                        .ClusterCode = Transfer.ClusterCode,
                        .PropertyCode = Transfer.PropertyCode,
                        .EmployeeNumber = Transfer.EmployeeNumber,
                        .PayMonth = Transfer.PayMonth,
                        .BankBranchCode = Transfer.BankBranchCode,
                        .BankBranchName = If(Transfer.BankBranch Is Nothing, Nothing, Transfer.BankBranch.BankBranchName),
                        .BankBranchNameAlternate = If(Transfer.BankBranch Is Nothing, Nothing, Transfer.BankBranch.BankBranchNameAlternate),
                        .BankCode = If(Transfer.BankBranch Is Nothing, Nothing, Transfer.BankBranch.BankCode),
                        .BankName = If(Transfer.BankBranch Is Nothing OrElse Transfer.BankBranch.Bank Is Nothing, Nothing, Transfer.BankBranch.Bank.BankName),
                        .BankNameAlternate = If(Transfer.BankBranch Is Nothing OrElse Transfer.BankBranch.Bank Is Nothing, Nothing, Transfer.BankBranch.Bank.BankNameAlternate),
                        .BankAccountNumber = Transfer.BankAccountNumber,
                        .TransferAmount = If(Transfer.TransferAmount, 0)}).ToList()
        End Function
    End Class
End Namespace
