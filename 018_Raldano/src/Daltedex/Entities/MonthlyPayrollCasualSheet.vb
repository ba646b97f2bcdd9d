Namespace Daltedex.Entities
Public Class MonthlyPayrollCasualSheet

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String

    Public Property DailyRate As Nullable(Of Decimal)
    Public Property RegularDays As Nullable(Of Decimal)
    Public Property OffDays As Nullable(Of Decimal)
    Public Property TotalPay As Nullable(Of Decimal)
    ''' <summary>
    ''' SCDailyRate and SCAmount start at 0 on new records, while the other amounts start as
    ''' Nothing.
    ''' </summary>
    Public Property SCDailyRate As Nullable(Of Decimal) = 0
    Public Property SCAmount As Nullable(Of Decimal) = 0

    Public Overridable Property MonthlyPayroll As MonthlyPayroll
    ''' <summary>
    ''' The worked and rest days of the sheet (PR.CasualSheetsAndCityLedger) are the regular and off days stored above.
    ''' </summary>
    Public ReadOnly Property WorkDays As Nullable(Of Decimal)
        Get
            Return RegularDays
        End Get
    End Property
    Public ReadOnly Property RestDays As Nullable(Of Decimal)
        Get
            Return OffDays
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property RegularPaidLeavesCounterCredit As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property RegularPaidLeavesDays As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property RegularPaidLeavesAmount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property SpecialPaidLeavesCounterCredit As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property SpecialPaidLeavesDays As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property SpecialPaidLeavesAmount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property UnpaidLeavesCounterCredit As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property UnpaidLeavesDays As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property PaidHajjLeavesCounterCredit As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property PaidHajjLeavesDays As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property PaidHajjLeavesAmount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property PaidMartyrLeavesCounterCredit As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property PaidMartyrLeavesDays As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property PaidMartyrLeavesAmount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property WorkingHours As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property Notes As String
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property TotalDaysMonthCount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property EntitledDaysLeftAllocated As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property AddToAllocatedByDaysLeftAllocated As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property AddToAllocatedForTotalDaysMonthCount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property GrosAmountTransfered_GeneralRules As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property GrossAmountTransfered_SpecialRules As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property NetAmountTransfered_SpecialRules As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.CasualSheetsAndCityLedger.vb.
    Public Property NetAmountTransfered_GeneralRules As Nullable(Of Decimal)
End Class

End Namespace
