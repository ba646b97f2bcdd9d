' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeeProfile.vb (the sibling line's report), in the Daltedex types.
Imports System.Data.Entity
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity.Core.Objects
Imports Raldano.Daltedex.Business.Reports.CustomReport.Views
Imports res = Raldano.Daltedex.Resources.ResourcesModule

Namespace Daltedex.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Declares no GetDataSource override, so the one inherited from Base.Daltedex is used unchanged.
    ''' </summary>
    Public Class EmployeeProfile
        Inherits Base.Daltedex

        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub


        ''' <summary>
        ''' The profile rows (data set "Employee") of the employees in FilterView, with occupation, grade and
        ''' three-level admin unit details, as EmployeeBasicDetails builds them.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim Employees As List(Of Reports.Views.BuiltIn.HR.Employee) = GetEmployeeBasicDetails(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode), ST.GetGrades(ClusterCode, PropertyCode), FilterView).ToList()
            ST.ApplyThreeLevelAdminUnitView(ClusterCode, PropertyCode, Employees)
            Return Employees
        End Function
    End Class
End Namespace
