' Links an allowance to a vacation type, with the type's names, for a cluster and property, plus a
' flag for exceeding entitlement only.
Namespace Bayan.Entities.Extensions.Views.Setup.Benefits.Allowance
Public Class VacationAffectingAllowance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AllowanceCode As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    Public Property ExceedingEntitlementOnly As Boolean
End Class
End Namespace
