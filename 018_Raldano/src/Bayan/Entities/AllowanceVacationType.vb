' Links one allowance to one vacation type within a property; ExceedingEntitlementOnly starts
' False on a new link.
Namespace Bayan.Entities
Public Class AllowanceVacationType
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AllowanceCode As String
    Public Property VacationTypeCode As String
    Public Property ExceedingEntitlementOnly As Boolean = False

    Public Overridable Property Allowance As Allowance
    Public Overridable Property VacationType As VacationType

End Class
End Namespace
