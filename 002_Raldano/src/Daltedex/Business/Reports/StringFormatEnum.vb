Namespace Daltedex.Business.Reports
Partial Public Module Helper
    ''' <summary>
    ''' Formats Helper.GetStringFormat and GetStringFormatExpression hand out. Values count up from 1.
    ''' </summary>
    Public Enum StringFormatEnum
        Amount = 1
        [Date]
        [Decimal]
        CurrenyFormat
        DateFormat
        NumberFormat
    End Enum
End Module
End Namespace
