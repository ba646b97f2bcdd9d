Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' The current property's details as a one-row list; a property that is not found gives one
    ''' blank row.
    ''' </summary>
    Public Class [Property]
        Inherits Base.Daltedex

        ''' <summary>
        ''' Passes the data context, common variables and lexicon straight to the base class. This
        ''' class keeps no state of its own beyond what the base holds.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Works from the ClusterCode and PropertyCode held by the base class, so the row always
        ''' describes the property those codes name.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim Entity As Entities.Property = ST.GetProperty(ClusterCode, PropertyCode)
            ' The view is created before the lookup is checked. When no entity is found, the
            ' returned row has every field at its default.
            Dim Prop As New Reports.Views.BuiltIn.General.Property()
            ' Fields are copied one by one, so a field added to the view stays at its default
            ' until it is also copied here.
            If Entity IsNot Nothing Then
                Prop.ClusterCode = Entity.ClusterCode
                Prop.PropertyCode = Entity.PropertyCode
                Prop.PropertyName = Entity.PropertyName
                Prop.PropertyNameAlternate = Entity.PropertyNameAlternate
                Prop.PropertyPOBox = Entity.PropertyPOBox
                Prop.PropertyPhone = Entity.PropertyPhone
                Prop.PropertyMobile = Entity.PropertyMobile
                Prop.PropertyAddress = Entity.PropertyAddress
                Prop.PropertyAddressAlternate = Entity.PropertyAddressAlternate
                Prop.SocialSecurityPropertyNumber = Entity.SocialSecurityPropertyNumber
                Prop.SocialSecurityPropertyName = Entity.SocialSecurityPropertyName
                Prop.PropertyIncomeTaxNumber = Entity.PropertyIncomeTaxNumber
            End If
            ' Even a single property is wrapped in a List, giving the same list shape as the other
            ' data sources' results.
            Return New List(Of Reports.Views.BuiltIn.General.Property) From {Prop}
        End Function
    End Class
End Namespace
