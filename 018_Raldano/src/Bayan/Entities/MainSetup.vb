' Holds payroll settings for a property: month cut-off day, month-days mode, two vacation flags,
' an overpayment flag, calculation mode and calendar type. Each code or ID sits beside a matching
' object reference, and ClosedMonthName is kept as text.
Namespace Bayan.Entities
Public Class MainSetup

#Region "Constructor"
    ''' <summary>
    ''' Defaults for a new instance are cut-off day 0, month-days mode code "1", all three flags
    ''' False, and calculation mode and calendar type IDs 1. ClusterCode, PropertyCode and
    ''' ClosedMonthName are not set here, so they stay Nothing.
    ''' </summary>
    Public Sub New()
        MonthCutOffDay = 0
        MonthDaysModeCode = "1"
        AccruedVacationOnOffDaysPaid = False
        AdjustForSalaryOverpayment = False
        AutoAdjustVacationDaysAccordingtoCalendarDays = False
        PayrollCalculationModeID = 1
        SystemCalendarTypeID = 1
    End Sub
#End Region

#Region "Properties"
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property MonthCutOffDay As Integer
    Public Property MonthDaysModeCode As String
    Public Property AccruedVacationOnOffDaysPaid As Boolean
    Public Property AdjustForSalaryOverpayment As Boolean
    Public Property AutoAdjustVacationDaysAccordingtoCalendarDays As Boolean
    Public Property PayrollCalculationModeID As Integer
    Public Property SystemCalendarTypeID As Integer

    Public Overridable Property [Property] As [Property]
    Public Overridable Property MonthDaysMode As MonthDaysMode
    Public Overridable Property PayrollCalculationMode As PayrollCalculationMode
    Public Overridable Property CalendarType As CalendarType
#End Region

    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollPreparation.vb.
    Public Property ClosedMonthName As String
End Class
End Namespace
