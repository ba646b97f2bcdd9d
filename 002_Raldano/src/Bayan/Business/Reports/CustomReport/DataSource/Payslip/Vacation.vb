' Builds the vacation rows of a payslip custom-report data source, on top of the monthly payroll
' base. GetDataSource loads the cluster and property's employee vacations for the considered pay
' months. It matches them in memory against FilterView by cluster, property, pay month and
' employee. It then drops any vacation that starts after the employee's latest non-reverted career
' termination. CareerTerminations builds that termination list once per instance and reuses it for
' every row.
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    Public Class Vacation
        Inherits DataSource.Base.MonthlyPayroll
        Private FromPayMonthFirstDate As Date
        Private ToPayMonthFirstDate As Date
        Private _CareerTermination As List(Of CareerTermination)
        Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub
        Public ReadOnly Property CareerTerminations As List(Of CareerTermination)
            Get
                If _CareerTermination Is Nothing Then
                    ' Built on first read and cached for the life of the instance. Reverted
                    ' terminations are removed first. Rows are then grouped per cluster, property
                    ' and employee, so each employee keeps only the latest MovementDate.
                    ' ClusterCode and PropertyCode in the Select are the group keys.
                    _CareerTermination = (From CareerTer In FunctionsModule.GetCareerTermination(DataContext, ClusterCode, PropertyCode) Where CareerTer.Reverted = False
                                    Group By CareerTer.ClusterCode, CareerTer.PropertyCode, CareerTer.EmployeeNumber Into Group
                                    Select New CareerTermination() With {.ClusterCode = ClusterCode,
                                                              .PropertyCode = PropertyCode,
                                                             .EmployeeNumber = EmployeeNumber,
                                                             .MovementDate = Group.Max(Function(x) x.MovementDate)
                    }).ToList
                End If
                Return _CareerTermination
            End Get
        End Property

        ''' <summary>
        ''' One row per employee vacation booked in a considered pay month, for the employees and months in
        ''' FilterView; a vacation starting after the employee's last (not reverted) termination is left out.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Runs first because the query below filters vacations by ConsideredPayrollMonths.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            ' The first ToList runs the database query; the join with FilterView, the termination
            ' check and the projection then run in memory. The date check is strict: with a
            ' termination on the 10th, a vacation starting on the 11th is dropped, while one
            ' starting on the 10th is kept. A missing vacation type gives Nothing for both names,
            ' and a missing amount gives 0.
            Return (From Vacation In DataContext.Set(Of EmployeeVacation)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(x.PayMonth)).ToList()
                    Join Filter In FilterView.ToList() On Vacation.ClusterCode Equals Filter.ClusterCode And Vacation.PropertyCode Equals Filter.PropertyCode And Vacation.PayMonth Equals Filter.PayMonth And Vacation.EmployeeNumber Equals Filter.EmployeeNumber
                    Where Not CareerTerminations.Any(Function(t) t.EmployeeNumber = Vacation.EmployeeNumber And t.MovementDate < Vacation.StartDate)
                    Select New Reports.Views.Custom.Payroll.Payslip.Vacation With {
                        .ClusterCode = Vacation.ClusterCode,
                        .PropertyCode = Vacation.PropertyCode,
                        .EmployeeNumber = Vacation.EmployeeNumber,
                        .PayMonth = Vacation.PayMonth,
                        .VacationTypeCode = Vacation.VacationTypeCode,
                        .VacationTypeName = If(Vacation.VacationType Is Nothing, Nothing, Vacation.VacationType.VacationTypeName),
                        .VacationTypeNameAlternate = If(Vacation.VacationType Is Nothing, Nothing, Vacation.VacationType.VacationTypeNameAlternate),
                        .VacationDays = Vacation.VacationDays,
                        .Amount = If(Vacation.VacationAmount, 0),
                        .AdjustmentFlag = Vacation.AdjustmentFlag}).ToList()
        End Function
    End Class
End Namespace
