' Works out a daily sheet's deducted hours and prepares the discrepancy and extra-hours rules for
' the partial class TK. SetDiscrepencyRuleObjects picks rule records by code from
' DeductedHoursRules and ExtraHoursRules and stores them in class fields. SetDiscrepenceyVeriables
' reads those fields and copies tolerances and add-to flags according to CurrentShiftMode, so it
' depends on the fields having been set first. The date and hour helpers query the shared
' EmployeeTKRecords and AttendenceRecords collections within a shift window, and IsEmployeeBlocked
' checks a monthly payroll record.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits Base.BusinessManagerBase
    Implements ITK

#Region "New Deduction Rules Methods"

    ''' <summary>
    ''' In day shift, DeductedHours is built from whichever of late-arrival, early-departure and
    ''' skip hours are present. When LateArrivalHours is Nothing, the later additions start from
    ''' whatever DeductedHours already held. Shift modes other than day, night and no-shift leave
    ''' DeductedHours untouched.
    ''' </summary>
    Private Sub SetDeductedHoursProperty(ByRef TKDailySheetEmployee As TKDailySheet)
        If CurrentShiftMode = Constants.ShiftMode.DayShift Then
            If TKDailySheetEmployee.LateArrivalHours IsNot Nothing Then
                TKDailySheetEmployee.DeductedHours = TKDailySheetEmployee.LateArrivalHours
            End If
            If TKDailySheetEmployee.EarlyDepartureHours IsNot Nothing Then
                ' Example: late 0.5, early 0.25 and skips 1 give 0.5 + 0.25 + 1 = 1.75.
                TKDailySheetEmployee.DeductedHours = TKDailySheetEmployee.DeductedHours +
                                                     TKDailySheetEmployee.EarlyDepartureHours
            End If
            If TKDailySheetEmployee.SkipHours IsNot Nothing Then
                TKDailySheetEmployee.DeductedHours = TKDailySheetEmployee.DeductedHours +
                                                     TKDailySheetEmployee.SkipHours
            End If
        ElseIf CurrentShiftMode = Constants.ShiftMode.NightShift Or
            CurrentShiftMode = Constants.ShiftMode.NoShift Then

            ' In night and no-shift modes the deduction is the shortfall of TK hours against
            ' scheduled hours, and it never goes below zero.
            Dim zeroVeriable As Decimal = 0
            If (TKDailySheetEmployee.ScheduledHours - TKDailySheetEmployee.TKHours > zeroVeriable) Then
                TKDailySheetEmployee.DeductedHours = TKDailySheetEmployee.ScheduledHours - TKDailySheetEmployee.TKHours
                Dim x As Decimal
                x = TKDailySheetEmployee.DeductedHours
                ' Rounds to 4 places. Example: scheduled 8 and TK 6.123456 give 1.876544, stored
                ' as 1.8765.
                TKDailySheetEmployee.DeductedHours = Math.Round(x, 4)
            Else
                ' Covers TK hours that meet or exceed the schedule, so no deduction is recorded.
                TKDailySheetEmployee.DeductedHours = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' SingleOrDefault throws if two rules share a code, and it leaves the field Nothing when a
    ''' code is absent. SetDiscrepenceyVeriables checks for that Nothing before reading a rule.
    ''' </summary>
    Private Sub SetDiscrepencyRuleObjects()
        LateArrivalRule =
            (From q In DeductedHoursRules Where q.CodeDiscrepancy = "LATEARRIVAL" Select q).SingleOrDefault

        EarllyDepartureRule =
            (From q In DeductedHoursRules Where q.CodeDiscrepancy = "EARLYDEPARTURE" Select q).SingleOrDefault

        SkipsRule =
            (From q In DeductedHoursRules Where q.CodeDiscrepancy = "SKIPS" Select q).SingleOrDefault

        EarllyArrivalRule =
            (From q In ExtraHoursRules Where q.CodeExtraHours = "EARLYARRIVAL" Select q).SingleOrDefault

        LateDepartureRule =
            (From q In ExtraHoursRules Where q.CodeExtraHours = "LATEDEPARTURE" Select q).SingleOrDefault

        ExtendedRule =
            (From q In ExtraHoursRules Where q.CodeExtraHours = "EXTENDED" Select q).SingleOrDefault

        PreShiftRule =
            (From q In ExtraHoursRules Where q.CodeExtraHours = "PRESHIFT" Select q).SingleOrDefault

        PostShiftRule =
            (From q In ExtraHoursRules Where q.CodeExtraHours = "POSTSHIFT" Select q).SingleOrDefault

        AddedRule =
            (From q In ExtraHoursRules Where q.CodeExtraHours = "ADDED" Select q).SingleOrDefault

        ' SUBTRACTIVE is looked up among the deduction rules, while its counterpart ADDED comes
        ' from the extra-hours rules.
        SubtractiveRule =
            (From q In DeductedHoursRules Where q.CodeDiscrepancy = "SUBTRACTIVE" Select q).SingleOrDefault
    End Sub

    ''' <summary>
    ''' Day shift takes the tolerance and both add-to flags for the four extra-hours rules, but only
    ''' the tolerance for the three deduction rules. Every other mode reads only the added and
    ''' subtractive rules. A missing DefaultTolerance becomes 0, and a missing rule leaves its
    ''' fields at their earlier values.
    ''' </summary>
    Private Sub SetDiscrepenceyVeriables()
        If CurrentShiftMode = Constants.ShiftMode.DayShift Then
            If EarllyArrivalRule IsNot Nothing Then
                EarlyArrivalTolerance =
                    If(EarllyArrivalRule.DefaultTolerance IsNot Nothing, EarllyArrivalRule.DefaultTolerance, 0)
                EarlyArrivalAddToExtras = EarllyArrivalRule.AddtoExtraHours
                EarlyArrivalAddToAttendence = EarllyArrivalRule.AddtoAttendanceHours
            End If

            If LateDepartureRule IsNot Nothing Then
                LateDepartureTolerance =
                    If(LateDepartureRule.DefaultTolerance IsNot Nothing, LateDepartureRule.DefaultTolerance, 0)
                LateDepartureAddToExtras = LateDepartureRule.AddtoExtraHours
                LateDepartureAddToAttendence = LateDepartureRule.AddtoAttendanceHours
            End If

            If ExtendedRule IsNot Nothing Then
                ExtendedTolerance = If(ExtendedRule.DefaultTolerance IsNot Nothing, ExtendedRule.DefaultTolerance, 0)
                ExtendedAddToExtras = ExtendedRule.AddtoExtraHours
                ExtendedAddToAttendence = ExtendedRule.AddtoAttendanceHours
            End If

            If PreShiftRule IsNot Nothing Then
                PreShiftTolerance = If(PreShiftRule.DefaultTolerance IsNot Nothing, PreShiftRule.DefaultTolerance, 0)
                PreShiftAddToExtras = PreShiftRule.AddtoExtraHours
                PreShiftAddToAttendence = PreShiftRule.AddtoAttendanceHours
            End If


            If LateArrivalRule IsNot Nothing Then
                LateArrivalTolerance =
                    If(LateArrivalRule.DefaultTolerance IsNot Nothing, LateArrivalRule.DefaultTolerance, 0)
            End If

            If EarllyDepartureRule IsNot Nothing Then
                EarlyDepartureTolerance =
                    If(EarllyDepartureRule.DefaultTolerance IsNot Nothing, EarllyDepartureRule.DefaultTolerance, 0)
            End If

            If SkipsRule IsNot Nothing Then
                SkipsTolerance = If(SkipsRule.DefaultTolerance IsNot Nothing, SkipsRule.DefaultTolerance, 0)
            End If

        Else
            If AddedRule IsNot Nothing Then
                AddedTolerance = If(AddedRule.DefaultTolerance IsNot Nothing, AddedRule.DefaultTolerance, 0)
                AddedToExtras = AddedRule.AddtoExtraHours
                AddedToAttendence = AddedRule.AddtoAttendanceHours
            End If

            If SubtractiveRule IsNot Nothing Then
                SubtractiveTolerance =
                    If(SubtractiveRule.DefaultTolerance IsNot Nothing, SubtractiveRule.DefaultTolerance, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing only when no record falls at or after the shift start. Otherwise it returns
    ''' the latest record at or before the shift end, with no lower bound. Example: with records at
    ''' 06:00 and 18:00 and a shift from 08:00 to 17:00, this returns 06:00, whereas
    ''' GetEmployeeDepartureDate returns Nothing.
    ''' </summary>
    Private Function GetEmployeeDepartureDateForIgnoreShiftBoundries(ShiftStartDate As Date, ShiftEndDate As Date) _
        As Date?
        Dim FirstTKRecord As TKRecord
        FirstTKRecord =
            (From TKRecord In EmployeeTKRecords
             Where TKRecord.RecordDate >= ShiftStartDate).FirstOrDefault
        If FirstTKRecord Is Nothing Then
            Return Nothing
        End If
        Return (From TKRecord In EmployeeTKRecords
                Where TKRecord.RecordDate <= ShiftEndDate Order By TKRecord.RecordDate Descending
                Select TKRecord.RecordDate).Take(1).SingleOrDefault
    End Function

    ''' <summary>
    ''' Both bounds are inclusive. The result is the latest record date inside the shift window, or
    ''' Nothing when the window holds no record.
    ''' </summary>
    Private Function GetEmployeeDepartureDate(ShiftStartDate As Date, ShiftEndDate As Date) As Date?
        Dim FirstTKRecord As TKRecord
        FirstTKRecord =
            (From TKRecord In EmployeeTKRecords
             Where TKRecord.RecordDate >= ShiftStartDate And TKRecord.RecordDate <= ShiftEndDate).FirstOrDefault
        If FirstTKRecord Is Nothing Then
            Return Nothing
        End If
        Return (From TKRecord In EmployeeTKRecords
                Where TKRecord.RecordDate >= ShiftStartDate And TKRecord.RecordDate <= ShiftEndDate
                Order By TKRecord.RecordDate Descending
                Select TKRecord.RecordDate).Take(1).SingleOrDefault
    End Function

    ''' <summary>
    ''' Sums TKDuration over duty records dated at or before the shift start. An empty match sums to
    ''' 0.
    ''' </summary>
    Private Function GetEmployeePreShiftHours(ShiftStartDate As Date, ShiftEndDate As Date) As Decimal
        Return CDec((From TKRecord In EmployeeTKRecords
                     Where (CBool(TKRecord.IsDuty And (TKRecord.RecordDate <= ShiftStartDate)))
                     Select TKRecord.TKDuration).Sum)
    End Function

    ''' <summary>
    ''' Counts duty records strictly after the shift end and also strictly before the shift start. A
    ''' record exactly at the start is therefore counted by GetEmployeePreShiftHours but not here.
    ''' </summary>
    Private Function GetEmployeePostShiftHours(ShiftStartDate As Date, ShiftEndDate As Date) As Decimal
        Return CDec((From TKRecord In EmployeeTKRecords
                     Where
                         CBool(TKRecord.IsDuty) And (TKRecord.RecordDate > ShiftEndDate Or
                                                     TKRecord.RecordDate < ShiftStartDate)
                     Select TKRecord.TKDuration).Sum)
    End Function

    ''' <summary>
    ''' Filters attendance rows by employee number within the inclusive shift window. The function
    ''' declares no return type, so callers receive the list typed as Object.
    ''' </summary>
    Private Function GetEmployeeAttendanceRecords(EmployeeNumber As String, ShiftStartDate As Date,
                                                  ShiftEndDate As Date)
        Dim AttendenceDetails = (From AttendenceDetail In AttendenceRecords
                                 Where
                                     AttendenceDetail.EmployeeNumber = EmployeeNumber And
                                     AttendenceDetail.RecordDate >= ShiftStartDate And
                                     AttendenceDetail.RecordDate <= ShiftEndDate
                                 Select AttendenceDetail).ToList
        Return AttendenceDetails
    End Function

#End Region

    ''' <summary>
    ''' Takes the first MonthlyPayroll from DB.GetAll that matches cluster, property, employee and
    ''' pay month. It returns True only when that record is both Terminated and Calculated, and
    ''' False when no record matches.
    ''' </summary>
    Private Function IsEmployeeBlocked(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String,
                                       pmPayMonth As String) As Boolean
        Dim result As MonthlyPayroll = DB.GetAll.Where(Function(m) m.ClusterCode = pmClusterCode AndAlso
                                                                   m.PropertyCode = pmPropertyCode AndAlso
                                                                   m.EmployeeNumber = pmEmployeeNumber AndAlso
                                                                   m.PayMonth = pmPayMonth).FirstOrDefault

        If result IsNot Nothing Then
            If result.Terminated AndAlso result.Calculated Then
                Return True
            End If
        End If

        Return False
    End Function

End Class
End Namespace
