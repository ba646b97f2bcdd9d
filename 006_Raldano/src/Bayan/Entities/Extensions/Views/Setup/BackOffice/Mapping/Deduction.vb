' A deduction mapping rule: the rule's basic details, the deductions it covers, a credit account,
' and employer debit and credit accounts.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class Deduction
        Public Property BasicDetails As BasicDetails
        Public Property Deduction_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection

        Public Property CRAccount As Account
        Public Property EmployerDBAccount As Account
        Public Property EmployerCRAccount As Account
    End Class
End Namespace
