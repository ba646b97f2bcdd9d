' Returns a one-item List of BuiltIn.General.Property holding the current property's identity,
' contact, address, social security and income tax fields. Because of the generic list,
' DataSourceName reports "Property".
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.Views
Imports Raldano.Bayan.EntityFramework
Namespace Bayan.Business.Reports.CustomReport.DataSource
    Public Class [Property]
        Inherits Base.Bayan


        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
        Public Overrides Function GetDataSource() As Object
            Dim PropertyList As New List(Of BuiltIn.General.Property)
            Dim Entity As Entities.Property = ST.GetProperty(ClusterCode, PropertyCode)
            Dim Prop As New BuiltIn.General.Property()

            ' When ST.GetProperty finds nothing, the row is still added with its fields left at
            ' their defaults. The report therefore always gets exactly one row, never an empty
            ' list.
            If (Not Entity Is Nothing) Then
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

            PropertyList.Add(Prop)

            Return PropertyList
        End Function
    End Class
End Namespace
