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
        ''' Per-employee salary summary row: the payroll view plus the salary totals and working
        ''' days.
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
    ''' Bank-transfer list of salaries. It shares the monthly payroll base and differs only in that
    ''' the caller picks the YTD behaviour per instance.
    ''' </summary>
    Public Class PayrollBankTransfer
        Inherits CustomReport.DataSource.Base.MonthlyPayroll
        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities,
                       ByRef CommonVeriablesParameter As CommonVeriables,
                       ByRef Lexicon As Lexicon,
                       ByRef FilterCriteiraObjParameter As FilterCriteira,
                       DesginViewParameter As Boolean, YTDParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)
            ' This runs after MyBase.New, so while the base constructor runs, YTDBehavior still
            ' returns False.
            _YTD = YTDParameter
        End Sub

        Private _YTD As Boolean
        ''' <summary>
        ''' True makes the list cover the year to date; False limits it to a single month.
        ''' </summary>
        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return _YTD
            End Get
        End Property
    End Class
End Namespace

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    Public Class Allowance
        Inherits CustomReport.DataSource.Base.MonthlyPayroll

        Private FromPayMonthFirstDate, ToPayMonthFirstDate As Date

        ''' <summary>
        ''' There is no YTD parameter here, so YTDBehavior keeps the base class setting.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities,
                       ByRef CommonVeriablesParameter As CommonVeriables,
                       ByRef LexiconParameter As Lexicon,
                       ByRef FilterCriteiraObjParameter As FilterCriteira,
                       DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub

    End Class
End Namespace
