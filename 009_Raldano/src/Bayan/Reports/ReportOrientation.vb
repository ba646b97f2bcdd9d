' Landscape and Portrait are aliases equal to the master-page values 1 and 2.
Namespace Bayan.Reports
Public Enum ReportOrientation
    LandScapeMasterPage = 1
    PortraitMasterPage = 2
    Landscape = LandScapeMasterPage
    Portrait = PortraitMasterPage
End Enum
End Namespace
