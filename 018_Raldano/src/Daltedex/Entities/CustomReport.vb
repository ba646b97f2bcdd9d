' Holds one report of a cluster, numbered by ReportID, with its content as raw bytes in ReportMRT
' and two integer indexes that default to 0. CustomReportComputedField rows carry the same
' ClusterCode and ReportID and sit in CustomReportComputedFields.
Namespace Daltedex.Entities
Public Class CustomReport
    Public Property ClusterCode As String
    Public Property ReportID As Integer
    Public Property ReportName As String
    Public Property ReportMRT As Byte()
    Public Property ReportIndex As Integer
    Public Property TemplateReportIndex As Integer

    Public Overridable Property Cluster As Cluster
    Public Overridable Property CustomReportComputedFields As ICollection(Of CustomReportComputedField) = New HashSet(Of CustomReportComputedField)
    Public Overridable Property WFRequestTypes As ICollection(Of WFRequestType) = New HashSet(Of WFRequestType)
    ''' <summary>
    ''' The setup collections come in pairs of one type, two each for ReportSetup, HRSetup and
    ''' PayrollSetup; each member of a pair is its own set, so a setup can appear in one, both or
    ''' neither.
    ''' </summary>
    Public Overridable Property ReportSetups_LandscapeMasterPageReportID As ICollection(Of ReportSetup) = New HashSet(Of ReportSetup)
    Public Overridable Property ReportSetups_PortraitMasterPageReportID As ICollection(Of ReportSetup) = New HashSet(Of ReportSetup)
    Public Overridable Property HRSetups_DefaultRecognitionReportID As ICollection(Of HRSetup) = New HashSet(Of HRSetup)
    Public Overridable Property HRSetups_DefaultWarningReportID As ICollection(Of HRSetup) = New HashSet(Of HRSetup)
    Public Overridable Property PayrollSetups_DefaultVacationAdvancePaymentReportID As ICollection(Of PayrollSetup) = New HashSet(Of PayrollSetup)
    Public Overridable Property PayrollSetups_DefaultPayslipReportID As ICollection(Of PayrollSetup) = New HashSet(Of PayrollSetup)
End Class
End Namespace
