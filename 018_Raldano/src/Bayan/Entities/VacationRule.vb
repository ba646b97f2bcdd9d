' Holds one numbered vacation rule per vacation type. VacationDays and CoveragePercent are plain
' Decimals with no range checks here.
Namespace Bayan.Entities
Public Class VacationRule
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property VacationTypeCode As String

    Public Property RuleNumber As Integer

    Public Property VacationDays As Decimal

    Public Property CoveragePercent As Decimal

    Public Overridable Property VacationType As VacationType
End Class
End Namespace
