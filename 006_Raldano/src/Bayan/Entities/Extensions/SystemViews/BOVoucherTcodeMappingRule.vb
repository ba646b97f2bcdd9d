Namespace Bayan.Entities.Extensions.SystemViews
    ''' <summary>
    ''' A voucher mapping rule keyed by T-code; named by the payroll voucher code, which reads no
    ''' member of it.
    ''' </summary>
    Public Class BOVoucherTcodeMappingRule
    End Class
End Namespace
