' A labor sheet row with hourly rates and hours; regular and total pay are computed on each read
' from the stored values.
Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class Labor
        Inherits Sheets.BasicDetails
        Property HourlyRate As Decimal
        Property RegularHours As Decimal
        Property OffHours As Decimal
        Property ExtraHourRate As Decimal
        Property ExtraHours As Decimal
        Property ExtraPay As Decimal
        Property ID As Integer?
        ReadOnly Property RegularPay As Decimal
            Get
                ' Off hours are paid at the hourly rate like regular hours; for example, 160
                ' regular plus 8 off hours at a rate of 10 gives 1680.
                Return (RegularHours + OffHours) * HourlyRate
            End Get
        End Property
        ReadOnly Property TotalPay As Decimal
            Get
                ' ExtraPay is used as it is stored; it is not computed here from ExtraHours and
                ' ExtraHourRate.
                Return RegularPay + ExtraPay
            End Get
        End Property
        ''' <summary>
        ''' ExtraHourRate under the name the labor sheet sets it by.
        ''' </summary>
        Property ExtraHoursRate As Decimal
            Get
                Return ExtraHourRate
            End Get
            Set(value As Decimal)
                ExtraHourRate = value
            End Set
        End Property
    End Class
End Namespace
