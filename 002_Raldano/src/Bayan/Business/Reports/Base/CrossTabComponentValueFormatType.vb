' How a cross-tab summary entry (field, summary, format type, format) is formatted, which the cross-tab
' processing reads. The reports pass 1 with a literal format
' (decimals, number format) and 3 where the template's own summary is kept (entries with no format).
Namespace Bayan.Business.Reports
    Public Enum CrossTabComponentValueFormatType
        ''' <summary>Entry 3 is the format itself.</summary>
        Expression = 1
        ''' <summary>Entry 3 names the field that holds the format.</summary>
        Field = 2
        ''' <summary>The template's summary, value and format are kept.</summary>
        Count = 3
    End Enum
End Namespace
