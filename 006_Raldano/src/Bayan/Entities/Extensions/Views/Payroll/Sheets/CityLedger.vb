Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class CityLedger
        Inherits BasicDetails
        Property DocumentNumber As String
        Property CityLedgerAmount As Decimal
        Property Notes As String
        ''' <summary>
        ''' Nullable, so callers must check HasValue before using it.
        ''' </summary>
        Property RecordID As Integer?
    End Class
End Namespace
