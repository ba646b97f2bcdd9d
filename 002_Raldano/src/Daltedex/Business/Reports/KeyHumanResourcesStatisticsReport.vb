Imports Raldano.Daltedex.Resources
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Business.Reports.ReportViews
Namespace Daltedex.Business.Reports
Partial Public Class KeyHumanResourcesStatisticsReport
    Inherits DaltedexReportBase
#Region "Methods"

#Region "Create Records from Employee Profiles"
    ''' <summary>
    ''' Builds the eight service-length rows of the demographics group. For each month in Monthlist,
    ''' it counts the employees active in that month by service band and stores each band's share of
    ''' TotalHeadCountRow. It then appends the rows to KeyHumanResourcesStatisticsList. It reads
    ''' EmployeeProfiles, Monthlist, TotalHeadCountRow and MasterCurrency, and it only adds to
    ''' KeyHumanResourcesStatisticsList. Calling it twice appends a second set of eight rows.
    ''' </summary>
    Private Sub FillServiceStatistics()


        ' All eight records share the same main group and sub group codes and names. Only Key and
        ' Decription differ, so Key is what tells the band rows apart. Each record is created
        ' once, before the month loop, and every month case then writes its own Value and Percent
        ' pair onto the same instance.
        Dim LessthanOneYearOfServiceRecord As New KeyHumanResourcesStatisticsView
        ' The With block lets each following line set a property on LessthanOneYearOfServiceRecord
        ' without repeating the variable name. The seven blocks after it have the same shape and
        ' differ only in the record variable and the KeyName constant.
        With LessthanOneYearOfServiceRecord
            ' MainGroupCode and MainGroupName come from the same MainGroupName.DEMOGRAPHICS
            ' constant, with the name passed through GetRecordName. The code and its caption stay
            ' paired only as long as both lines keep using one constant.
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            ' SubGroupCode is ByService on all eight records built here. A consumer that groups
            ' KeyHumanResourcesStatisticsList by main group and sub group therefore finds every
            ' band row under one heading.
            .SubGroupCode = SubGroupName.ByService
            .SubGroupName = GetRecordName(SubGroupName.ByService)
            ' In every month case, this record receives the count of lengths that satisfy d <= 1.
            ' That takes in lengths up to and including 1, and also zero and any negative length
            ' returned by ComputeEmployeeService.
            .Key = KeyName.LessthanOneYearOfService
            ' Decription is filled through GetRecordName from the same KeyName constant as Key.
            ' Changing the band a record stands for means changing both lines together.
            .Decription = GetRecordName(KeyName.LessthanOneYearOfService)
            ' FillCaptions is passed Me.MasterCurrency.CurrencyName, so MasterCurrency must be set
            ' before this method runs. Member access on Nothing throws NullReferenceException
            ' here, before any month is counted and before anything is added to the list.
            .FillCaptions(Me.MasterCurrency.CurrencyName)
        End With
        ' Each band record is a separate local instance. The Select Case below writes to each one
        ' by its variable name, so a new band needs its own variable, its own With block, a line
        ' in all twelve cases and its own Add at the end.
        Dim OneToTwoYearsOfServiceRecord As New KeyHumanResourcesStatisticsView
        With OneToTwoYearsOfServiceRecord
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.ByService
            .SubGroupName = GetRecordName(SubGroupName.ByService)
            ' Rows keyed OneToTwoYearsOfService collect service lengths greater than 1 and not
            ' greater than 2, a band one unit wide.
            .Key = KeyName.OneToTwoYearsOfService
            .Decription = GetRecordName(KeyName.OneToTwoYearsOfService)
            .FillCaptions(Me.MasterCurrency.CurrencyName)
        End With
        Dim TwoToThreeYearsOfServiceRecord As New KeyHumanResourcesStatisticsView
        With TwoToThreeYearsOfServiceRecord
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.ByService
            .SubGroupName = GetRecordName(SubGroupName.ByService)
            ' Rows keyed TwoToThreeYearsOfService collect lengths greater than 2 and not greater
            ' than 3. This is the last of the one-unit-wide bands.
            .Key = KeyName.TwoToThreeYearsOfService
            .Decription = GetRecordName(KeyName.TwoToThreeYearsOfService)
            .FillCaptions(Me.MasterCurrency.CurrencyName)
        End With
        Dim ThreeToFiveYearsOfServiceRecord As New KeyHumanResourcesStatisticsView
        With ThreeToFiveYearsOfServiceRecord
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.ByService
            .SubGroupName = GetRecordName(SubGroupName.ByService)
            ' Rows keyed ThreeToFiveYearsOfService collect lengths greater than 3 and not greater
            ' than 5. The band is two units wide, so whole lengths 4 and 5 both land here.
            .Key = KeyName.ThreeToFiveYearsOfService
            .Decription = GetRecordName(KeyName.ThreeToFiveYearsOfService)
            .FillCaptions(Me.MasterCurrency.CurrencyName)
        End With
        Dim FiveToTenYearsOfServiceRecord As New KeyHumanResourcesStatisticsView
        With FiveToTenYearsOfServiceRecord
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.ByService
            .SubGroupName = GetRecordName(SubGroupName.ByService)
            ' Rows keyed FiveToTenYearsOfService collect lengths greater than 5 and not greater
            ' than 10. At five units, this is the widest band that has an upper bound.
            .Key = KeyName.FiveToTenYearsOfService
            .Decription = GetRecordName(KeyName.FiveToTenYearsOfService)
            .FillCaptions(Me.MasterCurrency.CurrencyName)
        End With
        Dim TenToFourteenYearsOfServiceRecord As New KeyHumanResourcesStatisticsView
        With TenToFourteenYearsOfServiceRecord
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.ByService
            .SubGroupName = GetRecordName(SubGroupName.ByService)
            ' Rows keyed TenToFourteenYearsOfService collect lengths greater than 10 and not
            ' greater than 14, a band four units wide.
            .Key = KeyName.TenToFourteenYearsOfService
            .Decription = GetRecordName(KeyName.TenToFourteenYearsOfService)
            .FillCaptions(Me.MasterCurrency.CurrencyName)
        End With
        Dim FourteenToNineteenYearsOfServiceRecord As New KeyHumanResourcesStatisticsView
        With FourteenToNineteenYearsOfServiceRecord
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.ByService
            .SubGroupName = GetRecordName(SubGroupName.ByService)
            ' In every month case, rows keyed FourteenToNineteenYearsOfService collect lengths
            ' greater than 14 and not greater than 20. A length of exactly 20 is counted in this
            ' row and not in the next one.
            .Key = KeyName.FourteenToNineteenYearsOfService
            .Decription = GetRecordName(KeyName.FourteenToNineteenYearsOfService)
            .FillCaptions(Me.MasterCurrency.CurrencyName)
        End With
        Dim MorethanTwintyYearsOfServiceRecord As New KeyHumanResourcesStatisticsView
        With MorethanTwintyYearsOfServiceRecord
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.ByService
            .SubGroupName = GetRecordName(SubGroupName.ByService)
            ' Rows keyed MorethanTwintyYearsOfService have no upper bound, so any length above 20,
            ' however large, is counted here.
            .Key = KeyName.MorethanTwintyYearsOfService
            .Decription = GetRecordName(KeyName.MorethanTwintyYearsOfService)
            .FillCaptions(Me.MasterCurrency.CurrencyName)
        End With
        ' Only the entries selected from Monthlist are visited. A month that is not visited leaves
        ' its Value and Percent fields on every band record exactly as the record was constructed.
        For Each month In Monthlist.Where(Function(d) d.Month).ToList()

            ' A profile is counted for this month when its StartWorkDate is before the next month
            ' of the month's year, and either it has no EndWorkDate or that end date is in a later
            ' month. For example, with an EndWorkDate in month 3 of the year, the employee is
            ' counted for months 1 and 2 but not for month 3. StartWorkDate must have a value on every
            ' profile, because .Value on an empty Nullable throws InvalidOperationException. The
            ' result is a deferred query of service lengths and is not materialised. Every Count
            ' in the Case below runs the filter and ComputeEmployeeService again, so each visited
            ' month evaluates it eight times.
            Dim NextMonthStart = New Date(CInt(month.Year), CInt(month.MonthNumber), 1).AddMonths(1)
            ' The OrElse is what makes reading EndWorkDate.Value safe: the right operand is
            ' evaluated only when HasValue is True. Swapping the two operands would throw
            ' InvalidOperationException for every profile with no end date. ComputeEmployeeService
            ' receives only the profile's own StartWorkDate and EndWorkDate. NextMonthStart is
            ' used by the filter but is never passed to it.
            Dim EmployeesHeadCount = EmployeeProfiles.Where(Function(d) d.StartWorkDate.Value < NextMonthStart AndAlso (Not d.EndWorkDate.HasValue OrElse d.EndWorkDate.Value >= NextMonthStart)).Select(Function(d) ComputeEmployeeService(d.StartWorkDate, d.EndWorkDate))
            ' Each Case writes only the fields named after its month. There is no Case Else, so a
            ' MonthNumber that matches none of the month constants leaves all eight records
            ' untouched for that pass. If the same month appears twice in the list, the second
            ' pass overwrites the first.
            Select Case month.MonthNumber
                ' NextMonthStart is built from month.Year and month.MonthNumber before this Select
                ' Case. The Date constructor throws ArgumentOutOfRangeException for a month
                ' outside 1 to 12 or a year outside 1 to 9999, so such an entry ends the method
                ' there, before any Case is reached. Visual Basic cases do not fall through, so
                ' only one Case body runs in each pass.
                Case January
                    ' Each band's lower bound is exclusive and its upper bound is inclusive. A
                    ' service length of exactly 1 is counted here, and exactly 2 falls in the
                    ' one-to-two band. If a threshold is changed, it must be changed in the same
                    ' way in all twelve month cases, because each Case repeats these conditions.
                    LessthanOneYearOfServiceRecord.JanuaryValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    ' In the January pass the boundary is the first of February of month.Year. A
                    ' profile starting on the 31st of January is counted, and one whose
                    ' EndWorkDate is the 31st of January is not. Trace for this row: a length of 2
                    ' fails d <= 1 in the row above and passes d > 1 AndAlso d <= 2 here.
                    OneToTwoYearsOfServiceRecord.JanuaryValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    ' Trace: a length of 3 passes d > 2 AndAlso d <= 3 and is counted here. A
                    ' length just above 3 fails d <= 3 and is taken by the next row.
                    TwoToThreeYearsOfServiceRecord.JanuaryValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ' Trace: lengths of 4 and 5 both satisfy d > 3 AndAlso d <= 5. A length of 6
                    ' fails d <= 5 and moves on to the five-to-ten row.
                    ThreeToFiveYearsOfServiceRecord.JanuaryValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    ' Trace: a length of exactly 10 is counted here. Anything greater than 10
                    ' fails d <= 10 and is taken by the ten-to-fourteen row.
                    FiveToTenYearsOfServiceRecord.JanuaryValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    ' Trace: lengths of 11, 12, 13 and 14 all satisfy d > 10 AndAlso d <= 14. A
                    ' length of 15 fails d <= 14 and moves to the next row.
                    TenToFourteenYearsOfServiceRecord.JanuaryValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    ' The eight conditions are contiguous, with no gap and no overlap, so any
                    ' length that compares normally satisfies exactly one of them. For lengths
                    ' like these, the eight JanuaryValue counts add up to the number of profiles
                    ' that passed the date filter for January.
                    FourteenToNineteenYearsOfServiceRecord.JanuaryValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    ' This band counts only service strictly greater than 20.
                    MorethanTwintyYearsOfServiceRecord.JanuaryValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' The denominator comes from TotalHeadCountRow, not from the band counts
                    ' above, so that row must already hold this month's headcount when this method
                    ' runs. When the total is zero, no Percent field is assigned and the record
                    ' keeps whatever it held for that month. This check is what prevents division
                    ' by a zero total.
                    If TotalHeadCountRow.JanuaryValue <> 0 Then
                        ' The share is rounded to three decimals with
                        ' MidpointRounding.AwayFromZero before P1 formatting. That makes the
                        ' midpoint rule explicit instead of leaving it to the formatter. Example:
                        ' 1 of 16 employees is 0.0625, which rounds to 0.063 and prints as "6.3
                        ' %". Another: 7 of 24 is 0.291666…, which rounds to 0.292 and prints as
                        ' "29.2 %". The text depends on the current culture, because "{0:P1}" uses
                        ' its percent symbol and decimal separator.
                        LessthanOneYearOfServiceRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.JanuaryValue / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                        ' Visual Basic's / operator returns a floating-point quotient even when
                        ' both operands are whole numbers. So 3 of 40 gives 0.075, printed as "7.5
                        ' %". The \ operator would give 0 and print "0.0 %" for every band smaller
                        ' than the total.
                        OneToTwoYearsOfServiceRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.JanuaryValue / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                        ' Shares are rounded one at a time, so they need not add up to 100 %. With
                        ' three non-empty bands holding 1 of 3 employees each, every share becomes
                        ' 0.333 and prints as "33.3 %", for a total of 99.9 %.
                        TwoToThreeYearsOfServiceRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.JanuaryValue / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                        ' Each Percent line reads back the JanuaryValue assigned to the same
                        ' record a few lines above. The count lines must therefore stay ahead of
                        ' this block. If they were moved below it, the division would use whatever
                        ' JanuaryValue the record held before this pass.
                        ThreeToFiveYearsOfServiceRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.JanuaryValue / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                        ' An empty band still gets a share while the total is nonzero: a
                        ' JanuaryValue of 0 divides to 0 and prints as "0.0 %". A zero total, by
                        ' contrast, skips this whole block.
                        FiveToTenYearsOfServiceRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.JanuaryValue / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                        ' Example: 2 of 7 is 0.285714…, which rounds to 0.286 and prints as "28.6
                        ' %".
                        TenToFourteenYearsOfServiceRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.JanuaryValue / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                        ' MidpointRounding.AwayFromZero only makes a difference at an exact half
                        ' in the fourth decimal. For example, 5 of 16 is exactly 0.3125, which
                        ' becomes 0.313 and prints as "31.3 %". Math.Round's default to-even rule
                        ' would give 0.312 and "31.2 %".
                        FourteenToNineteenYearsOfServiceRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.JanuaryValue / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                        ' Nothing ties the band counts to TotalHeadCountRow, so each share is
                        ' simply the band's Value divided by that total. With 12 in a band against
                        ' a January total of 10, the share prints as "120.0 %". The shares add up
                        ' to 100 % only when the band counts sum to that total.
                        MorethanTwintyYearsOfServiceRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.JanuaryValue / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same rules as the January case: exclusive lower and inclusive upper band bounds,
                ' and shares taken against TotalHeadCountRow for this month only.
                Case February
                    ' For February the boundary is the first of March, whatever the length of
                    ' February, because NextMonthStart is always day 1 of the following month. A
                    ' profile whose EndWorkDate is the first of March is still counted in
                    ' February, because the end check uses >=.
                    LessthanOneYearOfServiceRecord.FebruaryValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.FebruaryValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.FebruaryValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.FebruaryValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.FebruaryValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.FebruaryValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.FebruaryValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    ' Together with the seven lines above, this gives February counts that sum to
                    ' the profiles active in February. That sum is never compared with
                    ' TotalHeadCountRow.FebruaryValue here.
                    MorethanTwintyYearsOfServiceRecord.FebruaryValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' Each month's zero check stands alone. A zero February total leaves only the
                    ' February Percent fields unassigned, while other visited months with a
                    ' nonzero total still get their shares.
                    If TotalHeadCountRow.FebruaryValue <> 0 Then
                        ' Example: 9 of 30 is exactly 0.3, which needs no rounding and prints as
                        ' "30.0 %".
                        LessthanOneYearOfServiceRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.FebruaryValue / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.FebruaryValue / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.FebruaryValue / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.FebruaryValue / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.FebruaryValue / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.FebruaryValue / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.FebruaryValue / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.FebruaryValue / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the March fields.
                Case March
                    ' A profile whose StartWorkDate falls in May of month.Year fails the start
                    ' check in the March pass, because its start is not before the first of April.
                    ' It is first counted in the May pass.
                    LessthanOneYearOfServiceRecord.MarchValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.MarchValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.MarchValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.MarchValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.MarchValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.MarchValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.MarchValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.MarchValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' This check, like every line of the March case, names March fields on both
                    ' sides. When a case is edited, the Value, Percent and TotalHeadCountRow field
                    ' names must all match that case's month. Otherwise one month's count is
                    ' divided by another month's total.
                    If TotalHeadCountRow.MarchValue <> 0 Then
                        ' Example: 4 of 9 is 0.444…, which rounds to 0.444 and prints as "44.4 %".
                        LessthanOneYearOfServiceRecord.MarchPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.MarchValue / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.MarchPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.MarchValue / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.MarchPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.MarchValue / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.MarchPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.MarchValue / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.MarchPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.MarchValue / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.MarchPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.MarchValue / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.MarchPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.MarchValue / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.MarchPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.MarchValue / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the April fields.
                Case April
                    ' EmployeesHeadCount is rebuilt in each loop pass, so in the April pass it
                    ' filters against the first of May. Counts stored in the January to March
                    ' fields on earlier passes are left as they were and are not recomputed here.
                    LessthanOneYearOfServiceRecord.AprilValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.AprilValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.AprilValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.AprilValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.AprilValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.AprilValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.AprilValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.AprilValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' If April's total is zero, the April Values written above are still kept, and
                    ' only the April Percent fields are skipped.
                    If TotalHeadCountRow.AprilValue <> 0 Then
                        ' A nonzero band can still show a zero share. 1 of 200 is 0.005 and prints
                        ' as "0.5 %", but 1 of 3000 is 0.000333…, which rounds to 0.000 and prints
                        ' as "0.0 %".
                        LessthanOneYearOfServiceRecord.AprilPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.AprilValue / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.AprilPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.AprilValue / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.AprilPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.AprilValue / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.AprilPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.AprilValue / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.AprilPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.AprilValue / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.AprilPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.AprilValue / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.AprilPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.AprilValue / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.AprilPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.AprilValue / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the May fields.
                Case May
                    ' A profile with no EndWorkDate passes the end check in every pass. It is
                    ' counted in May and in each later visited month once its StartWorkDate is
                    ' before that month's boundary.
                    LessthanOneYearOfServiceRecord.MayValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.MayValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.MayValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.MayValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.MayValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.MayValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.MayValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.MayValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' The May total is read from TotalHeadCountRow as it stands during this pass.
                    ' Whatever that row holds for May at this moment is the denominator used.
                    If TotalHeadCountRow.MayValue <> 0 Then
                        ' Example: 13 of 20 is exactly 0.65, which prints as "65.0 %".
                        LessthanOneYearOfServiceRecord.MayPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.MayValue / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.MayPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.MayValue / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.MayPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.MayValue / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.MayPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.MayValue / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.MayPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.MayValue / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.MayPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.MayValue / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.MayPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.MayValue / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.MayPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.MayValue / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the June fields.
                Case June
                    ' The June pass compares against the first of July. A profile whose
                    ' StartWorkDate is the first of July fails the strict < check and is left out
                    ' of June.
                    LessthanOneYearOfServiceRecord.JuneValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.JuneValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.JuneValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.JuneValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.JuneValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.JuneValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.JuneValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.JuneValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' As in every case, only a zero June total skips the division. Any other
                    ' value, including a negative one, is used as the denominator.
                    If TotalHeadCountRow.JuneValue <> 0 Then
                        ' Example: 7 of 12 is 0.58333…, which rounds to 0.583 and prints as "58.3
                        ' %".
                        LessthanOneYearOfServiceRecord.JunePercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.JuneValue / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.JunePercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.JuneValue / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.JunePercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.JuneValue / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.JunePercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.JuneValue / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.JunePercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.JuneValue / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.JunePercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.JuneValue / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.JunePercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.JuneValue / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.JunePercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.JuneValue / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the July fields.
                Case July
                    ' ComputeEmployeeService is given the same two dates for a profile in every
                    ' pass, because the month is not passed to it. This code gives no
                    ' month-specific input that could move a profile between bands from one month
                    ' to the next.
                    LessthanOneYearOfServiceRecord.JulyValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.JulyValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.JulyValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.JulyValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.JulyValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.JulyValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.JulyValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.JulyValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' The July check guards all eight July Percent assignments at once, so either
                    ' all eight July shares are written in this pass or none are.
                    If TotalHeadCountRow.JulyValue <> 0 Then
                        ' Example: 1 of 40 is exactly 0.025, which prints as "2.5 %".
                        LessthanOneYearOfServiceRecord.JulyPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.JulyValue / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.JulyPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.JulyValue / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.JulyPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.JulyValue / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.JulyPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.JulyValue / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.JulyPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.JulyValue / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.JulyPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.JulyValue / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.JulyPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.JulyValue / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.JulyPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.JulyValue / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the August fields.
                Case August
                    ' Worked pass: suppose the profiles active in August have lengths 1, 2, 4, 4
                    ' and 12. The rows then count 1, 1, 0, 2, 0, 1, 0 and 0, in the order of these
                    ' eight lines.
                    LessthanOneYearOfServiceRecord.AugustValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.AugustValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.AugustValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.AugustValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.AugustValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.AugustValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.AugustValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.AugustValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' Continuing that example with an August total of 5, the block runs, because
                    ' the total is not zero.
                    If TotalHeadCountRow.AugustValue <> 0 Then
                        ' With those numbers, the shares print as "20.0 %", "20.0 %", "0.0 %",
                        ' "40.0 %", "0.0 %", "20.0 %", "0.0 %" and "0.0 %", because 1/5 is 0.2 and
                        ' 2/5 is 0.4.
                        LessthanOneYearOfServiceRecord.AugustPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.AugustValue / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.AugustPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.AugustValue / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.AugustPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.AugustValue / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.AugustPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.AugustValue / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.AugustPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.AugustValue / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.AugustPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.AugustValue / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.AugustPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.AugustValue / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.AugustPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.AugustValue / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the September fields.
                Case September
                    ' The September pass uses the first of October as its boundary. A profile that
                    ' started on the 30th of September is included with a single day in the month,
                    ' because the start check only asks whether the start is before the boundary.
                    LessthanOneYearOfServiceRecord.SeptemberValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.SeptemberValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.SeptemberValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.SeptemberValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.SeptemberValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.SeptemberValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.SeptemberValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.SeptemberValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' The September Percent fields are written only inside this If, so a zero
                    ' September total leaves them holding whatever the record held before.
                    If TotalHeadCountRow.SeptemberValue <> 0 Then
                        ' Example: 11 of 40 is 0.275, which already has three decimals and prints
                        ' as "27.5 %".
                        LessthanOneYearOfServiceRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.SeptemberValue / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.SeptemberValue / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.SeptemberValue / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.SeptemberValue / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.SeptemberValue / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.SeptemberValue / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.SeptemberValue / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.SeptemberValue / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the October fields.
                Case October
                    ' A profile that both starts and ends within October, for example starting on
                    ' the 3rd and ending on the 20th, fails the end check in October and the start
                    ' check in September. It is therefore counted in no visited month at all.
                    LessthanOneYearOfServiceRecord.OctoberValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.OctoberValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.OctoberValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.OctoberValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.OctoberValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.OctoberValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.OctoberValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.OctoberValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' The October check reads TotalHeadCountRow.OctoberValue. This is the same
                    ' field name used as the divisor in the eight lines below.
                    If TotalHeadCountRow.OctoberValue <> 0 Then
                        ' Example: 3 of 8 is exactly 0.375, which prints as "37.5 %".
                        LessthanOneYearOfServiceRecord.OctoberPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.OctoberValue / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.OctoberPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.OctoberValue / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.OctoberPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.OctoberValue / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.OctoberPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.OctoberValue / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.OctoberPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.OctoberValue / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.OctoberPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.OctoberValue / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.OctoberPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.OctoberValue / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.OctoberPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.OctoberValue / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the November fields.
                Case November
                    ' Example: a profile that starts in November and has no EndWorkDate is counted
                    ' in the November and December passes only. In earlier passes its start is not
                    ' before the boundary.
                    LessthanOneYearOfServiceRecord.NovemberValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.NovemberValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.NovemberValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.NovemberValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.NovemberValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.NovemberValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.NovemberValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.NovemberValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' The November zero check is the only thing between a zero total and a
                    ' division by zero for the November shares.
                    If TotalHeadCountRow.NovemberValue <> 0 Then
                        ' Example: 1 of 6 is 0.16666…, which rounds to 0.167 and prints as "16.7
                        ' %".
                        LessthanOneYearOfServiceRecord.NovemberPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.NovemberValue / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.NovemberPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.NovemberValue / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.NovemberPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.NovemberValue / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.NovemberPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.NovemberValue / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.NovemberPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.NovemberValue / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.NovemberPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.NovemberValue / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.NovemberPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.NovemberValue / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.NovemberPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.NovemberValue / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                    End If
                ' Same band rules as January, applied to the December fields.
                Case December
                    ' The December boundary is the first of January of the following year, because
                    ' AddMonths rolls the year forward. An EndWorkDate of 31 December removes the
                    ' profile from December, while one on 1 January of the next year keeps it in.
                    LessthanOneYearOfServiceRecord.DecemberValue = EmployeesHeadCount.Where(Function(d) d <= 1).Count()
                    OneToTwoYearsOfServiceRecord.DecemberValue = EmployeesHeadCount.Where(Function(d) d > 1 AndAlso d <= 2).Count()
                    TwoToThreeYearsOfServiceRecord.DecemberValue = EmployeesHeadCount.Where(Function(d) d > 2 AndAlso d <= 3).Count()
                    ThreeToFiveYearsOfServiceRecord.DecemberValue = EmployeesHeadCount.Where(Function(d) d > 3 AndAlso d <= 5).Count()
                    FiveToTenYearsOfServiceRecord.DecemberValue = EmployeesHeadCount.Where(Function(d) d > 5 AndAlso d <= 10).Count()
                    TenToFourteenYearsOfServiceRecord.DecemberValue = EmployeesHeadCount.Where(Function(d) d > 10 AndAlso d <= 14).Count()
                    FourteenToNineteenYearsOfServiceRecord.DecemberValue = EmployeesHeadCount.Where(Function(d) d > 14 AndAlso d <= 20).Count()
                    MorethanTwintyYearsOfServiceRecord.DecemberValue = EmployeesHeadCount.Where(Function(d) d > 20).Count()
                    ' December is the last Case. A MonthNumber matching none of the twelve
                    ' constants skips all the way past this block without writing anything.
                    If TotalHeadCountRow.DecemberValue <> 0 Then
                        ' Example: 2 of 3 is 0.66666…, which rounds to 0.667 and prints as "66.7
                        ' %".
                        LessthanOneYearOfServiceRecord.DecemberPercent = String.Format("{0:P1}", Math.Round(LessthanOneYearOfServiceRecord.DecemberValue / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                        OneToTwoYearsOfServiceRecord.DecemberPercent = String.Format("{0:P1}", Math.Round(OneToTwoYearsOfServiceRecord.DecemberValue / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                        TwoToThreeYearsOfServiceRecord.DecemberPercent = String.Format("{0:P1}", Math.Round(TwoToThreeYearsOfServiceRecord.DecemberValue / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                        ThreeToFiveYearsOfServiceRecord.DecemberPercent = String.Format("{0:P1}", Math.Round(ThreeToFiveYearsOfServiceRecord.DecemberValue / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                        FiveToTenYearsOfServiceRecord.DecemberPercent = String.Format("{0:P1}", Math.Round(FiveToTenYearsOfServiceRecord.DecemberValue / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                        TenToFourteenYearsOfServiceRecord.DecemberPercent = String.Format("{0:P1}", Math.Round(TenToFourteenYearsOfServiceRecord.DecemberValue / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                        FourteenToNineteenYearsOfServiceRecord.DecemberPercent = String.Format("{0:P1}", Math.Round(FourteenToNineteenYearsOfServiceRecord.DecemberValue / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                        MorethanTwintyYearsOfServiceRecord.DecemberPercent = String.Format("{0:P1}", Math.Round(MorethanTwintyYearsOfServiceRecord.DecemberValue / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                    End If
            End Select

        Next
        ' The rows are added only after every month has been filled, so each record enters the
        ' list once with all its month columns set. They are added in ascending band order, and
        ' that is the order they take in KeyHumanResourcesStatisticsList.
        Me.KeyHumanResourcesStatisticsList.Add(LessthanOneYearOfServiceRecord)
        ' All eight rows are appended even when Monthlist selects no entries or every total is
        ' zero. In that situation each row carries only the group, key, description and caption
        ' values set before the loop.
        Me.KeyHumanResourcesStatisticsList.Add(OneToTwoYearsOfServiceRecord)
        Me.KeyHumanResourcesStatisticsList.Add(TwoToThreeYearsOfServiceRecord)
        Me.KeyHumanResourcesStatisticsList.Add(ThreeToFiveYearsOfServiceRecord)
        Me.KeyHumanResourcesStatisticsList.Add(FiveToTenYearsOfServiceRecord)
        Me.KeyHumanResourcesStatisticsList.Add(TenToFourteenYearsOfServiceRecord)
        Me.KeyHumanResourcesStatisticsList.Add(FourteenToNineteenYearsOfServiceRecord)
        ' The row with no upper bound is appended last, so in KeyHumanResourcesStatisticsList it
        ' directly follows the row keyed FourteenToNineteenYearsOfService.
        Me.KeyHumanResourcesStatisticsList.Add(MorethanTwintyYearsOfServiceRecord)
    End Sub


#End Region

#End Region

End Class
End Namespace
