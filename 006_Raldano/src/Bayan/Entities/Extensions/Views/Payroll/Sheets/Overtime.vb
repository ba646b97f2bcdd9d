' Defines three payroll sheet row types built on the sheet BasicDetails: an overtime row, an
' overtime row with an assigned pay rate, and a salary increase row. Both overtime rows compute
' their amount on each read as pay rate times overtime hours, so changing either input changes the
' amount. The overtime row also carries accrual, time keeping, mode and time range details. It
' exposes its compensation method ID under a second spelling that reads and writes the same stored
' value.
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class Overtime
        Inherits BasicDetails

        Public Property OTDate As DateTime
        Public Property DocumentNumber As String
        Public Property Accrued As Boolean
        Public Property OTTypeCode As String
        Public Property OTRate As Decimal
        Public Property OTHours As Decimal
        Public Property OTDays As Decimal
        Public Property OTRateHours As Decimal
        Public Property RecordID As Integer?
        Public Property OTSalary As Decimal
        Public Property PayRate As Decimal
        Public Property AddedByTK As Boolean
        Public Property CompensationMethodID As Integer
        Public ReadOnly Property OTAmount As Decimal
            Get
                ' For example, a PayRate of 12.5 with 4 OTHours gives 50; OTRate and OTRateHours
                ' do not enter this amount.
                Return Me.PayRate * Me.OTHours
            End Get
        End Property

        Public Property AccruedConvertedToVacation As Boolean
        Public Property Fixed As Boolean
        Public Property TKPostingID As Integer?
        Public Property OvertimeHours As Decimal?
        Public Property AccruedDays As Decimal?
        Public Property TimeKeepingPostingID As Integer?
        Public Property OTMode As String
        Public Property FromTime As DateTime?
        Public Property ToTime As DateTime?
        Public Property XHoursRate As Decimal?
        Public Property XHoursAmount As Decimal?
        Public Property OvertimeRate As Decimal?
        ''' <summary>
        ''' CompensationMethodID under the spelling the overtime sheets set it by.
        ''' </summary>
        Public Property CompansationMethodID As Integer
            Get
                Return CompensationMethodID
            End Get
            Set(value As Integer)
                ' Writes the same backing value as CompensationMethodID, so the two names never
                ' disagree.
                CompensationMethodID = value
            End Set
        End Property
    End Class
    Public Class OvertimeSheetWithAssignedRate
        Inherits BasicDetails

        Public Property OTDate As DateTime
        Public Property DocumentNumber As String
        Public Property OTHours As Decimal
        Public Property RecordID As Integer?
        Public Property PayRate As Decimal
        Public ReadOnly Property OTAmount As Decimal
            Get
                ' Same calculation as Overtime.OTAmount; zero OTHours gives zero.
                Return Me.PayRate * Me.OTHours
            End Get
        End Property

    End Class

    Public Class SalaryIncrease
        Inherits BasicDetails
        Public Property IncreaseDate As Date?
        Public Property OldSalary As Decimal
        Public Property IncreaseAmount As Decimal
        Public Property NewSalary As Decimal
        Public Property MovementID As Integer?
        Public Property RecordID As Integer?
    End Class
End Namespace
