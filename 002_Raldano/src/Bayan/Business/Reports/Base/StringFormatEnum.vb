' Bayan copy of the Daltedex report file Daltedex/Business/Reports/StringFormatEnum.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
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
        CurrenyFormatCustome
    End Enum
End Module
End Namespace
