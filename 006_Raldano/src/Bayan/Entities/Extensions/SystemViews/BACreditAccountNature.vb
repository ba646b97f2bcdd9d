Namespace Bayan.Entities.Extensions.SystemViews

    ''' <summary>
    ''' The nature of a voucher rule's credit account (BOVoucherEmployeeMappingRule.CreditAccountNatureCode).
    ''' </summary>
    Public Enum BACreditAccountNature As Integer
        Vacation = 1
    End Enum

End Namespace
