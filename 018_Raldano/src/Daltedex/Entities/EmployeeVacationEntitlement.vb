' Records the decimal number of days of one vacation type an employee is entitled to, with a Fixed
' flag that starts as False and navigations to the employee and type.
Namespace Daltedex.Entities
Public Class EmployeeVacationEntitlement
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    ''' <summary>
    ''' Decimal, so a fractional entitlement such as 21.5 days fits.
    ''' </summary>
    Public Property EntitlementDays As Decimal
    Public Property Fixed As Boolean = False
    Public Overridable Property Employee As Employee
    Public Overridable Property VacationType As VacationType
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/HR/HR.BayanLineHelpers.vb.
    Public Property EntitlementPeriodID As Nullable(Of Integer)
End Class
End Namespace
