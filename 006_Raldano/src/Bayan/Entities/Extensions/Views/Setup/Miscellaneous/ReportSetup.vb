' Holds optional landscape and portrait master-page report IDs for one cluster and property.
Namespace Bayan.Entities.Extensions.Views.Setup.Miscellaneous
Public Class ReportSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property LandscapeMasterPageReportID As Integer?
    Public Property PortraitMasterPageReportID As Integer?
End Class
End Namespace
