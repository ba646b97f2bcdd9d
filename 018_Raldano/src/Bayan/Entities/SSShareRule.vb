' Holds one site rule for the share type given by ShareTypeCode. It stores employee and employer
' percentages, both 0 by default, each with an optional cap, and an optional total cap.
' NationalityCode and Foreigner hold the conditions the rule applies to.
Namespace Bayan.Entities
Public Class SSShareRule
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleNumber As Integer
    Public Property ShareTypeCode As Integer
    Public Property NationalityCode As String
    Public Property Foreigner As Boolean = False
    Public Property EmployeeSharePercent As Decimal = 0
    Public Property EmployeeShareMax As Nullable(Of Decimal)
    Public Property EmployerSharePercent As Decimal = 0
    Public Property EmployerShareMax As Nullable(Of Decimal)
    Public Property TotalShareMax As Nullable(Of Decimal)


    Public Overridable Property Country As Country
    Public Overridable Property [Property] As [Property]
    Public Overridable Property SSShareType As SSShareType
End Class
End Namespace
