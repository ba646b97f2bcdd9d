' Holds one record of service-charge settings for a cluster code and property code. Its on/off
' switches start False on a new instance, and its optional figures (rate, minimum months, minimum
' days) stay Nothing until set. The Property reference is stored in an explicit private field.
Namespace Bayan.Entities
Public Class ServiceChargeSetup
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property UseServiceCharge() As Boolean = False
    Public Property ApproximateRate() As Nullable(Of Decimal)
    Public Property MinimumMonths() As Nullable(Of Integer)
    Public Property AllowanceMinimumDays() As Nullable(Of Integer)
    Public Property AverageAmountIncludedInSocialSecuritySalaryCalculation() As Boolean = False
    Public Property UpdateRateMonthly() As Boolean = False
    Public Property FixedAmount() As Boolean = False
    Public Property PointsBySalary() As Boolean = False
    Public Property FixedAmountAffectedByVacations() As Boolean = False
    Public Overridable Property [Property]() As [Property]
        Get
            Return m_Property
        End Get
        Set(value As [Property])
            m_Property = value
        End Set
    End Property
    Private m_Property As [Property]
End Class
End Namespace
