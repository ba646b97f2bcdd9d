' A posting per cluster and property, identified by TKPostingID and tied through PayMonth to a
' PayrollMonth; PostedBy and PostedOn are nullable, so the row can exist without either.
Namespace Daltedex.Entities
Public Class TKPosting
    Public Property ClusterCode As String
    Public Property TKPostingID As Integer
    Public Property TKPostingDescription As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property PostedBy As Nullable(Of Integer)
    Public Property PostedOn As Nullable(Of Date)

    Public Overridable Property Cluster As Cluster
    Public Overridable Property EmployeeVacations As ICollection(Of EmployeeVacation) = New HashSet(Of EmployeeVacation)
    Public Overridable Property PayrollMonth As PayrollMonth
    ''' <summary>
    ''' Two collections of TKDailySheet mean two separate links from daily sheets to a posting; the
    ''' 1 suffix only tells them apart.
    ''' </summary>
    Public Overridable Property TKDailySheets As ICollection(Of TKDailySheet) = New HashSet(Of TKDailySheet)
    Public Overridable Property TKDailySheets1 As ICollection(Of TKDailySheet) = New HashSet(Of TKDailySheet)
    Public Overridable Property Overtimes As ICollection(Of Overtime) = New HashSet(Of Overtime)

End Class
End Namespace
