' Builds report data sets of monthly payroll bank transfers and cash payslip allowances, and
' declares a payroll view with salary totals. Each data source inherits the monthly-payroll base,
' fills the base's considered pay months, and then loads records for the current cluster and
' property in those months. The rows are then shaped into custom-report view objects. Both sources
' materialize their query results and do the joins and filters in memory. Each source must build
' its month list before it reads ConsideredPayrollMonths.
Imports Raldano.Bayan.Business.Commands.Core
Imports Raldano.Bayan.Business.Commands.HR
Imports Raldano.Bayan.Business.Commands.PR
Imports Raldano.Bayan.Business.Commands.ST
Imports Raldano.Bayan.Business.Commands.TK
Imports Raldano.Bayan.Business.Commands.TR
Imports Raldano.Bayan.Business.ST.MonthlyPayroll
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Business.Common.CodeGenerators
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll
Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll

Namespace Bayan.Business.Reports.CustomReport.DataSource
    Partial Public Class MonthlyPayrollList
        Inherits CustomReport.DataSource.Base.MonthlyPayroll

        ''' <summary>
        ''' Extends the inherited payroll view with salary totals, working days and an in-kind flag,
        ''' so one row can carry both the base payroll fields and these computed amounts.
        ''' </summary>
        Public Class MonthlyPayrollListHelperView
            Inherits Global.Raldano.Bayan.Business.Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll

            Public Property NetSalary As Decimal
            Public Property BasicSalary As Decimal
            Public Property ActualBasicSalary As Decimal
            Public Property TotalAllowances As Decimal
            Public Property TotalInkindAllowances As Decimal
            Public Property GrossSalary As Decimal
            Public Property DueSalary As Decimal
            Public Property TotalDeductions As Decimal
            Public Property WorkingDays As Decimal
            Public Property InKind As Boolean
        End Class
    End Class
    ''' <summary>
    ''' Report data source that pairs each stored bank transfer with the payroll record of the same
    ''' employee and month. Year-to-date handling is set per instance rather than fixed by the
    ''' class.
    ''' </summary>
    Public Class PayrollBankTransfer
        Inherits CustomReport.DataSource.Base.MonthlyPayroll
        ''' <summary>
        ''' All arguments except the year-to-date flag go to the base constructor; the flag is kept
        ''' in _YTD.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities,
                       ByRef CommonVeriablesParameter As CommonVeriables,
                       ByRef Lexicon As Lexicon,
                       ByRef FilterCriteiraObjParameter As FilterCriteira,
                       DesginViewParameter As Boolean, YTDParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)
            _YTD = YTDParameter
        End Sub

        Private _YTD As Boolean
        ''' <summary>
        ''' Overrides the base behaviour so that it reports whatever flag the caller gave to the
        ''' constructor.
        ''' </summary>
        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return _YTD
            End Get
        End Property

        ''' <summary>
        ''' Data set "PayrollBankTransfer": one row per bank transfer of the employees and months in
        ''' FilterView within the considered pay months, with the payroll record's totals and exchange rate.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Must run before ConsideredPayrollMonths is read by the next two statements, which
            ' both filter on that month list.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' ToList loads the payroll records into memory, so the join below runs on objects
            ' rather than in the database.
            Dim Payrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()
            ' Transfers are filtered in the database by cluster, property and month, then loaded,
            ' and inner-joined on employee number and pay month. A transfer with no payroll record
            ' for its month gives no row. For example, a transfer for employee 100 in month 3 is
            ' dropped when employee 100 only has payrolls for months 1 and 2. A missing branch or
            ' bank leaves the bank fields Nothing, and a missing exchange rate becomes 1.0, so
            ' amounts pass through unchanged when the rate is applied.
            Return (From Transfer In DataContext.Set(Of Entities.MonthlyPayrollBankTransfer)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(x.PayMonth)).ToList()
                    Join Payroll In Payrolls On Transfer.EmployeeNumber Equals Payroll.EmployeeNumber And Transfer.PayMonth Equals Payroll.PayMonth
                    Select New Global.Raldano.Bayan.Business.Reports.Views.Custom.Payroll.MonthlyPayrollList.PayrollBankTransfer With {
                        .ClusterCode = Transfer.ClusterCode,
                        .PropertyCode = Transfer.PropertyCode,
                        .EmployeeNumber = Transfer.EmployeeNumber,
                        .PayMonth = Transfer.PayMonth,
                        .Calculated = If(Payroll.Calculated, False),
                        .Terminated = If(Payroll.Terminated, False),
                        .BankBranchCode = Transfer.BankBranchCode,
                        .BankBranchName = If(Transfer.BankBranch Is Nothing, Nothing, Transfer.BankBranch.BankBranchName),
                        .BankBranchNameAlternate = If(Transfer.BankBranch Is Nothing, Nothing, Transfer.BankBranch.BankBranchNameAlternate),
                        .BankCode = If(Transfer.BankBranch Is Nothing, Nothing, Transfer.BankBranch.BankCode),
                        .BankName = If(Transfer.BankBranch Is Nothing OrElse Transfer.BankBranch.Bank Is Nothing, Nothing, Transfer.BankBranch.Bank.BankName),
                        .BankNameAlternate = If(Transfer.BankBranch Is Nothing OrElse Transfer.BankBranch.Bank Is Nothing, Nothing, Transfer.BankBranch.Bank.BankNameAlternate),
                        .TotalDeductions = If(Payroll.TotalDeductions, 0),
                        .NetSalary = If(Payroll.NetSalary, 0),
                        .TransferAmount = If(Transfer.TransferAmount, 0),
                        .ExchangeRate = If(Payroll.ExchangeRate, 1.0)}).ToList()
        End Function
    End Class
End Namespace

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    ''' <summary>
    ''' Payslip data source listing an employee's cash allowance lines for each considered pay
    ''' month.
    ''' </summary>
    Public Class Allowance
        Inherits CustomReport.DataSource.Base.MonthlyPayroll

        Private FromPayMonthFirstDate, ToPayMonthFirstDate As Date

        ''' <summary>
        ''' Only forwards its arguments to the base constructor; this class adds no state of its own
        ''' here.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities,
                       ByRef CommonVeriablesParameter As CommonVeriables,
                       ByRef LexiconParameter As Lexicon,
                       ByRef FilterCriteiraObjParameter As FilterCriteira,
                       DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub


        ''' <summary>
        ''' One row per cash allowance line of the employees and months in FilterView, within the
        ''' considered pay months, with the allowance's names; missing amounts and days read as zero.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Fills the considered pay months by pay month before the allowance query below reads
            ' ConsideredPayrollMonths.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            ' Allowance lines are loaded first and filtered in memory. A line whose Allowance is
            ' Nothing is skipped, and this check is what keeps the Allowance name reads below from
            ' failing on a null reference. Lines for in-kind allowances are skipped as well.
            Return (From Line In FunctionsModule.GetMonthlyPayrollAllowances(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()
                    Where Line.Allowance IsNot Nothing AndAlso Line.Allowance.Inkind = False
                    Select New Reports.Views.Custom.Payroll.Payslip.Allowance With {
                        .ClusterCode = Line.ClusterCode,
                        .PropertyCode = Line.PropertyCode,
                        .EmployeeNumber = Line.EmployeeNumber,
                        .PayMonth = Line.PayMonth,
                        .AllowanceCode = Line.AllowanceCode,
                        .AllowanceName = Line.Allowance.AllowanceName,
                        .AllowanceNameAlternate = Line.Allowance.AllowanceNameAlternate,
                        .AllowanceAmount = If(Line.AllowanceAmount, 0),
                        .CalculatedAmount = If(Line.CalculatedAmount, 0),
                        .TotalAmount = If(Line.TotalAmount, 0),
                        .AllowanceDays = If(Line.AllowanceDays, 0),
                        .CalculatedAllowanceDays = If(Line.CalculatedAllowanceDays, 0),
                        .OriginalAmount = If(Line.OriginalAmount, 0)}).ToList()
        End Function
    End Class
End Namespace
