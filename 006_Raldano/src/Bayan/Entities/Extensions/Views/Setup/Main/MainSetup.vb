' Carries main setup values keyed by cluster and property codes as settable properties; nothing
' here validates, defaults or links them.
Imports Raldano.Bayan.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Main
Public Class MainSetup
    Property ClusterCode As String
    Property PropertyCode As String
    ''' <summary>
    ''' Plain Integer with no range check, so any value, including zero or negatives, is stored as
    ''' given.
    ''' </summary>
    Property MonthCutOffDay As Integer
    Property MonthDaysModeCode As String
    Property PayrollCalculationModeID As Integer
    Property AccruedVacationOnOffDaysPaid As Boolean
    Property AdjustForSalaryOverpayment As Boolean
    Property AutoAdjustVacationDaysAccordingtoCalendarDays As Boolean
    Property SystemCalendarTypeID As Integer
    Property MasterCurrencyCode As String
    Property UseMultiCurrency As Boolean
    Property UseRetroactiveIncreases As Boolean
    Property ApplyMidMonthIncreaseToBasicSalary As Boolean
End Class
End Namespace
