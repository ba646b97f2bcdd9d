' Produces closing vacation balances for a payslip report. A lazily built query reads the monthly
' payroll vacation rows for the current cluster and property, keeps those matching FilterView and
' a considered pay month, and turns missing balances into zero. GetDataSource calls
' AddPayMonthsToList with PeriodEnum.ByPayMonth, then runs that query and copies each row into the
' report's view type.
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    Public Class VacationBalance
        Inherits Base.MonthlyPayroll

        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub

#Region "Vacation"
        ''' <summary>
        ''' Holds the query built on first read. It stays Nothing until then and is reused
        ''' afterwards, though as an IQueryable it is run against the data context each time it is
        ''' enumerated.
        ''' </summary>
        Private _MonthlyPayRollVacationDS As IQueryable(Of MonthlyPayRollVacationView)
        Public ReadOnly Property MonthlyPayRollVacationsList As IQueryable(Of MonthlyPayRollVacationView)
            Get
                If IsNothing(_MonthlyPayRollVacationDS) Then
                    Dim VacationsList = FunctionsModule.GetMonthlyPayrollVacations(DataContext, ClusterCode, PropertyCode)
                    ' The inner join matches on all four keys, so a vacation row with no matching
                    ' FilterView row is dropped, and several matching FilterView rows would repeat
                    ' it. Nullable balances become zero: a row with no CloseBalance and Taken 3
                    ' yields CloseBalance 0 and Taken 3. Type names stay Nothing when no vacation
                    ' type code is set.
                    _MonthlyPayRollVacationDS = (From MV In VacationsList
                         Join F In FilterView On MV.ClusterCode Equals F.ClusterCode And MV.PropertyCode Equals F.PropertyCode And MV.PayMonth Equals F.PayMonth And MV.EmployeeNumber Equals F.EmployeeNumber
                         Where ConsideredPayrollMonths.Contains(MV.PayMonth)
                         Select New MonthlyPayRollVacationView With
                        {.ClusterCode = MV.ClusterCode,
                         .PropertyCode = MV.PropertyCode,
                         .EmployeeNumber = MV.EmployeeNumber,
                         .PayMonth = MV.PayMonth,
                         .VacationTypeCode = MV.VacationTypeCode,
                         .VacationTypeName = If(MV.VacationTypeCode IsNot Nothing, MV.VacationType.VacationTypeName, Nothing),
                         .VacationTypeNameAlternate = If(MV.VacationTypeCode IsNot Nothing, MV.VacationType.VacationTypeNameAlternate, Nothing),
                         .CloseBalance = If(MV.CloseBalance.HasValue, MV.CloseBalance, CDec(0)),
                         .OpenBalance = If(MV.OpenBalance.HasValue, MV.OpenBalance, CDec(0)),
                         .Taken = If(MV.Taken.HasValue, MV.Taken, CDec(0)),
                         .Added = If(MV.Added.HasValue, MV.Added, CDec(0))
                        }
                        )
                End If

                Return _MonthlyPayRollVacationDS
            End Get
        End Property
#End Region



        ''' <summary>
        ''' One row per employee, month and vacation type in MonthlyPayRollVacationsList, with its closing
        ''' balance.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            ' ToList executes the query before projecting. Only CloseBalance is carried over; the
            ' open, taken and added figures are left out.
            Return (From MV In MonthlyPayRollVacationsList.ToList()
                    Select New Reports.Views.Custom.Payroll.Payslip.VacationBalance With {
                        .ClusterCode = MV.ClusterCode,
                        .PropertyCode = MV.PropertyCode,
                        .EmployeeNumber = MV.EmployeeNumber,
                        .PayMonth = MV.PayMonth,
                        .CloseBalance = MV.CloseBalance,
                        .VacationTypeCode = MV.VacationTypeCode,
                        .VacationTypeName = MV.VacationTypeName,
                        .VacationTypeNameAlternate = MV.VacationTypeNameAlternate}).ToList()
        End Function
    End Class
End Namespace
