Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Signature rows (name, occupation, unit levels) of the employees FilterView keeps in the
    ''' current cluster and property.
    ''' </summary>
    Public Class EmployeeSignature
        Inherits Base.Daltedex

        Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        Public Overrides Function GetDataSource() As Object
            ' ToList fixes the rows, so the same list objects are passed on and then returned.
            ' Which employees survive is decided inside GetEmployeeSignature from FilterView.
            Dim Signatures As List(Of Reports.Views.BuiltIn.HR.EmployeeSignature) =
                FunctionsModule.GetEmployeeSignature(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode), FilterView).ToList()
            ' Runs after the list exists and before the return. Nothing it returns is kept, so
            ' unit levels reach the report only through changes it makes to these rows.
            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, Signatures)
            Return Signatures
        End Function
    End Class
End Namespace
