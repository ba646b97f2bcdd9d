' Extends BasicDetails with one dependant, identified by number, named in two forms and carrying
' three Boolean flags; IncomeTaxDetails keeps a list of these.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class DependantIncomeTaxDetails
        Inherits Views.HR.EmployeeProfile.BasicDetails

        Public Property DependantNumber As Integer
        Public Property DependantName As String
        Public Property DependantNameAlternate As String
        Public Property EligibleForIncomeTaxExemption As Boolean
        Public Property Student As Boolean
        Public Property Unemployed As Boolean

    End Class

End Namespace
