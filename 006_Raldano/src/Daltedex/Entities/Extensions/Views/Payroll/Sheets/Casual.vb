Namespace Daltedex.Entities.Extensions.Views.Payroll.Sheets
    ''' <summary>
    ''' Holds one row of a casual sheet. All members are auto-properties except the two read-only
    ''' amounts at the end, which are recomputed from the stored day counts and rates on every read.
    ''' </summary>
    Public Class Casual
        Inherits Sheets.BasicDetails

        Property DailyRate As Decimal
        Property RegularDays As Decimal
        Property OffDays As Decimal
        Property ServiceChargeDailyRate As Decimal
        Property ServiceChargeAmount As Decimal
        ''' <summary>
        ''' ID is nullable, so it stays Nothing until a value is assigned.
        ''' </summary>
        Property ID As Integer?
        ' The employee and sheet fields that PR.CasualSheetsAndCityLedger fills.
        Property EmployeeTypeCode As String
        Property CurrencyCode As String
        Property SeparationDate As Date?
        Property SeparationReason As String
        Property NafeesID As String
        Property IqamaID As String
        Property BorderID As String
        Property WorkDays As Decimal?
        Property RestDays As Decimal?
        ''' <summary>
        ''' Each leave group stores a counter credit, a day count and usually an amount. None of
        ''' these are read by MonthlyBasicSalary or TotalAmount, so leave pay never changes those
        ''' totals.
        ''' </summary>
        Property RegularPaidLeavesCounterCredit As Decimal?
        Property RegularPaidLeavesDays As Decimal?
        Property RegularPaidLeavesAmount As Decimal?
        Property SpecialPaidLeavesCounterCredit As Decimal?
        Property SpecialPaidLeavesDays As Decimal?
        Property SpecialPaidLeavesAmount As Decimal?
        Property UnpaidLeavesCounterCredit As Decimal?
        Property UnpaidLeavesDays As Decimal?
        ''' <summary>
        ''' The Hajj and martyr leave groups follow the same credit, days and amount pattern as the
        ''' regular and special leave groups.
        ''' </summary>
        Property PaidHajjLeavesCounterCredit As Decimal?
        Property PaidHajjLeavesDays As Decimal?
        Property PaidHajjLeavesAmount As Decimal?
        Property PaidMartyrLeavesCounterCredit As Decimal?
        Property PaidMartyrLeavesDays As Decimal?
        Property PaidMartyrLeavesAmount As Decimal?
        Property WorkingHours As Decimal?
        Property Notes As String
        Property TotalDaysMonthCount As Decimal?
        Property EntitledDaysLeftAllocated As Decimal?
        Property AddToAllocatedByDaysLeftAllocated As Decimal?
        Property AddToAllocatedForTotalDaysMonthCount As Decimal?
        ''' <summary>
        ''' The gross and net transferred amounts are kept separately for general and special rules.
        ''' They are stored as given and are not derived from the computed totals below.
        ''' </summary>
        Property GrossAmountTransfered_GeneralRules As Decimal?
        Property GrossAmountTransfered_SpecialRules As Decimal?
        Property NetAmountTransfered_SpecialRules As Decimal?
        Property NetAmountTransfered_GeneralRules As Decimal?

        ''' <summary>
        ''' This value is not cached, so changing RegularDays, OffDays or DailyRate changes it on
        ''' the next read. No rounding is applied.
        ''' </summary>
        ReadOnly Property MonthlyBasicSalary As Decimal
            Get
                ' Off days pay the same daily rate: (20 + 4) * 150 = 3600.
                Return (RegularDays + OffDays) * DailyRate
            End Get
        End Property

        ''' <summary>
        ''' This builds on MonthlyBasicSalary. With 3600 from the example above and a
        ''' ServiceChargeAmount of 250, the result is 3850.
        ''' </summary>
        ReadOnly Property TotalAmount As Decimal
            Get
                ' Uses stored ServiceChargeAmount; ServiceChargeDailyRate is not applied here.
                Return MonthlyBasicSalary + ServiceChargeAmount
            End Get
        End Property

    End Class
End Namespace
