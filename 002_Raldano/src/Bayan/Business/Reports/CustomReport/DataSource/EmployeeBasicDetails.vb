' Returns employee basic-detail rows for the current cluster and property. Employee, occupation
' and grade queries are combined with FilterView by GetEmployeeBasicDetails and materialized into
' a List(Of Employee), so DataSourceName reports "Employee". The list is then handed to
' ST.ApplyThreeLevelAdminUnitView before being returned.
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.HR
Imports Raldano.Bayan.EntityFramework
Namespace Bayan.Business.Reports.CustomReport.DataSource
    Public Class EmployeeBasicDetails
        Inherits Base.Bayan


        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
        Public Overrides Function GetDataSource() As Object
            Dim Employees As List(Of Employee)
            Dim EmployeeEntities As IQueryable(Of Entities.Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations As IQueryable(Of Entities.Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim Grades As IQueryable(Of Entities.Grade) = ST.GetGrades(ClusterCode, PropertyCode)

            ' FilterView is Nothing unless a caller set it on this instance beforehand.
            Employees = GetEmployeeBasicDetails(EmployeeEntities, Occupations, Grades, FilterView).ToList()

            ' Runs after ToList, on the materialized list that is then returned.
            ST.ApplyThreeLevelAdminUnitView(ClusterCode, PropertyCode, Employees)

            Return Employees
        End Function
    End Class
End Namespace
