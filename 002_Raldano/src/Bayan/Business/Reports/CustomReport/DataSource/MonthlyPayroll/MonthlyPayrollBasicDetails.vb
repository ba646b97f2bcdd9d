' Builds basic-details rows for monthly payroll records in a month list supplied by the caller,
' unlike the Base.MonthlyPayroll sources, which build their own. GetDataSource loads employees,
' occupations, grades and payrolls for the current cluster and property. It merges them with
' FilterView and applies the three-level admin unit view to the list it returns.
Namespace Bayan.Business.Reports.CustomReport.DataSource.MonthlyPayroll
    ''' <summary>
    ''' MonthlyPayrollBasicDetails DataSource.
    ''' </summary>
    ''' <remarks>
    '''   - Created : October 20, 2014
    ''' </remarks>
    Public Class MonthlyPayrollBasicDetails : Inherits Base.Bayan
        ''' <summary>
        ''' Holds the caller's list reference, not a copy, so later changes to that list show up
        ''' here.
        ''' </summary>
        Private ConsideredPayrollMonths As List(Of String)

        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef ConsideredPayrollMonthsParameter As List(Of String), ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
            ConsideredPayrollMonths = ConsideredPayrollMonthsParameter
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim Employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)
            Dim MonthlyPayrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)

            Dim EmployeeList = FunctionsModule.GetMonthlyPayrollBasicDetails(MonthlyPayrolls, Employees, Occupations, Grades, FilterView).ToList

            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeList)

            Return EmployeeList

        End Function

    End Class
End Namespace
