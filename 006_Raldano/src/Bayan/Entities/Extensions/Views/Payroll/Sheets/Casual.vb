Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    ''' <summary>
    ''' A casual worker's sheet row paid by the day. Its two totals are computed on every read from
    ''' the stored days and rates, so they cannot be set.
    ''' </summary>
    Public Class Casual
        Inherits Sheets.BasicDetails

        Property DailyRate As Decimal
        Property RegularDays As Decimal
        Property OffDays As Decimal
        Property ServiceChargeDailyRate As Decimal
        Property ServiceChargeAmount As Decimal
        ''' <summary>
        ''' Nullable, so callers check HasValue before use.
        ''' </summary>
        Property ID As Integer?

        ReadOnly Property MonthlyBasicSalary As Decimal
            Get
                ' Off days pay the same daily rate: (20 + 4) * 150 = 3600.
                Return (RegularDays + OffDays) * DailyRate
            End Get
        End Property

        ''' <summary>
        ''' For example, a MonthlyBasicSalary of 3600 plus a ServiceChargeAmount of 400 gives 4000.
        ''' </summary>
        ReadOnly Property TotalAmount As Decimal
            Get
                ' Uses stored ServiceChargeAmount; ServiceChargeDailyRate is not applied here.
                Return MonthlyBasicSalary + ServiceChargeAmount
            End Get
        End Property

    End Class
End Namespace
