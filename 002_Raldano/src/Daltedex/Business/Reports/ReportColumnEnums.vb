' The cross-tab column entries' enums that the reports name. A cross-tab
' entry is {field, summary, format type, format} (CrossTabReportProcessingMethod reads them by number).
Namespace Daltedex.Business.Reports
    ''' <summary>How an entry's values are summed (entry 1, read as the engine's summary type).</summary>
    Public Enum ReportAggregateMode
        None = 0
        Sum = 1
        Average = 2
        Min = 3
        Max = 4
        Count = 5
    End Enum
    ''' <summary>The type of an entry's values (entry 2): a decimal takes entry 3 as its format.</summary>
    Public Enum ReportDataTypeEnum
        [Decimal] = CrossTabComponentValueFormatType.Expression
    End Enum
    ''' <summary>A column the template holds itself (entry 2), e.g. one column per employee.</summary>
    Public Enum ReportHorizatalColumnTypeEnum
        Employee = CrossTabComponentValueFormatType.Count
    End Enum
    ''' <summary>
    ''' Where a summary sits beside its row (entry 1: summed) and its total (entry 2: its format is entry 3).
    ''' The reports pass these with ToString and the processing method reads the entries as numbers, so they
    ''' are Integer constants (an Enum's ToString gives its name: "Total" is no number).
    ''' </summary>
    Public NotInheritable Class RelativePosEnum
        Public Const Sum2Left As Integer = ReportAggregateMode.Sum
        Public Const Total As Integer = CrossTabComponentValueFormatType.Expression
    End Class
End Namespace
