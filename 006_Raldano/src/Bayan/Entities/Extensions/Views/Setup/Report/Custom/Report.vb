' Plain data holder for one report: identifiers, name, index and template index, the report
' content as a byte array, and five Boolean flags for parts such as computed fields, allowances
' and deductions.
Namespace Bayan.Entities.Extensions.Views.Setup.Report.Custom
    Public Class Report
        Public Property ClusterCode As String
        Public Property ReportID As Integer
        Public Property ReportName As String
        Public Property ReportMRT As Byte()
        Public Property ReportIndex As Integer
        Public Property TemplateReportIndex As Integer
        Public Property HasComputedFields As Boolean
        Public Property HasAllowances As Boolean
        Public Property HasDeductions As Boolean
        Public Property HasAllowanceRestColumn As Boolean
        Public Property HasDeductionRestColumn As Boolean
    End Class
End Namespace
