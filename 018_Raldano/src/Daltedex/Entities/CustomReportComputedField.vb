' One computed field of a report, linked to it by ClusterCode and ReportID; Visible starts True
' and FieldPosition is a Decimal.
Namespace Daltedex.Entities
Public Class CustomReportComputedField
    Public Property ClusterCode As String
    Public Property ReportID As Integer
    Public Property FieldID As Integer
    Public Property FieldName As String
    Public Property Expression As String
    Public Property FieldPosition As Decimal
    Public Property Visible As Boolean = True

    Public Overridable Property CustomReport As CustomReport
End Class
End Namespace
