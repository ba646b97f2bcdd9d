Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Daltedex.Core
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Resources
Imports Raldano.Daltedex.Business.Reports.Views.Custom.Payroll.Payslip

Namespace Daltedex.Business.Reports.CustomReport.DataSource.Payslip
    ''' <summary>
    ''' Builds the annual leave rows for the payslip report, one per employee, month and matching
    ''' vacation record, with ClusterCode and PropertyCode as the scope.
    ''' </summary>
    Public Class AnnualVacation
        Inherits Base.MonthlyPayroll

#Region "Declaration"

        Dim FromPayMonthFirstDate As Date
        Dim ToPayMonthFirstDate As Date

        ''' <summary>
        ''' Holds the rows built by MonthlyPayRollVacationsList. It stays Nothing until that
        ''' property is first read. The local of the same name in GetDataSource neither reads nor
        ''' sets it.
        ''' </summary>
        Dim _MonthlyPayRollVacationDS As List(Of VacationView)
#End Region

#Region "Constructor"
        ''' <summary>
        ''' Sets up nothing of its own. Every argument goes straight to MonthlyPayroll, and the
        ''' vacation cache is filled later, on first use.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As EntityFramework.DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub
#End Region

#Region "Function"

        ''' <summary>
        ''' Produces AnnualVacation rows for one cluster and property. The steps are: register the
        ''' pay months, load the employees and the month list, re-filter the cached vacation rows,
        ''' then cross employees with months. That cross product is narrowed in two ways: by
        ''' FilterView on the month key, and by each employee's own vacation rows. Scope is applied
        ''' twice, once in GetEmployees and again in the Where on ClusterCode and PropertyCode. The
        ''' result is handed back as Object.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' This runs before MonthlyPayRollVacationsList is first read, because that list is
            ' cached and filtered by ConsideredPayrollMonths.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)

            ' Because this is a List, the query below runs as LINQ to Objects over data already in
            ' memory. Any employee outside the scope that GetEmployees returns is removed again by
            ' the Where clause.
            Dim _EmployeeDS As List(Of Entities.Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True).ToList()
            ' Keys are sorted as text, so months come in order only if their keys sort that way as
            ' strings.
            Dim _MonthList = (New ResourceManager()).GetKeyValuePairsList(Of String)(ResourceType.Month).OrderBy(Function(x) x.Key).ToArray()

            ' This local hides the field of the same name. It re-filters the cached list and drops
            ' the vacation type names.
            Dim _MonthlyPayRollVacationDS As List(Of VacationView) = (From MV In MonthlyPayRollVacationsList
                                                                      Where MV.VacationTypeCode = "A" And ConsideredPayrollMonths.Contains(MV.PayMonth)
                                                                      Select New VacationView() With
                                                                             {.ClusterCode = MV.ClusterCode,
                                                                     .PropertyCode = MV.PropertyCode,
                                                                     .EmployeeNumber = MV.EmployeeNumber,
                                                                     .PayMonth = MV.PayMonth,
                                                                     .OpenBalance = MV.OpenBalance,
                                                                     .CloseBalance = MV.CloseBalance,
                                                                     .Added = MV.Added,
                                                                     .Taken = MV.Taken,
                                                                     .VacationTypeCode = MV.VacationTypeCode}).ToList()
            ' Crosses every employee with every month. The FilterView join compares only the part
            ' of F.PayMonth before the first "/" with the month key.
            Dim _AnnualVacationList As List(Of Raldano.Daltedex.Business.Reports.Views.Custom.Payroll.Payslip.AnnualVacation) = (From E In _EmployeeDS
                                                                  From MN In _MonthList
                                                                  Join F In FilterView On E.ClusterCode & "-" & E.PropertyCode & "/" & MN.Key & "/" & E.EmployeeNumber Equals F.ClusterCode & "-" & F.PropertyCode & "/" & F.PayMonth.Split("/"c)(0) & "/" & F.EmployeeNumber
                                                                  Group Join V In _MonthlyPayRollVacationDS
                                                                  On E.ClusterCode & "-" & E.PropertyCode & "/" & E.EmployeeNumber Equals V.ClusterCode & "-" & V.PropertyCode & "/" & V.EmployeeNumber
                                                                  Into MVgroup = Group
                                                                  From V In MVgroup.DefaultIfEmpty()
                                                                  Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And (V IsNot Nothing AndAlso V.PayMonth = MN.Key & "/" & V.PayMonth.Split("/"c)(1))
                                                                  Select New Raldano.Daltedex.Business.Reports.Views.Custom.Payroll.Payslip.AnnualVacation With {
                                                                         .ClusterCode = E.ClusterCode,
                                                                         .PropertyCode = E.PropertyCode,
                                                                         .EmployeeNumber = E.EmployeeNumber,
                                                                         .PayMonth = V?.PayMonth,
                                                                         .Month = MN.Key & V?.PayMonth.Split("/"c)(1),
                                                                         .MonthName = MN.Value,
                                                                         .VacationTypeCode = V?.VacationTypeCode,
                                                                         .OpenBalance = If(V IsNot Nothing, V.OpenBalance, 0),
                                                                         .CloseBalance = If(V IsNot Nothing, V.CloseBalance, 0),
                                                                         .Added = If(V IsNot Nothing, V.Added, 0),
                                                                         .Taken = If(V IsNot Nothing, V.Taken, 0)
                                                                        }).ToList()

            ' Every returned row comes from a vacation record, because the Where requires V IsNot
            ' Nothing. An employee-month pair with no matching type "A" record therefore adds no
            ' row. A record is kept for month key K only when its PayMonth rebuilds as K, "/", and
            ' the text after the first "/". For example, key "02" with PayMonth "02/9" rebuilds to
            ' "02/9", matches, and gives Month "029", while key "12" rebuilds "12/9" and is
            ' dropped. A PayMonth with a second "/" never rebuilds equal, and one with no "/"
            ' makes Split(...)(1) throw. Duplicate FilterView entries for the same employee and
            ' month multiply the output rows, since the join yields one row per match.
            Return _AnnualVacationList
        End Function

        ''' <summary>
        ''' Lazily builds the type "A" vacation rows for the current scope, restricted to pay months
        ''' that are both in FilterView and in ConsideredPayrollMonths. Vacation type names are
        ''' filled in here. GetDataSource's copy drops them. Every read returns the same list
        ''' instance, so a caller that changes it also changes what later reads and GetDataSource
        ''' see.
        ''' </summary>
        Public ReadOnly Property MonthlyPayRollVacationsList As List(Of VacationView)
            Get
                ' Built once per instance and cached, so the filter and considered months used on
                ' the first read hold for every later read.
                If _MonthlyPayRollVacationDS Is Nothing Then
                    ' No database work happens at this point. The query below composes onto this
                    ' IQueryable and runs once, at its ToList. Unlike GetDataSource, the
                    ' FilterView join here uses the full PayMonth, so a vacation record must match
                    ' a FilterView row exactly on cluster, property, pay month and employee.
                    Dim _MonthlyPayrollVacations As IQueryable(Of MonthlyPayrollVacation) = FunctionsModule.GetMonthlyPayrollVacations(DataContext, ClusterCode, PropertyCode)

                    ' Matches FilterView on the full PayMonth and employee key, and only for
                    ' vacation type "A". Missing balances, additions and days taken become 0.
                    _MonthlyPayRollVacationDS = (From MV In _MonthlyPayrollVacations
                                                 Join F In FilterView
                                                     On MV.ClusterCode & "-" & MV.PropertyCode & "/" & MV.PayMonth & "/" & MV.EmployeeNumber _
                                                         Equals F.ClusterCode & "-" & F.PropertyCode & "/" & F.PayMonth & "/" & F.EmployeeNumber
                                                 Where MV.VacationTypeCode = "A" And ConsideredPayrollMonths.Contains(MV.PayMonth)
                                                 Select New VacationView() With
                                                         {.ClusterCode = MV.ClusterCode,
                                                         .PropertyCode = MV.PropertyCode,
                                                         .EmployeeNumber = MV.EmployeeNumber,
                                                         .PayMonth = MV.PayMonth,
                                                         .VacationTypeCode = MV.VacationTypeCode,
                                                         .VacationTypeName = If(MV.VacationTypeCode IsNot Nothing, MV.VacationType.VacationTypeName, Nothing),
                                                         .VacationTypeNameAlternate = If(MV.VacationTypeCode IsNot Nothing, MV.VacationType.VacationTypeNameAlternate, Nothing),
                                                         .CloseBalance = If(MV.CloseBalance.HasValue, MV.CloseBalance, 0),
                                                         .OpenBalance = If(MV.OpenBalance.HasValue, MV.OpenBalance, 0),
                                                         .Taken = If(MV.Taken.HasValue, MV.Taken, 0),
                                                         .Added = If(MV.Added.HasValue, MV.Added, 0)
                                                         }).ToList()
                End If

                ' ToList never returns Nothing. After the first read, the Is Nothing check
                ' therefore skips the query even when the list came back empty.
                Return _MonthlyPayRollVacationDS
            End Get
        End Property

#End Region

    End Class
End Namespace
