Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity.Core.Objects
Imports Raldano.Bayan.Business.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.CustomReport.Views
Imports res = Raldano.Bayan.Resources.ResourcesModule

Namespace Bayan.Business.Reports.CustomReport.DataSource


    ''' <summary>
    ''' Declares no GetDataSource override, so the report gets whatever Base.Bayan's GetDataSource
    ''' returns.
    ''' </summary>
    Public Class EmployeeProfileAllowance
        Inherits Base.Bayan

        ''' <summary>
        ''' Forwards all three dependencies to the base constructor unchanged. The class keeps no
        ''' state of its own.
        ''' </summary>
        Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub


        ''' <summary>
        ''' One row per profile allowance of each employee in FilterView, with the allowance's names.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim DataSource As New List(Of EmployeeProfileAllowanceView)
            ' Materialized once for the whole cluster and property, so the per-employee Where
            ' below filters this list in memory instead of querying again for each employee.
            Dim Allowances = FunctionsModule.GetEmployeeAllowances(DataContext, ClusterCode, PropertyCode).ToList()
            ' The outer loop decides which employees appear. Only those GetEmployeeBasicDetails
            ' returns from the FilterView, and an employee with no allowances contributes no rows.
            For Each Employee In GetEmployeeBasicDetails(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode), ST.GetGrades(ClusterCode, PropertyCode), FilterView).ToList()
                ' Matching on EmployeeNumber alone relies on both lists having been fetched for
                ' the same ClusterCode and PropertyCode.
                For Each EmployeeAllowance In Allowances.Where(Function(x) x.EmployeeNumber = Employee.EmployeeNumber)
                    ' Looked up once per employee allowance, so a code shared by many employees is
                    ' fetched many times.
                    Dim Allowance = ST.GetAllowance(ClusterCode, PropertyCode, EmployeeAllowance.AllowanceCode)
                    ' When Allowance is Nothing, the ?. operators leave both names Nothing while
                    ' the code and amount are still written.
                    DataSource.Add(New EmployeeProfileAllowanceView With {
                        .ClusterCode = Employee.ClusterCode,
                        .PropertyCode = Employee.PropertyCode,
                        .EmployeeNumber = Employee.EmployeeNumber,
                        .AllowanceCode = EmployeeAllowance.AllowanceCode,
                        .AllowanceName = Allowance?.AllowanceName,
                        .AllowanceNameAlternate = Allowance?.AllowanceNameAlternate,
                        .AllowanceAmount = EmployeeAllowance.AllowanceAmount})
                Next
            Next
            ' Empty when no filtered employee has allowances.
            Return DataSource
        End Function
    End Class
End Namespace
