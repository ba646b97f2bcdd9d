' Holds the shared predicates, key selectors and projections that the TK business manager's LINQ
' queries use on daily sheets, TK records, vacation types, shift breaks and rule lists. Nullable
' hour fields are either mapped to 0 or passed on as Nothing. Grouped and monthly hour totals are
' then turned into "h:mm" strings. The group and vacation-type helpers return anonymous objects
' typed as Object, which the code then reads by late binding. IsDeductibleLeave is the only
' instance member and reads VacationTypesDictionary, so that field must be filled before it runs.
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.ST
Imports System.Data.Common
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.TK

    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK

        ''' <summary>
        ''' Lookup keyed by vacation type code. IsDeductibleLeave checks only whether a key exists,
        ''' never its Boolean value. If the field is Nothing when that predicate runs, the call
        ''' fails.
        ''' </summary>
        Private VacationTypesDictionary As Dictionary(Of String, Boolean)

        ''' <summary>
        ''' Pairs a grouping key with its rows. Because the result is typed Object, callers reach
        ''' EmployeeNumber and g only through late binding.
        ''' </summary>
        Private Shared Function CreateLatencyGroup(EmployeeNumber As String, g As IEnumerable(Of TKDailySheet)) As Object
            Return New With {EmployeeNumber, g}
        End Function

        ''' <summary>
        ''' Maps a missing value to 0D, so the result always has a value even though the return type
        ''' is nullable.
        ''' </summary>
        Private Shared Function GetEarlyDepartureHours(i As TKDailySheet) As Decimal?
            Return If(i.EarlyDepartureHours.HasValue, i.EarlyDepartureHours, 0D)
        End Function

        Private Shared Function GetSkipHours(i As TKDailySheet) As Decimal?
            Return If(i.SkipHours.HasValue, i.SkipHours, 0D)
        End Function

        Private Shared Function GetLateArrivalHours(i As TKDailySheet) As Decimal?
            Return If(i.LateArrivalHours.HasValue, i.LateArrivalHours, 0D)
        End Function

        ''' <summary>
        ''' Unlike GetDeductedHoursOrZero, this passes Nothing through. A LINQ Sum over nullable
        ''' decimals skips those rows instead of counting them as zero.
        ''' </summary>
        Private Shared Function GetDeductedHours(i As TKDailySheet) As Decimal?
            Return i.DeductedHours
        End Function

        ''' <summary>
        ''' Comparing Nothing with 0 gives Nothing, and GetValueOrDefault turns that into False.
        ''' Rows with no total or a zero total therefore drop out of the filter.
        ''' </summary>
        Private Shared Function HasLatencyDeductedHours(i As MonthlyLatencisView) As Boolean
            Return (i.DeductedHoursInDecimal > 0).GetValueOrDefault()
        End Function

        ''' <summary>
        ''' Hours and minutes both come from the value plus one second (1/3600 h), so a stored
        ''' 0.0833333 (5 min less a rounding hair) shows "0:05", not "0:04", and 1.9999 shows "2:00".
        ''' Minutes are the 0-59 component, padded to two digits: 2.25 gives "2:15", 0.05
        ''' gives "0:03".
        ''' </summary>
        Private Shared Function FormatMonthlyLatency(i As MonthlyLatencisView) As MonthlyLatencisView
            ' Each of the four fields is formatted the same way. The hour part is
            ' Truncate(TotalHours), not the Hours component, so totals over a day do not wrap. For
            ' example, 26.5 becomes TotalHours 26.50028, which gives "26", and Minutes 30 gives
            ' "26:30".
            Return New MonthlyLatencisView With {
                .ClusterCode = i.ClusterCode,
                .PropertyCode = i.PropertyCode,
                .EmployeeName = i.EmployeeName,
                .EmployeeNumber = i.EmployeeNumber,
                .DeductedHours = Math.Truncate(TimeSpan.FromHours(CDbl(i.DeductedHoursInDecimal + 0.0002777777777777778)).TotalHours).ToString() & ":" &
                    If(TimeSpan.FromHours(CDbl(i.DeductedHoursInDecimal + 0.0002777777777777778)).Minutes.ToString().Length = 1,
                       "0" & TimeSpan.FromHours(CDbl(i.DeductedHoursInDecimal + 0.0002777777777777778)).Minutes.ToString(),
                       TimeSpan.FromHours(CDbl(i.DeductedHoursInDecimal + 0.0002777777777777778)).Minutes.ToString()),
                .SkipHours = Math.Truncate(TimeSpan.FromHours(CDbl(i.SkipHoursInDecimal + 0.0002777777777777778)).TotalHours).ToString() & ":" &
                    If(TimeSpan.FromHours(CDbl(i.SkipHoursInDecimal + 0.0002777777777777778)).Minutes.ToString().Length = 1,
                       "0" & TimeSpan.FromHours(CDbl(i.SkipHoursInDecimal + 0.0002777777777777778)).Minutes.ToString(),
                       TimeSpan.FromHours(CDbl(i.SkipHoursInDecimal + 0.0002777777777777778)).Minutes.ToString()),
                .EarlyDepartureHours = Math.Truncate(TimeSpan.FromHours(CDbl(i.EarlyDepartureHoursInDecimal + 0.0002777777777777778)).TotalHours).ToString() & ":" &
                    If(TimeSpan.FromHours(CDbl(i.EarlyDepartureHoursInDecimal + 0.0002777777777777778)).Minutes.ToString().Length = 1,
                       "0" & TimeSpan.FromHours(CDbl(i.EarlyDepartureHoursInDecimal + 0.0002777777777777778)).Minutes.ToString(),
                       TimeSpan.FromHours(CDbl(i.EarlyDepartureHoursInDecimal + 0.0002777777777777778)).Minutes.ToString()),
                .LateArrivalHours = Math.Truncate(TimeSpan.FromHours(CDbl(i.LateArrivalHoursInDecimal + 0.0002777777777777778)).TotalHours).ToString() & ":" &
                    If(TimeSpan.FromHours(CDbl(i.LateArrivalHoursInDecimal + 0.0002777777777777778)).Minutes.ToString().Length = 1,
                       "0" & TimeSpan.FromHours(CDbl(i.LateArrivalHoursInDecimal + 0.0002777777777777778)).Minutes.ToString(),
                       TimeSpan.FromHours(CDbl(i.LateArrivalHoursInDecimal + 0.0002777777777777778)).Minutes.ToString())
            }
        End Function

        ''' <summary>
        ''' Key selector used to group daily sheets by employee.
        ''' </summary>
        Private Shared Function GetEmployeeNumber(i As TKDailySheet) As String
            Return i.EmployeeNumber
        End Function

        Private Shared Function CreateDeductionGroup(EmployeeNumber As String, g As IEnumerable(Of TKDailySheet)) As Object
            Return New With {EmployeeNumber, g}
        End Function

        ''' <summary>
        ''' Zero-defaulting counterpart of GetDeductedHours, so every row contributes a value to a
        ''' sum.
        ''' </summary>
        Private Shared Function GetDeductedHoursOrZero(i As TKDailySheet) As Decimal?
            Return If(i.DeductedHours.HasValue, i.DeductedHours, 0D)
        End Function

        ''' <summary>
        ''' Same test as HasLatencyDeductedHours: Nothing or zero totals are excluded.
        ''' </summary>
        Private Shared Function HasDeductedHours(i As MonthlyLatencisView) As Boolean
            Return (i.DeductedHoursInDecimal > 0).GetValueOrDefault()
        End Function

        ''' <summary>
        ''' Uses the same h:mm conversion as FormatMonthlyLatency, but fills only DeductedHours.
        ''' SkipHours, EarlyDepartureHours and LateArrivalHours are left unset on the new view.
        ''' </summary>
        Private Shared Function FormatMonthlyDeduction(i As MonthlyLatencisView) As MonthlyLatencisView
            Return New MonthlyLatencisView With {
                .ClusterCode = i.ClusterCode,
                .PropertyCode = i.PropertyCode,
                .EmployeeName = i.EmployeeName,
                .EmployeeNumber = i.EmployeeNumber,
                .DeductedHours = Math.Truncate(TimeSpan.FromHours(CDbl(i.DeductedHoursInDecimal + 0.0002777777777777778)).TotalHours).ToString() & ":" &
                    If(TimeSpan.FromHours(CDbl(i.DeductedHoursInDecimal + 0.0002777777777777778)).Minutes.ToString().Length = 1,
                       "0" & TimeSpan.FromHours(CDbl(i.DeductedHoursInDecimal + 0.0002777777777777778)).Minutes.ToString(),
                       TimeSpan.FromHours(CDbl(i.DeductedHoursInDecimal + 0.0002777777777777778)).Minutes.ToString())
            }
        End Function

        ''' <summary>
        ''' Matches records still open, meaning those with no end date.
        ''' </summary>
        Private Shared Function HasNoEndDate(i As TKRecord) As Boolean
            Return Not i.EndDate.HasValue
        End Function

        ''' <summary>
        ''' Guard for GetHoursCountWithSeconds and GetHoursCountInHours, which read HoursCount.Value
        ''' and fail when it is empty.
        ''' </summary>
        Private Shared Function HasHoursCount(i As TKRecord) As Boolean
            Return i.HoursCount.HasValue
        End Function

        ''' <summary>
        ''' Turns the time-of-day in HoursCount into fractional hours, including seconds. VB's "/"
        ''' is floating-point division, so 1:30:36 gives 1 + 0.5 + 0.01 = 1.51.
        ''' </summary>
        Private Shared Function GetHoursCountWithSeconds(i As TKRecord) As Double
            Return i.HoursCount.Value.Hour + i.HoursCount.Value.Minute / 60 + i.HoursCount.Value.Second / 3600
        End Function

        ''' <summary>
        ''' Selects vacation types whose hours are not deducted from TK hours.
        ''' </summary>
        Private Shared Function IsNotDeductedFromTKHours(i As VacationType) As Boolean
            Return Not i.DeductFromTKHours
        End Function

        ''' <summary>
        ''' Builds the shape that GetVacationTypeCode and GetDeductFromTKHours read back by late
        ''' binding. Those two accessors work only on objects that have these member names.
        ''' </summary>
        Private Shared Function CreateVacationTypeEntry(i As VacationType) As Object
            Return New With {i.VacationTypeCode, i.DeductFromTKHours}
        End Function

        Private Shared Function GetVacationTypeCode(i As Object) As String
            Return i.VacationTypeCode
        End Function

        Private Shared Function GetDeductFromTKHours(i As Object) As Boolean
            Return i.DeductFromTKHours
        End Function

        ''' <summary>
        ''' Uses only the times of day and ignores the dates. A break from 23:30 to 00:30 therefore
        ''' gives 0.5 - 23.5 = -23 rather than 1.
        ''' </summary>
        Private Shared Function GetBreakHours(i As TKShiftBreak) As Double
            Return i.EndTime.TimeOfDay.TotalHours - i.StartTime.TimeOfDay.TotalHours
        End Function

        ''' <summary>
        ''' True only for leave rows (TransTypeCode "L") that have an hours count and whose vacation
        ''' type code is not a key in VacationTypesDictionary. A Nothing code would make ContainsKey
        ''' throw.
        ''' </summary>
        Private Function IsDeductibleLeave(i As TKRecord) As Boolean
            Return i.TransTypeCode = "L" AndAlso i.HoursCount.HasValue AndAlso Not VacationTypesDictionary.ContainsKey(i.VacationTypeCode)
        End Function

        ''' <summary>
        ''' Ignores seconds, unlike GetHoursCountWithSeconds, so 1:30:36 gives 1.5 here instead of
        ''' 1.51.
        ''' </summary>
        Private Shared Function GetHoursCountInHours(i As TKRecord) As Double
            Return i.HoursCount.Value.Hour + i.HoursCount.Value.Minute / 60
        End Function

        ''' <summary>
        ''' Projects a break to its start and end times only, returned as Object.
        ''' </summary>
        Private Shared Function CreateBreakPeriod(i As TKShiftBreak) As Object
            Return New With {i.StartTime, i.EndTime}
        End Function

        ''' <summary>
        ''' Identity projection that keeps the full TKRecord in a Select.
        ''' </summary>
        Private Shared Function SelectRecord(i As TKRecord) As TKRecord
            Return i
        End Function

        ''' <summary>
        ''' Each rule filter below tests one exact DiscrepancyTypeID and is paired with an identity
        ''' selector. Discrepancy rules use IDs 1 to 3, and extra-hours rules use 5, 6, 7, 9 and 10.
        ''' </summary>
        Private Shared Function IsDiscrepancyType1(i As DiscrepancyRule) As Boolean
            Return i.DiscrepancyTypeID = 1
        End Function

        Private Shared Function SelectDiscrepancyRule1(i As DiscrepancyRule) As DiscrepancyRule
            Return i
        End Function

        Private Shared Function IsDiscrepancyType2(i As DiscrepancyRule) As Boolean
            Return i.DiscrepancyTypeID = 2
        End Function

        Private Shared Function SelectDiscrepancyRule2(i As DiscrepancyRule) As DiscrepancyRule
            Return i
        End Function

        Private Shared Function IsDiscrepancyType3(i As DiscrepancyRule) As Boolean
            Return i.DiscrepancyTypeID = 3
        End Function

        Private Shared Function SelectDiscrepancyRule3(i As DiscrepancyRule) As DiscrepancyRule
            Return i
        End Function

        ''' <summary>
        ''' Extra-hours rules share the DiscrepancyTypeID field with discrepancy rules but use their
        ''' own ID values.
        ''' </summary>
        Private Shared Function IsExtraHoursType5(i As ExtraHoursRule) As Boolean
            Return i.DiscrepancyTypeID = 5
        End Function

        Private Shared Function SelectExtraHoursRule5(i As ExtraHoursRule) As ExtraHoursRule
            Return i
        End Function

        Private Shared Function IsExtraHoursType6(i As ExtraHoursRule) As Boolean
            Return i.DiscrepancyTypeID = 6
        End Function

        Private Shared Function SelectExtraHoursRule6(i As ExtraHoursRule) As ExtraHoursRule
            Return i
        End Function

        Private Shared Function IsExtraHoursType7(i As ExtraHoursRule) As Boolean
            Return i.DiscrepancyTypeID = 7
        End Function

        Private Shared Function SelectExtraHoursRule7(i As ExtraHoursRule) As ExtraHoursRule
            Return i
        End Function

        Private Shared Function IsExtraHoursType9(i As ExtraHoursRule) As Boolean
            Return i.DiscrepancyTypeID = 9
        End Function

        Private Shared Function SelectExtraHoursRule9(i As ExtraHoursRule) As ExtraHoursRule
            Return i
        End Function

        ''' <summary>
        ''' Exact match on ID 10.
        ''' </summary>
        Private Shared Function IsExtraHoursType10(i As ExtraHoursRule) As Boolean
            Return i.DiscrepancyTypeID = 10
        End Function
    End Class
End Namespace
