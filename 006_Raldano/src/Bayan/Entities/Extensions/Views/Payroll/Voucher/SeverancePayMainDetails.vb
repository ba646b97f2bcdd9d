Namespace Bayan.Entities.Extensions.Views.Payroll.Voucher

    ''' <summary>
    ''' The severance pay breakdown of a voucher line, with its current total and housing.
    ''' </summary>
    Public Class SeverancePayMainDetails
        Inherits MainDetails

        Public Property CurrentTotal As Decimal?
        Public Property CurrentHousing As Decimal?
    End Class

End Namespace
