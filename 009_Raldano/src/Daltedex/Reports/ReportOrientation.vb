Namespace Daltedex.Reports
''' <summary>
''' Page orientation of the master and signature pages that Functions hands out. Numbered as
''' Bayan.Reports.ReportOrientation.
''' </summary>
Public Enum ReportOrientation
    Landscape = 1
    Portrait = 2
End Enum
End Namespace
