' Plain container that pairs a vacation type's BasicDetails and Item_Collection with two Account
' mappings, DBAccount and CRAccount, and has no behaviour.
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.General

Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class VacationType
        Public Property BasicDetails As BasicDetails
        Public Property VacationType_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property DBAccount As Account
        Public Property CRAccount As Account
    End Class
End Namespace
