' Describes a computed field of a custom report: its expression text, a Visible flag, and a
' Decimal position, so fractional positions such as 1.5 are possible.
Namespace Daltedex.Entities.Extensions.Views.Setup.Report.Custom
    Public Class ComputedField
        Public Property ClusterCode As String
        Public Property ReportID As Integer
        Public Property FieldID As Integer
        Public Property FieldName As String
        Public Property Expression As String
        Public Property FieldPosition As Decimal
        Public Property Visible As Boolean
    End Class
End Namespace
