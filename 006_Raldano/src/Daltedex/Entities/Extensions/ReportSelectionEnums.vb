Namespace Daltedex.Entities.Extensions

    ''' <summary>
    ''' Which module's filters a report offers, numbered as the reports' FilterModeEnum.
    ''' </summary>
    Public Enum FilterModeEnum
        None = 0
        HR = 1
        TK = 2
        Payroll = 3
        Training = 4
    End Enum

End Namespace
