Namespace Daltedex.Reports
''' <summary>
''' Daltedex report styles: the style sheet a report asks for (GetStyle) and the cell styles that
''' CellSize maps to component style names (Regular, Small, XSmall). Values count up from 1, and
''' zero names no style.
''' </summary>
Public Enum ReportStyle
    Regular = 1
    Small
    XSmall
    KsaDaltedexVertical
    COMPONENT_CELL
    Font
    FoxTime
    Classic2ColumnsDynamic
    Style2
    Style5
    Landscape
    LetterLandScape
    MSChartMultiSerie
    VerticalA4
    Portrait_A4_LTR
End Enum
End Namespace
