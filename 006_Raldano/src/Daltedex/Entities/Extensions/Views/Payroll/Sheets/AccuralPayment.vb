Namespace Daltedex.Entities.Extensions.Views.Payroll.Sheets
    Public Class AccuralPayment
        Inherits BasicDetails
        Property VacationTypeCode As String
        Property VacationTypeName As String
        Property VacationTypeNameAlternate As String
        Property PaidDays As Decimal
        Property PayRate As Decimal
        ''' <summary>
        ''' Nullable unlike PayRate, so callers must handle a vacation type with no rate.
        ''' </summary>
        Property VacationTypePayRate As Decimal?
        Property Amount As Decimal
        Property AccruedDays As Decimal
        Property RecordID As Integer
    End Class
End Namespace
