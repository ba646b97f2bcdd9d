' Holds one employee's entitlement for one vacation type as EntitlementDays, a Decimal that allows
' fractions, plus a Fixed flag and both of the type's names.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Public Class VacationEntitlement
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    Public Property EntitlementDays As Decimal
    Public Property Fixed As Boolean
End Class
End Namespace
