Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity.Core.Objects
Imports Raldano.Bayan.Business.Reports.CustomReport.Views
Imports res = Raldano.Bayan.Resources.ResourcesModule

Namespace Bayan.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Declares no GetDataSource override, so the one inherited from Base.Bayan is used unchanged.
    ''' </summary>
    Public Class EmployeeProfile
        Inherits Base.Bayan

        Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

    End Class
End Namespace
