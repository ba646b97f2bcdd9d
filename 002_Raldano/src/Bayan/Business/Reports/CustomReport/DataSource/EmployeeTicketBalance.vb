' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/DataSource/EmployeeTicketBalance.vb (the sibling line's data source), in the Bayan types.
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Employee profile and vacation request data source: the ticket balances of the employees in
    ''' FilterView, one row per age group, with the age group names.
    ''' </summary>
    Public Class EmployeeTicketBalance
        Inherits Base.Bayan

        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim Filter = FilterView.ToList()
            Return (From Balance In DataContext.Set(Of Entities.EmployeeTicketBalance)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode).ToList()
                    Join F In Filter On Balance.ClusterCode Equals F.ClusterCode And
                                        Balance.PropertyCode Equals F.PropertyCode And
                                        Balance.EmployeeNumber Equals F.EmployeeNumber
                    Select New Reports.Views.Custom.HR.EmployeeTicketBalance With {
                        .ClusterCode = Balance.ClusterCode,
                        .PropertyCode = Balance.PropertyCode,
                        .EmployeeNumber = Balance.EmployeeNumber,
                        .AgeGroupCode = Balance.AgeGroupCode,
                        .AgeGroupName = If(Balance.AgeGroup Is Nothing, Nothing, Balance.AgeGroup.AgeGroupName),
                        .AgeGroupNameAlternate = If(Balance.AgeGroup Is Nothing, Nothing, Balance.AgeGroup.AgeGroupNameAlternate),
                        .CurrentBalance = Balance.CurrentBalance}).ToList()
        End Function
    End Class
End Namespace
