' An indemnity mapping rule with its basic details and its debit and credit accounts.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class Indemnity
        Public Property BasicDetails As BasicDetails
        Public Property DBAccount As Account
        Public Property CRAccount As Account
    End Class
End Namespace
