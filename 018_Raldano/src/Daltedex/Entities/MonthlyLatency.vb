' Holds one employee's latency totals for one pay month under a cluster and property: late
' arrival, early departure, skip and deducted hours, with approval details.
Namespace Daltedex.Entities
Public Class MonthlyLatency

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' All four hour totals are Nullable Decimal, so Nothing means no value is recorded.
    ''' </summary>
    Public Property LateArrivalHours As Nullable(Of Decimal)
    Public Property EarlyDepartureHours As Nullable(Of Decimal)
    Public Property SkipHours As Nullable(Of Decimal)
    Public Property DeductedHours As Nullable(Of Decimal)
    ''' <summary>
    ''' ApprovedBy, ApprovedOn and Approved are set separately; this entity does not keep them
    ''' consistent with each other.
    ''' </summary>
    Public Property ApprovedBy As Nullable(Of Integer)
    Public Property ApprovedOn As Nullable(Of Date)
    Public Property Approved As Boolean = False
    Public Overridable Property Employee As Employee
    Public Overridable Property PayrollMonth As PayrollMonth

End Class
End Namespace
