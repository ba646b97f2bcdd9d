' Produces the signature rows of the custom report. The results of HR.GetEmployees and
' ST.GetOccupations for the current ClusterCode and PropertyCode go with FilterView to
' FunctionsModule.GetEmployeeSignature. The materialized list then passes through
' ApplyThreeLevelAdminUnitView before it is returned.
Imports System.Data.Entity
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.CustomReport.DataSource

    Public Class EmployeeSignature
        Inherits Base.Bayan

        Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim AllEmployees = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)

            Dim EmployeeSignature = FunctionsModule.GetEmployeeSignature(AllEmployees, Occupations, FilterView).ToList()

            ' ToList must run first: this same list instance is passed here and then returned, so
            ' anything this call sets on its elements shows in the result.
            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeSignature)

            Return EmployeeSignature
        End Function

    End Class

End Namespace
