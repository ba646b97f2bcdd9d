' Holds one employee's current balance for a single vacation type, together with the type's code
' and both its names; the balance is Decimal, so fractional values fit.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Public Class VacationBalance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    Public Property CurrentBalance As Decimal
End Class
End Namespace
