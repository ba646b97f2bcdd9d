Namespace Bayan.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Passes its arguments to the base class and adds no data query.
    ''' </summary>
    Public Class EmployeeCurrentBalance
        Inherits Base.Bayan

        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
    End Class
End Namespace
