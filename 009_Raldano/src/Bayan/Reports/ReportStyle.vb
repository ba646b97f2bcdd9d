Namespace Bayan.Reports
''' <summary>
''' Values run 1 to 6 in order, and zero names no style. The cell styles that the report code
''' names (Regular, Small, XSmall, the component and font styles) follow them.
''' </summary>
Public Enum ReportStyle
    GeneralStyle = 1
    SmallStyle
    BlackAndWhiteStyle
    SmallBlackAndWhiteStyle
    A4SmallStyle
    A4BlackAndWhiteStyle
    Regular
    Small
    XSmall
    KsaBayanVertical
    COMPONENT_CELL
    Font
    FoxTime
    Style2
    Landscape
    EmployeeReportA4Portrait
    CPA
    MatrixStyle
    MenuRights
End Enum
End Namespace
