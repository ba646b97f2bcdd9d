Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Employees of the current property that FilterView keeps, with occupation, grade and unit
    ''' levels (the Daltedex line's employee basic details data source).
    ''' </summary>
    Public Class EmployeeBasicDetails
        Inherits Base.Daltedex

        Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim Employees As List(Of Reports.Views.BuiltIn.HR.Employee) =
                FunctionsModule.GetEmployeeBasicDetails(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode),
                                                        ST.GetGrades(ClusterCode, PropertyCode), FilterView).ToList()
            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, Employees)
            Return Employees
        End Function
    End Class
End Namespace
