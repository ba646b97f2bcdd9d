Namespace Bayan.Reports
''' <summary>
''' Values run 1 to 6 in order, and zero names no style.
''' </summary>
Public Enum ReportStyle
    GeneralStyle = 1
    SmallStyle
    BlackAndWhiteStyle
    SmallBlackAndWhiteStyle
    A4SmallStyle
    A4BlackAndWhiteStyle
End Enum
End Namespace
