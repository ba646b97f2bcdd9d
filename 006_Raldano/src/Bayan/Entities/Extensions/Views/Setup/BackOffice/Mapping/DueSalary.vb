' A due salary mapping rule with its basic details and debit account.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class DueSalary
        Public Property BasicDetails As BasicDetails
        Public Property DBAccount As Account
    End Class
End Namespace
