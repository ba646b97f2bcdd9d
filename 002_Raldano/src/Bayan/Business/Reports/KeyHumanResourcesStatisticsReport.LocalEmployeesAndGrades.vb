' Builds the demographics rows of the key human-resources statistics report: one row counting
' local employees and one row per grade, each appended to KeyHumanResourcesStatisticsList. Both
' methods walk Monthlist up to ReportYear, write an employee count into the matching month column,
' and set that month's percentage by dividing by the same month on TotalHeadCountRow. That row is
' only read here, so its month values must be filled before either method runs. The order in which
' the caller invokes the two methods decides where their rows sit in the list.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.KeyHumanResourcesStatisticsReport
Namespace Bayan.Business.Reports
Partial Public Class KeyHumanResourcesStatisticsReport
    Inherits BayanReportBase
#Region "Full Year Value Strings"


#End Region

#Region "Helper Lists and Rows"

#End Region


#Region "Methods"

#Region "Filling Macro"

    ''' <summary>
    ''' Adds a single row whose value counts profiles with nationality group code 1, plus each
    ''' month's share of the total head count.
    ''' </summary>
    Private Sub FillNumberOfLocalEmployees()
        Dim NewRow = New KeyHumanResourcesStatisticsView()

        With NewRow
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.NoGroup
            .SubGroupName = GetRecordName(SubGroupName.NoGroup)
            ' The key is the fixed KeyName entry, unlike the grade rows, which use their position
            ' in Grades.
            .Key = KeyName.NumberOfLocalEmployees
            .Decription = GetRecordName(KeyName.NumberOfLocalEmployees)
            .FillCaptions(MasterCurrency.CurrencyName)

            ' Months from years after ReportYear are skipped. If Monthlist holds the same month
            ' number for more than one year, the later entry overwrites the column written by the
            ' earlier one.
            For Each Mon In Monthlist.Where(Function(x) x.Year <= ReportYear).ToList
                ' The filter reads only the profile's nationality group code and nothing from Mon.
                ' Each month reached therefore gets the same count over the whole EmployeeProfiles
                ' collection.
                Dim value As Integer = EmployeeProfiles.Where(Function(x) x.EmpNationalityGroupCode = 1).Count
                ' Each Case writes only its own month's value and percent. A month not present in
                ' the filtered Monthlist keeps the defaults of a new row.
                Select Case Mon.MonthNumber
                    Case January
                        .JanuaryValue = value
                        ' A zero head count for the month leaves the percent unset, so it never
                        ' divides by zero.
                        If TotalHeadCountRow.JanuaryValue <> 0 Then
                            ' The division with / yields a Double, so integer counts do not
                            ' truncate. For example, 37 local employees out of 120 gives 0.308333,
                            ' which rounds to 0.308 and P1 formats as about 30.8% (the exact text
                            ' depends on the current culture). A midpoint such as 0.3085 rounds
                            ' away from zero to 0.309.
                            .JanuaryPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case February
                        .FebruaryValue = value
                        If TotalHeadCountRow.FebruaryValue <> 0 Then
                            .FebruaryPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case March
                        .MarchValue = value
                        If TotalHeadCountRow.MarchValue <> 0 Then
                            .MarchPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case April
                        .AprilValue = value
                        If TotalHeadCountRow.AprilValue <> 0 Then
                            .AprilPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case May
                        .MayValue = value
                        If TotalHeadCountRow.MayValue <> 0 Then
                            .MayPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                        End If


                    Case June
                        .JuneValue = value
                        If TotalHeadCountRow.JuneValue <> 0 Then
                            .JunePercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case July
                        .JulyValue = value
                        If TotalHeadCountRow.JulyValue <> 0 Then
                            .JulyPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case August
                        .AugustValue = value
                        If TotalHeadCountRow.AugustValue <> 0 Then
                            .AugustPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                        End If


                    Case September
                        .SeptemberValue = value
                        If TotalHeadCountRow.SeptemberValue <> 0 Then
                            .SeptemberPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case October
                        .OctoberValue = value
                        If TotalHeadCountRow.OctoberValue <> 0 Then
                            .OctoberPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case November
                        .NovemberValue = value
                        If TotalHeadCountRow.NovemberValue <> 0 Then
                            .NovemberPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                        End If

                    Case December
                        .DecemberValue = value
                        If TotalHeadCountRow.DecemberValue <> 0 Then
                            .DecemberPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                        End If

                End Select

            Next

            ' The row is appended once, after all months are filled, so its place in the report
            ' list follows whatever rows were added earlier.
            KeyHumanResourcesStatisticsList.Add(NewRow)

        End With


    End Sub

    ''' <summary>
    ''' Adds one row per entry in Grades, in the order of that collection, counting the profiles
    ''' whose grade code matches. If Grades is empty, no rows are added.
    ''' </summary>
    Private Sub FillGradeStatistics()


        ' The index is kept rather than using For Each, because it also becomes the row key.
        For x As Integer = 0 To Grades.Count - 1

            Dim NewRow = New KeyHumanResourcesStatisticsView()
            ' The grade code is copied into a local so the lambda below compares against this
            ' grade's code on each iteration.
            Dim GradeCode = Grades(x).GradeCode

            With NewRow
                .MainGroupCode = MainGroupName.DEMOGRAPHICS
                .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
                .SubGroupCode = SubGroupName.ByGrade
                .SubGroupName = GetRecordName(SubGroupName.ByGrade)
                ' The key is the zero-based position in Grades, not the grade code. Reordering
                ' Grades changes which key each grade's row gets.
                .Key = x
                ' The grade name is shown as-is, without passing through GetRecordName as the
                ' fixed rows do.
                .Decription = Grades(x).GradeName
                .FillCaptions(MasterCurrency.CurrencyName)

                ' Uses the same year cut-off as the local-employee row, so both kinds of row cover
                ' the same months.
                For Each Mon In Monthlist.Where(Function(y) y.Year <= ReportYear).ToList
                    ' As with the local-employee count, the month does not enter the filter, so
                    ' every reached month gets the same count for this grade.
                    Dim value As Integer = EmployeeProfiles.Where(Function(p) p.EmpGradeCode = GradeCode).Count
                    Select Case Mon.MonthNumber
                        Case January
                            .JanuaryValue = value
                            ' The denominator is the total head count, not a total across grades.
                            ' The grade percentages add up to 100% only if every counted profile
                            ' has a listed grade and the totals match.
                            If TotalHeadCountRow.JanuaryValue <> 0 Then
                                ' The rounding matches the local-employee row: for example, 5 of
                                ' 40 gives 0.125, which formats as about 12.5%.
                                .JanuaryPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.JanuaryValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case February
                            .FebruaryValue = value
                            If TotalHeadCountRow.FebruaryValue <> 0 Then
                                .FebruaryPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.FebruaryValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case March
                            .MarchValue = value
                            If TotalHeadCountRow.MarchValue <> 0 Then
                                .MarchPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.MarchValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case April
                            .AprilValue = value
                            If TotalHeadCountRow.AprilValue <> 0 Then
                                .AprilPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.AprilValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case May
                            .MayValue = value
                            If TotalHeadCountRow.MayValue <> 0 Then
                                .MayPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.MayValue, 3, MidpointRounding.AwayFromZero))
                            End If


                        Case June
                            .JuneValue = value
                            If TotalHeadCountRow.JuneValue <> 0 Then
                                .JunePercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.JuneValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case July
                            .JulyValue = value
                            If TotalHeadCountRow.JulyValue <> 0 Then
                                .JulyPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.JulyValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case August
                            .AugustValue = value
                            If TotalHeadCountRow.AugustValue <> 0 Then
                                .AugustPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.AugustValue, 3, MidpointRounding.AwayFromZero))
                            End If


                        Case September
                            .SeptemberValue = value
                            If TotalHeadCountRow.SeptemberValue <> 0 Then
                                .SeptemberPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.SeptemberValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case October
                            .OctoberValue = value
                            If TotalHeadCountRow.OctoberValue <> 0 Then
                                .OctoberPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.OctoberValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case November
                            .NovemberValue = value
                            If TotalHeadCountRow.NovemberValue <> 0 Then
                                .NovemberPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.NovemberValue, 3, MidpointRounding.AwayFromZero))
                            End If

                        Case December
                            .DecemberValue = value
                            If TotalHeadCountRow.DecemberValue <> 0 Then
                                .DecemberPercent = String.Format("{0:P1}", Math.Round(value / TotalHeadCountRow.DecemberValue, 3, MidpointRounding.AwayFromZero))
                            End If

                    End Select

                Next

                ' Each grade's row is added as soon as its months are filled, so grade rows appear
                ' consecutively in the same order as Grades.
                KeyHumanResourcesStatisticsList.Add(NewRow)

            End With


        Next


    End Sub

#End Region

#End Region

End Class

End Namespace
