' An allowance mapping rule: the rule's basic details, the allowances it covers, and its debit and
' credit accounts.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class Allowance
        Public Property BasicDetails As BasicDetails
        Public Property Allowance_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property DBAccount As Account
        Public Property CRAccount As Account
    End Class
End Namespace
