' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeeProfileAllowance.vb (the sibling line's report), in the Daltedex types.
Imports System.Data.Entity
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity.Core.Objects
Imports Raldano.Daltedex.Business.CustomReport.DataSource.Base
Imports Raldano.Daltedex.Business.Reports.CustomReport.Views
Imports res = Raldano.Daltedex.Resources.ResourcesModule

Namespace Daltedex.Business.Reports.CustomReport.DataSource


    ''' <summary>
    ''' Declares no GetDataSource override, so the report gets whatever Base.Daltedex's GetDataSource
    ''' returns.
    ''' </summary>
    Public Class EmployeeProfileAllowance
        Inherits Base.Daltedex

        ''' <summary>
        ''' Arguments go to Base.Daltedex unchanged; GetDataSource reads DataContext, ClusterCode,
        ''' PropertyCode, HR, ST and FilterView, none of which this class declares.
        ''' </summary>
        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub


        ''' <summary>
        ''' One row per profile allowance of each employee in FilterView, with the allowance's names.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim DataSource As New List(Of Reports.Views.Custom.HR.EmployeeProfileAllowance)
            ' ToList runs the allowance query once, so the Where inside the employee loop filters
            ' this in-memory list instead of querying again for each employee.
            Dim Allowances = FunctionsModule.GetEmployeeAllowances(DataContext, ClusterCode, PropertyCode).ToList()
            ' Employees with no matching allowance add no row; each output row takes its cluster,
            ' property and number from the employee, not from the allowance.
            For Each Employee In GetEmployeeBasicDetails(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode), ST.GetGrades(ClusterCode, PropertyCode), FilterView).ToList()
                ' Only EmployeeNumber is compared here, and the allowances were fetched for the
                ' same ClusterCode and PropertyCode. An employee with allowances A and B yields
                ' two rows.
                For Each EmployeeAllowance In Allowances.Where(Function(x) x.EmployeeNumber = Employee.EmployeeNumber)
                    ' Looked up once per allowance row, so a code shared by several employees is
                    ' fetched each time. When it returns Nothing, the ?. reads leave both names
                    ' Nothing, and the code and amount are still reported.
                    Dim Allowance = ST.GetAllowance(ClusterCode, PropertyCode, EmployeeAllowance.AllowanceCode)
                    DataSource.Add(New Reports.Views.Custom.HR.EmployeeProfileAllowance With {
                        .ClusterCode = Employee.ClusterCode,
                        .PropertyCode = Employee.PropertyCode,
                        .EmployeeNumber = Employee.EmployeeNumber,
                        .AllowanceCode = EmployeeAllowance.AllowanceCode,
                        .AllowanceName = Allowance?.AllowanceName,
                        .AllowanceNameAlternate = Allowance?.AllowanceNameAlternate,
                        .AllowanceAmount = EmployeeAllowance.AllowanceAmount})
                Next
            Next
            Return DataSource
        End Function
    End Class
End Namespace
