' Applies shift-dependent tolerance and rounding rules to an employee's daily time-keeping sheet,
' then derives its extra hours. The tolerance, rounding and add-to-extras fields are shared class
' state that these methods read but never assign. ApplyDiscrepancyToleranceAndRounding zeroes each
' discrepancy that does not exceed its tolerance and floors the rest to a rounding step.
' SetExtraHoursProperty then builds ExtraHours from selected discrepancies on day shifts, or from
' hours worked beyond the schedule on overnight and flex shifts.
' ResetTKDailySheetEmployeeProperities clears the computed fields back to Nothing.
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Core
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK

Imports System.Data.SqlClient
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "Tolerance Settings"
        ''' <summary>
        ''' Day mode uses the separate arrival, departure, skip, extended and shift-edge fields.
        ''' OverNight and Flex modes use only ExtraHours and DeductedHours.
        ''' </summary>
        Private CurrentShiftMode As Constants.ShiftMode
        ''' <summary>
        ''' Tolerances are in minutes. They are compared with hour values after division by 60.0, so
        ''' a tolerance of 15 means a quarter hour.
        ''' </summary>
        Private LateArrivalTolerance, EarlyDepartureTolerance, SkipsTolerance As Integer
        Private SubtractiveTolerance, EarlyArrivalTolerance, LateDepartureTolerance As Integer
        Private ExtendedTolerance, PreShiftTolerance, PostShiftTolerance, AddedTolerance As Integer
        ''' <summary>
        ''' This is the rounding step in minutes. Discrepancies are floored to a multiple of it, and
        ''' zero or a negative value turns rounding off.
        ''' </summary>
        Private TkDiscrepancyRounding As Integer
#End Region


#Region "Add To Extras"
        ''' <summary>
        ''' These are declared as Object and tested directly in If conditions, so each is converted
        ''' to Boolean at run time. A true value adds that discrepancy into ExtraHours.
        ''' </summary>
        Private EarlyArrivalAddToExtras, LateDepartureAddToExtras As Object
        Private ExtendedAddToExtras, AddedToExtras As Object
        Private PreShiftAddToExtras, PostShiftAddToExtras As Object
#End Region

        ''' <summary>
        ''' Each field passes through two stages in order: a tolerance gate, then optional flooring
        ''' to the rounding step.
        ''' </summary>
        Private Sub ApplyDiscrepancyToleranceAndRounding(ByRef TKDailySheetEmployee As TKDailySheet)

            ' A value survives only if it is strictly greater than its tolerance. Nothing, and any
            ' value at or below the tolerance, becomes 0, so afterwards every field gated here
            ' holds a value. Example: with a 10-minute tolerance, 0.1 h (6 min) becomes 0, while
            ' 0.25 h (15 min) is kept.
            If (CurrentShiftMode = Constants.ShiftMode.Day) Then
                'Apply Tolerance on Arrivals
                TKDailySheetEmployee.LateArrivalHours = If(TKDailySheetEmployee.LateArrivalHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.LateArrivalHours) > (LateArrivalTolerance / 60.0), TKDailySheetEmployee.LateArrivalHours, 0)
                TKDailySheetEmployee.EarlyDepartureHours = If(TKDailySheetEmployee.EarlyDepartureHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.EarlyDepartureHours) > (EarlyDepartureTolerance / 60.0), TKDailySheetEmployee.EarlyDepartureHours, 0)
                TKDailySheetEmployee.SkipHours = If(TKDailySheetEmployee.SkipHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.SkipHours) > (SkipsTolerance / 60.0), TKDailySheetEmployee.SkipHours, 0)
                TKDailySheetEmployee.EarlyArrivalHours = If(TKDailySheetEmployee.EarlyArrivalHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.EarlyArrivalHours) > (EarlyArrivalTolerance / 60.0), TKDailySheetEmployee.EarlyArrivalHours, 0)
                TKDailySheetEmployee.LateDepartureHours = If(TKDailySheetEmployee.LateDepartureHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.LateDepartureHours) > (LateDepartureTolerance / 60.0), TKDailySheetEmployee.LateDepartureHours, 0)
                TKDailySheetEmployee.ExtendedHours = If(TKDailySheetEmployee.ExtendedHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.ExtendedHours) > (ExtendedTolerance / 60.0), TKDailySheetEmployee.ExtendedHours, 0)
                TKDailySheetEmployee.PreshiftHours = If(TKDailySheetEmployee.PreshiftHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.PreshiftHours) > (PreShiftTolerance / 60.0), TKDailySheetEmployee.PreshiftHours, 0)
                TKDailySheetEmployee.PostshiftHours = If(TKDailySheetEmployee.PostshiftHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.PostshiftHours) > (PostShiftTolerance / 60.0), TKDailySheetEmployee.PostshiftHours, 0)
                ' Rounding runs after the tolerance gate, so a kept value can end up below its
                ' tolerance. Example: 14 minutes passes a 12-minute tolerance, but with a step of
                ' 10 it floors to 10 minutes. Only positive values are rounded.
                If (TkDiscrepancyRounding > 0) Then
                    Dim AppliedTolerance As Double
                    If (TKDailySheetEmployee.LateArrivalHours > 0) Then
                        ' The whole duration in minutes is used, and the result always
                        ' rounds down to a whole rounding step. Example: 0.45 h is 27 min; with a
                        ' step of 10, Floor(2.7) = 2, giving 20 min, or about 0.3333 h.
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.LateArrivalHours)).TotalMinutes / TkDiscrepancyRounding)
                        ' The count of whole steps is converted back to hours as a Decimal, so a
                        ' value shorter than one step becomes 0.
                        TKDailySheetEmployee.LateArrivalHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                    If (TKDailySheetEmployee.EarlyArrivalHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.EarlyArrivalHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.EarlyArrivalHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                    If (TKDailySheetEmployee.EarlyDepartureHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.EarlyDepartureHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.EarlyDepartureHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                    If (TKDailySheetEmployee.LateDepartureHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.LateDepartureHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.LateDepartureHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                    If (TKDailySheetEmployee.SkipHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.SkipHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.SkipHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                    If (TKDailySheetEmployee.ExtendedHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.ExtendedHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.ExtendedHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                    If (TKDailySheetEmployee.PreshiftHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.PreshiftHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.PreshiftHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                    If (TKDailySheetEmployee.PostshiftHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.PostshiftHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.PostshiftHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                End If
            ElseIf (CurrentShiftMode = Constants.ShiftMode.OverNight Or CurrentShiftMode = Constants.ShiftMode.Flex) Then
                ' Overnight and flex shifts gate only the net extra and deducted totals, using the
                ' added and subtractive tolerances. The arrival, departure and shift-edge fields
                ' are left unchanged in this branch.
                TKDailySheetEmployee.ExtraHours = If(TKDailySheetEmployee.ExtraHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.ExtraHours) > (AddedTolerance / 60.0), TKDailySheetEmployee.ExtraHours, 0)
                TKDailySheetEmployee.DeductedHours = If(TKDailySheetEmployee.DeductedHours.HasValue AndAlso Convert.ToDouble(TKDailySheetEmployee.DeductedHours) > (SubtractiveTolerance / 60.0), TKDailySheetEmployee.DeductedHours, 0)
                ' The flooring works the same way as in the day branch. Example: 0.9 h of deducted
                ' time is 54 minutes, and with a step of 15 it becomes 45 minutes, or 0.75 h.
                If (TkDiscrepancyRounding > 0) Then
                    Dim AppliedTolerance As Double
                    If (TKDailySheetEmployee.ExtraHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.ExtraHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.ExtraHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                    If (TKDailySheetEmployee.DeductedHours > 0) Then
                        AppliedTolerance = Math.Floor(TimeSpan.FromHours(Convert.ToDouble(TKDailySheetEmployee.DeductedHours)).TotalMinutes / TkDiscrepancyRounding)
                        TKDailySheetEmployee.DeductedHours = CDec(AppliedTolerance * TkDiscrepancyRounding / 60)
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Clears the arrival and departure times, the discrepancy fields used above, and the
        ''' leave, TK and approved hours to Nothing. ScheduledHours is not touched, so a sheet keeps
        ''' its schedule and can be computed again.
        ''' </summary>
        Private Sub ResetTKDailySheetEmployeeProperities(ByRef TKDailySheetEmployee As TKDailySheet)
            TKDailySheetEmployee.ArrivalTime = Nothing
            TKDailySheetEmployee.LateDepartureHours = Nothing
            TKDailySheetEmployee.LateArrivalHours = Nothing
            TKDailySheetEmployee.DepartureTime = Nothing
            TKDailySheetEmployee.EarlyDepartureHours = Nothing
            TKDailySheetEmployee.EarlyArrivalHours = Nothing
            TKDailySheetEmployee.PostshiftHours = Nothing
            TKDailySheetEmployee.PreshiftHours = Nothing
            TKDailySheetEmployee.ExtendedHours = Nothing
            TKDailySheetEmployee.SkipHours = Nothing
            TKDailySheetEmployee.ExtraHours = Nothing
            TKDailySheetEmployee.DeductedHours = Nothing
            TKDailySheetEmployee.TotalLeaveHours = Nothing
            TKDailySheetEmployee.TKHours = Nothing
            TKDailySheetEmployee.ApprovedHours = Nothing
        End Sub

        ''' <summary>
        ''' ExtraHours is written on every path, so in overnight and flex modes it replaces the
        ''' value gated by ApplyDiscrepancyToleranceAndRounding. When the mode matches neither
        ''' branch, or AddedToExtras is false, ExtraHours becomes 0.
        ''' </summary>
        Private Sub SetExtraHoursProperty(ByRef TKDailySheetEmployee As TKDailySheet)

            Dim ExtractExtraHourTotal As Decimal = 0

            If (CurrentShiftMode = Constants.ShiftMode.Day) Then
                ' Calling ApplyDiscrepancyToleranceAndRounding first gives these fields values,
                ' zero where they were gated, so the total is built from tolerated and rounded
                ' hours. Example: 0.5 h of early arrival plus 1.0 h of post-shift time, with both
                ' flags set, gives 1.5.
                If (EarlyArrivalAddToExtras) Then
                    ExtractExtraHourTotal = ExtractExtraHourTotal + CType(TKDailySheetEmployee.EarlyArrivalHours, Decimal?)
                End If

                If (LateDepartureAddToExtras) Then
                    ExtractExtraHourTotal = ExtractExtraHourTotal + CType(TKDailySheetEmployee.LateDepartureHours, Decimal?)
                End If
                If (ExtendedAddToExtras) Then
                    ExtractExtraHourTotal = ExtractExtraHourTotal + CType(TKDailySheetEmployee.ExtendedHours, Decimal?)
                End If
                If (PreShiftAddToExtras) Then
                    ExtractExtraHourTotal = ExtractExtraHourTotal + CType(TKDailySheetEmployee.PreshiftHours, Decimal?)
                End If
                If (PostShiftAddToExtras) Then
                    ExtractExtraHourTotal = ExtractExtraHourTotal + CType(TKDailySheetEmployee.PostshiftHours, Decimal?)
                End If
            ElseIf (CurrentShiftMode = Constants.ShiftMode.OverNight Or CurrentShiftMode = Constants.ShiftMode.Flex) _
            And (AddedToExtras) Then
                ' IIf evaluates both branches and returns Object, so the comparison that follows
                ' is late-bound. The difference is Nothing when either hours value is missing.
                Dim ScheduledHoursMinusTkHours = IIf((TKDailySheetEmployee.ScheduledHours IsNot Nothing AndAlso TKDailySheetEmployee.TKHours IsNot Nothing), TKDailySheetEmployee.ScheduledHours - TKDailySheetEmployee.TKHours, Nothing)
                ' A negative difference means the TK hours exceeded the schedule. Example: 8
                ' scheduled hours and 9.5 TK hours give -1.5, which multiplying by -1 turns into
                ' 1.5 extra hours. A difference of zero or more gives 0.
                If (ScheduledHoursMinusTkHours < 0) Then
                    Dim Multi = -1
                    Dim ExtraHours = IIf((TKDailySheetEmployee.ScheduledHours IsNot Nothing AndAlso TKDailySheetEmployee.TKHours IsNot Nothing), TKDailySheetEmployee.ScheduledHours - TKDailySheetEmployee.TKHours, Nothing)
                    ExtractExtraHourTotal = ExtraHours * Multi
                Else
                    ExtractExtraHourTotal = 0
                End If
            End If
            ' The total is assigned even when it is 0, so extras left over from an earlier
            ' calculation never survive this call.
            TKDailySheetEmployee.ExtraHours = ExtractExtraHourTotal
        End Sub

    End Class
End Namespace
