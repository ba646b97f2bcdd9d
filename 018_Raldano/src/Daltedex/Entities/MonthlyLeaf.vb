' Holds one employee's figures for one vacation type in a pay month, within a cluster and
' property: total hours, deducted hours and days, and a posting flag with who posted and when.
Namespace Daltedex.Entities
Public Class MonthlyLeaf

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property TotalHours As Decimal
    Public Property DeductedHours As Decimal
    Public Property DeductedDays As Decimal
    ''' <summary>
    ''' New records start unposted, and PostedBy and PostedOn stay Nothing until a caller sets them.
    ''' </summary>
    Public Property Posted As Boolean = False
    Public Property PostedBy As Nullable(Of Integer)
    Public Property PostedOn As Nullable(Of Date)
    ''' <summary>
    ''' A second vacation-type code and reference, separate from VacationTypeCode, so deducted time
    ''' can be tied to a different type from the one whose hours are totalled.
    ''' </summary>
    Public Property DeductionVacationTypeCode As String
    Public Overridable Property Employee As Employee
    Public Overridable Property VacationType As VacationType
    Public Overridable Property PayrollMonth As PayrollMonth
    Public Overridable Property DeductionVacationType As VacationType

End Class
End Namespace
