' Holds a property's optional portrait and landscape master page report IDs, each Nothing when
' unset, with matching CustomReport references.
Namespace Daltedex.Entities
Public Class ReportSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PortraitMasterPageReportID As Integer?
    Public Property LandscapeMasterPageReportID As Integer?
    Public Overridable Property [Property] As [Property]
    Public Overridable Property LanscapeMasterPageReport As CustomReport
    Public Overridable Property PortraitMasterPageReport As CustomReport
End Class
End Namespace
