' One employee's balance for one vacation type; BalanceValue is nullable, so a missing balance
' differs from zero.
Namespace Daltedex.Entities.Extensions.AnonymousTypes
    Public Class EmployeeCurrentBalcancesView
        Public Property EmployeeNumber As String
        Public Property VacationTypeCode As String
        Public Property BalanceValue As Integer?

    End Class
End Namespace
