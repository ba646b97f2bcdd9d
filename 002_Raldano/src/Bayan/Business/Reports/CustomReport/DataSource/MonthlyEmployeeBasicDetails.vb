' Builds the basic-details rows for employees' monthly payroll records in the considered pay
' months. The constructor's YTD flag is what YTDBehavior returns. GetDataSource builds the month
' list, loads payrolls and the employee, occupation and grade lookups for the current cluster and
' property, and merges them with FilterView. It then passes the finished list to the three-level
' admin unit view step before returning it.
Namespace Bayan.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' MonthlyEmployeeBasicDetails DataSource.
    ''' </summary>
    ''' <remarks>
    '''   - Created : October 20, 2014
    ''' </remarks>
    Public Class MonthlyEmployeeBasicDetails : Inherits Base.MonthlyPayroll

        Private _YTD As Boolean

        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean, ByVal YTDParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)
            _YTD = YTDParameter
        End Sub

        ''' <summary>
        ''' Returns only the constructor's YTD argument, so the value stays fixed for the object's
        ''' lifetime.
        ''' </summary>
        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return _YTD
            End Get
        End Property

        Public Overrides Function GetDataSource() As Object
            ' Create Periods objects; first: process Selected Period.
            CreatePayMonthList(PeriodEnum.ByPayMonth)

            Dim MonthlyPayrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)
            Dim Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)

            ' ToList materializes the rows, so the admin unit step below and the caller work on
            ' the same objects.
            Dim GetMonthlyEmployeeBasicDetailsList = FunctionsModule.GetMonthlyPayrollBasicDetails(MonthlyPayrolls, Employees, Occupations, Grades, FilterView).ToList()

            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, GetMonthlyEmployeeBasicDetailsList)
            Return GetMonthlyEmployeeBasicDetailsList
        End Function

    End Class

End Namespace
