' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/DataSource/EmployeeVacationEntitlement.vb (the sibling line's data source), in the Bayan types.
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Employee profile data source: the vacation entitlements of the employees in FilterView, with
    ''' the vacation type names.
    ''' </summary>
    Public Class EmployeeVacationEntitlement
        Inherits Base.Bayan

        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Loads the entitlements of the report's cluster and property through the persistence
        ''' class and materialises them. It then joins them in memory with FilterView on cluster,
        ''' property and employee number. An entitlement whose employee is not in the filter gives
        ''' no row, and one that matches several filter rows is repeated. The vacation type names
        ''' stay Nothing when the VacationType navigation is missing.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' FilterView is read into a list once, so that both sides of the join below are
            ' in-memory lists.
            Dim Filter = FilterView.ToList()
            Return (From Entitlement In New Persistence.DBContext.EmployeeVacationEntitlementPrst(DataContext).GetAll.Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode).ToList()
                    Join F In Filter On Entitlement.ClusterCode Equals F.ClusterCode And
                                        Entitlement.PropertyCode Equals F.PropertyCode And
                                        Entitlement.EmployeeNumber Equals F.EmployeeNumber
                    Select New Reports.Views.Custom.HR.EmployeeVacationEntitlement With {
                        .ClusterCode = Entitlement.ClusterCode,
                        .PropertyCode = Entitlement.PropertyCode,
                        .EmployeeNumber = Entitlement.EmployeeNumber,
                        .VacationTypeCode = Entitlement.VacationTypeCode,
                        .VacationTypeName = If(Entitlement.VacationType Is Nothing, Nothing, Entitlement.VacationType.VacationTypeName),
                        .VacationTypeNameAlternate = If(Entitlement.VacationType Is Nothing, Nothing, Entitlement.VacationType.VacationTypeNameAlternate),
                        .EntitlementDays = Entitlement.EntitlementDays,
                        .Fixed = Entitlement.Fixed}).ToList()
        End Function
    End Class
End Namespace
