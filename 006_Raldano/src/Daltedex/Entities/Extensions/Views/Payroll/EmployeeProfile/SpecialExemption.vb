' Adds one named special exemption, with its ID and a Decimal amount, to BasicDetails;
' IncomeTaxDetails keeps a list of these.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class SpecialExemption
        Inherits Views.HR.EmployeeProfile.BasicDetails

        Public Property ExemptionID As Integer
        Public Property ExemptionName As String
        Public Property ExemptionNameAlternate As String
        Public Property ExemptionAmount As Decimal

    End Class

End Namespace
