' Extends BasicDetails with one deduction of an employee: its code, both its names and a Decimal
' amount, with no logic of its own.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class Deduction
        Inherits Views.HR.EmployeeProfile.BasicDetails


#Region "Properties"

        Public Property DeductionCode As String
        Public Property DeductionName As String
        Public Property DeductionNameAlternate As String
        Public Property DeductionAmount As Decimal

#End Region

    End Class

End Namespace
