' Builds the paid-vacation rows for the payslip custom report. GetDataSource loads the employee
' vacations for the current cluster and property and keeps those in the considered pay months with
' adjustment flag R or P. It then keeps only employees and months present in FilterView, and only
' vacations that start on the end date of one of the property's payroll months. Each surviving
' vacation becomes a PaidVacation view row carrying its days and vacation type names.
Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll.Payslip
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.HR.Gregorian
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.TR.Gregorian
Imports Raldano.Bayan.Business.TK.Gregorian

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip

    Public Class PaidVacation
        Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' Every argument is passed straight to the MonthlyPayroll base constructor; this class
        ''' adds no setup of its own.
        ''' </summary>
        Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)

        End Sub

        ''' <summary>
        ''' Get the Employee Vacation 
        ''' </summary>

        Private FromPayMonthFirstDate As DateTime
        Private ToPayMonthFirstDate As DateTime
        Public Overrides Function GetDataSource() As Object


            ' Called before both queries below, since each filters on ConsideredPayrollMonths.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)


            '' get every employee Vacation
            Dim EmployeeVacations = _
                HR.GetEmployeeVacationsByPropertyCode(ClusterCode _
                , PropertyCode)

            ' Deferred query: a vacation flagged "A", or one in a pay month outside
            ' ConsideredPayrollMonths, is dropped here.
            Dim ListEmployeeVacationsModel = From x In EmployeeVacations _
                                        Where ConsideredPayrollMonths.Contains(x.PayMonth) _
                                        And (x.AdjustmentFlag = "R" Or x.AdjustmentFlag = "P")
            Dim listPayrollMonth = PR.GetPayrollMonths(ClusterCode, PropertyCode, True)


            ' Payroll months are joined on cluster and property only, so the date test selects the
            ' month. A vacation starting on a day that is the EndDate of one payroll month yields
            ' one row, and it yields none if no month ends that day. Vacations with no
            ' VacationTypeCode are dropped before their type names are read.
            Dim PayrollMonthEmployeeVacationJoinWhereEndDateEqualDate = (From EV In ListEmployeeVacationsModel
                                                   Join F In FilterView
                                                   On EV.ClusterCode Equals F.ClusterCode _
                                           And EV.PropertyCode Equals F.PropertyCode _
                                           And EV.PayMonth Equals F.PayMonth _
                                           And EV.EmployeeNumber Equals F.EmployeeNumber
                                                   Join PM In listPayrollMonth
                                                   On EV.ClusterCode Equals PM.ClusterCode _
                                                              And EV.PropertyCode Equals PM.PropertyCode
                                                   Where EV.StartDate = PM.EndDate _
                                               And EV.VacationTypeCode IsNot Nothing _
                                               And ConsideredPayrollMonths.Contains(EV.PayMonth)
                                                   Select New Global.Raldano.Bayan.Business.Reports.Views.Custom.Payroll.Payslip.PaidVacation With {
                            .ClusterCode = EV.ClusterCode _
                            , .PropertyCode = EV.PropertyCode _
                            , .EmployeeNumber = EV.EmployeeNumber _
                            , .VacationDays = EV.VacationDays _
                       , .PayMonth = EV.PayMonth _
                       , .VacationTypeCode = EV.VacationTypeCode _
                       , .VacationTypeName = EV.VacationType.VacationTypeName _
                      , .VacationTypeNameAlternate = EV.VacationType.VacationTypeNameAlternate _
                            }).ToList()

            ' Returns a materialised list, which is empty when nothing matches.
            Return PayrollMonthEmployeeVacationJoinWhereEndDateEqualDate

        End Function
    End Class

End Namespace
