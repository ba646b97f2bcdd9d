' Builds the growth, transfer and new-hire rows of a human-resources statistics report, as one
' view record per statistic with a value for each of twelve months. Each Fill method reads shared
' fields and appends its finished records to KeyHumanResourcesStatisticsList, so the order of
' calls decides the order of rows. Those fields are the month list, the employee profile rows, the
' two previous-year dictionaries and the comparison row TotalHeadCountRow, and they must be
' populated before any Fill method runs. The transfer and new-hire methods share one test: a
' profile row counts when the same employee has no entry for the month before its pay month.
#Region "Imports"

Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Reports
Imports Raldano.Core

#End Region

Namespace Daltedex.Business.Reports
Partial Public Class KeyHumanResourcesStatisticsReport
    Inherits DaltedexReportBase

#Region "Total Headcount Last Year and Growth"
    ''' <summary>
    ''' Month codes matched against PayrollMonthNameView.MonthNumber and against the first two
    ''' characters of a PayMonth. A code that matches none of these twelve is skipped by every
    ''' Select Case here. None of them is assigned in this file.
    ''' </summary>
    Private January, February, March, April, May, June, July, August, September, October, November, December As String

#End Region

#Region "Fields"

    ''' <summary>
    ''' Row whose monthly values are compared against the previous-year counts when the growth
    ''' percentages are computed; it must be set before FillTotalHeadCountLastYearAndGrowth runs.
    ''' </summary>
    Private TotalHeadCountRow As ReportViews.KeyHumanResourcesStatisticsView
    ''' <summary>
    ''' Months iterated by the growth calculation; only months listed here get a value or percent.
    ''' </summary>
    Private Monthlist As List(Of PayrollMonthNameView)
    ''' <summary>
    ''' Looked up by keys of the form "MM/YYYY_EmployeeNumber"; consulted only when a pay month's
    ''' preceding month is December.
    ''' </summary>
    Private PreviousYearEmployee As Dictionary(Of String, PreviousYearEmployeeView)
    ''' <summary>
    ''' Only its keys are used: the text before the first underscore is compared with a month's
    ''' MonthNumber, so each key counts once toward that month.
    ''' </summary>
    Private PreviousYearCurrentEmployee As Dictionary(Of String, PreviousYearEmployeeView)
    ''' <summary>
    ''' Rows keyed by employee and PayMonth, where PayMonth holds the month in characters 0-1 and
    ''' the four-digit year in characters 3-6.
    ''' </summary>
    Private EmployeeProfiles As List(Of EmployeeProfileView)
    ''' <summary>
    ''' Output collection; each Fill method appends to it and never removes or reorders entries.
    ''' </summary>
    Private KeyHumanResourcesStatisticsList As List(Of ReportViews.KeyHumanResourcesStatisticsView)

#End Region

#Region "Growth, Transfers and New Hires"

    ''' <summary>
    ''' Adds one record whose monthly value is a count taken from PreviousYearCurrentEmployee and
    ''' whose monthly percent is the change from that count to TotalHeadCountRow's value for the
    ''' same month.
    ''' </summary>
    Private Sub FillTotalHeadCountLastYearAndGrowth()
        Dim KeyHumanResourcesRecord As New ReportViews.KeyHumanResourcesStatisticsView
        With KeyHumanResourcesRecord
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.HeadCountLastYear
            .SubGroupName = GetRecordName(SubGroupName.HeadCountLastYear)
            .Key = KeyName.TotalHeadCountLastYearAndGrowth
            .Decription = GetRecordName(KeyName.TotalHeadCountLastYearAndGrowth)
            .FillCaptions(MasterCurrency.CurrencyName)
        End With
        ' The always-true filter passes every month through unchanged.
        For Each item In Monthlist.Where(Function(f) True)
            Dim MonthIndex = item.MonthNumber
            ' Counts keys whose prefix before the first "_" equals this month's number; keys
            ' without an underscore compare their whole text.
            Dim CurrentMonthCount = PreviousYearCurrentEmployee.Keys.Where(Function(f) f.Split("_"c)(0) = MonthIndex).Count
            ' A MonthIndex matching none of the month fields leaves the record untouched for that
            ' month.
            Select Case MonthIndex
                Case January
                    KeyHumanResourcesRecord.JanuaryValue = CurrentMonthCount
                    ' With no base count the ratio would divide by zero, so any nonzero comparison
                    ' value is shown as 100.0% growth; when both are zero the percent is left
                    ' unset.
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.JanuaryValue <> 0 Then
                            KeyHumanResourcesRecord.JanuaryPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        ' Ratio rounded to three places, then minus one: 107 against 93 gives
                        ' 1.150537, rounded to 1.151, giving 0.151 and displayed as 15.1 %, with
                        ' the exact symbol placement following the current culture.
                        KeyHumanResourcesRecord.JanuaryPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.JanuaryValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case February
                    KeyHumanResourcesRecord.FebruaryValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.FebruaryValue <> 0 Then
                            KeyHumanResourcesRecord.FebruaryPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.FebruaryPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.FebruaryValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case March
                    KeyHumanResourcesRecord.MarchValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.MarchValue <> 0 Then
                            KeyHumanResourcesRecord.MarchPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.MarchPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.MarchValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case April
                    KeyHumanResourcesRecord.AprilValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.AprilValue <> 0 Then
                            KeyHumanResourcesRecord.AprilPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.AprilPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.AprilValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case May
                    KeyHumanResourcesRecord.MayValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.MayValue <> 0 Then
                            KeyHumanResourcesRecord.MayPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.MayPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.MayValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case June
                    KeyHumanResourcesRecord.JuneValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.JuneValue <> 0 Then
                            KeyHumanResourcesRecord.JunePercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.JunePercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.JuneValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case July
                    KeyHumanResourcesRecord.JulyValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.JulyValue <> 0 Then
                            KeyHumanResourcesRecord.JulyPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.JulyPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.JulyValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case August
                    KeyHumanResourcesRecord.AugustValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.AugustValue <> 0 Then
                            KeyHumanResourcesRecord.AugustPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.AugustPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.AugustValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case September
                    KeyHumanResourcesRecord.SeptemberValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.SeptemberValue <> 0 Then
                            KeyHumanResourcesRecord.SeptemberPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.SeptemberPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.SeptemberValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case October
                    KeyHumanResourcesRecord.OctoberValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.OctoberValue <> 0 Then
                            KeyHumanResourcesRecord.OctoberPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.OctoberPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.OctoberValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case November
                    KeyHumanResourcesRecord.NovemberValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.NovemberValue <> 0 Then
                            KeyHumanResourcesRecord.NovemberPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.NovemberPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.NovemberValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
                Case December
                    KeyHumanResourcesRecord.DecemberValue = CurrentMonthCount
                    If CurrentMonthCount = 0 Then
                        If TotalHeadCountRow.DecemberValue <> 0 Then
                            KeyHumanResourcesRecord.DecemberPercent = String.Format("{0:P1}", 1)
                        End If
                    Else
                        KeyHumanResourcesRecord.DecemberPercent = String.Format("{0:P1}", Math.Round((TotalHeadCountRow.DecemberValue) / CurrentMonthCount, 3, MidpointRounding.AwayFromZero) - 1)
                    End If
            End Select
        Next item
        ' Appended once, after all months are filled.
        KeyHumanResourcesStatisticsList.Add(KeyHumanResourcesRecord)
    End Sub

    ''' <summary>
    ''' Adds two records counting, per pay month, profile rows whose employee was absent the month
    ''' before, split between rows flagged TransferInByDate and all others.
    ''' </summary>
    Private Sub FillTotalNumberOfTransfers()
        Dim KeyHumanResourcesRecordIn As New ReportViews.KeyHumanResourcesStatisticsView
        With KeyHumanResourcesRecordIn
            .MainGroupCode = MainGroupName.PROMOTIONSANDNEWHIRES
            .MainGroupName = GetRecordName(MainGroupName.PROMOTIONSANDNEWHIRES)
            .SubGroupCode = SubGroupName.NoGroup
            .SubGroupName = GetRecordName(SubGroupName.NoGroup)
            .Key = KeyName.TotalNumberOfTransfersIn
            .Decription = GetRecordName(KeyName.TotalNumberOfTransfersIn)
            .FillCaptions(MasterCurrency.CurrencyName)
        End With

        Dim KeyHumanResourcesRecordExt As New ReportViews.KeyHumanResourcesStatisticsView

        With KeyHumanResourcesRecordExt
            .MainGroupCode = MainGroupName.PROMOTIONSANDNEWHIRES
            .MainGroupName = GetRecordName(MainGroupName.PROMOTIONSANDNEWHIRES)
            .SubGroupCode = SubGroupName.NoGroup
            .SubGroupName = GetRecordName(SubGroupName.NoGroup)
            .Key = KeyName.TotalNumberOfTransfersExternal
            .Decription = GetRecordName(KeyName.TotalNumberOfTransfersExternal)
            .FillCaptions(MasterCurrency.CurrencyName)
        End With

        For Each row In EmployeeProfiles
            Dim Temprow As ReportViews.KeyHumanResourcesStatisticsView = Nothing
            Dim IsExternal = False
            ' Builds the first day of the pay month from "MM/YYYY"; the substrings are converted
            ' to integers implicitly, so a PayMonth that is too short or not numeric throws here.
            Dim DateTO As New DateTime(row.PayMonth.Substring(3, 4), row.PayMonth.Substring(0, 2), 1)
            ' Stepping back one day gives the last day of the previous month, which crosses into
            ' the prior year when the pay month is January.
            Dim WorkDate = DateTO.AddDays(-1)
            Dim CurrentYear = WorkDate.Month.ToString.PadLeft(2, "0"c) + "/" + WorkDate.Year.ToString
            ' A January pay month looks back to December of the prior year, which is only
            ' available in PreviousYearEmployee, e.g. key "12/" plus the prior year, "_" and the
            ' employee number.
            If WorkDate.Month = RemunerationMonth.December Then
                If Not PreviousYearEmployee.ContainsKey(CurrentYear + "_" + row.EmployeeNumber) Then
                    IsExternal = True
                End If
            Else
                ' For other months the same employee must appear in EmployeeProfiles with a
                ' PayMonth that GetDate maps to exactly that previous-month end date; this scans
                ' the whole list for every row.
                Dim PreviousEmployee = EmployeeProfiles.FirstOrDefault(Function(f) f.EmployeeNumber = row.EmployeeNumber And GetDate(f.PayMonth) = WorkDate)
                If PreviousEmployee Is Nothing Then
                    IsExternal = True
                End If
            End If
            If IsExternal Then
                ' Every row judged external lands in exactly one of the two records, chosen by
                ' this flag.
                If row.TransferInByDate Then
                    Temprow = KeyHumanResourcesRecordIn
                Else
                    Temprow = KeyHumanResourcesRecordExt
                End If
                With Temprow
                    ' The count goes to the pay month itself, not to the previous month used for
                    ' the lookup.
                    Select Case row.PayMonth.Substring(0, 2)
                        Case January
                            .JanuaryValue += 1
                        Case February
                            .FebruaryValue += 1
                        Case March
                            .MarchValue += 1
                        Case April
                            .AprilValue += 1
                        Case May
                            .MayValue += 1
                        Case June
                            .JuneValue += 1
                        Case July
                            .JulyValue += 1
                        Case August
                            .AugustValue += 1
                        Case September
                            .SeptemberValue += 1
                        Case October
                            .OctoberValue += 1
                        Case November
                            .NovemberValue += 1
                        Case December
                            .DecemberValue += 1
                    End Select
                End With
            End If

        Next
        ' The transfers-in record is always added before the other record.
        KeyHumanResourcesStatisticsList.Add(KeyHumanResourcesRecordIn)
        KeyHumanResourcesStatisticsList.Add(KeyHumanResourcesRecordExt)
    End Sub

    ''' <summary>
    ''' Adds one record per entry in Grades, in index order, counting each month's profile rows of
    ''' that grade whose employee was absent the month before.
    ''' </summary>
    Private Sub FillTotalNewHireByGrade()
        For i As Integer = 0 To Grades.Count - 1
            Dim KeyHumanResourcesRecord As New ReportViews.KeyHumanResourcesStatisticsView
            ' Captured in a local so the Where lambda below compares against this iteration's
            ' grade code.
            Dim GrageCode = Grades(i).GradeCode
            With KeyHumanResourcesRecord
                .MainGroupCode = MainGroupName.PROMOTIONSANDNEWHIRES
                .MainGroupName = GetRecordName(MainGroupName.PROMOTIONSANDNEWHIRES)
                .SubGroupCode = SubGroupName.NewHireByGrade
                .SubGroupName = GetRecordName(SubGroupName.NewHireByGrade)
                ' The grade's position in Grades is used as the key, so keys follow list order
                ' rather than a KeyName value.
                .Key = i
                .Decription = Grades(i).GradeName
                .FillCaptions(MasterCurrency.CurrencyName)
                ' Zeroing first lets the += counts below start from 0 for every grade, including
                ' grades with no hires.
                FillZeros(KeyHumanResourcesRecord)
                ' Unlike FillTotalNumberOfTransfers, rows are not split on TransferInByDate, so
                ' transfers in are counted as new hires here as well.
                Dim ExternalHires = EmployeeProfiles.Where(Function(f) f.Grade = GrageCode)
                For Each row In ExternalHires
                    Dim IsExternal = False
                    ' Same previous-month test as FillTotalNumberOfTransfers: the first of the pay
                    ' month minus one day, then the December dictionary or the profile list.
                    Dim DateTO As New DateTime(row.PayMonth.Substring(3, 4), row.PayMonth.Substring(0, 2), 1)
                    Dim WorkDate = DateTO.AddDays(-1)
                    Dim CurrentYear = WorkDate.Month.ToString.PadLeft(2, "0"c) + "/" + WorkDate.Year.ToString
                    If WorkDate.Month = RemunerationMonth.December Then
                        If Not PreviousYearEmployee.ContainsKey(CurrentYear + "_" + row.EmployeeNumber) Then
                            IsExternal = True
                        End If
                    Else
                        Dim PreviousEmployee = EmployeeProfiles.FirstOrDefault(Function(f) f.EmployeeNumber = row.EmployeeNumber And GetDate(f.PayMonth) = WorkDate)
                        If PreviousEmployee Is Nothing Then
                            IsExternal = True
                        End If
                    End If
                    If IsExternal Then
                        Select Case row.PayMonth.Substring(0, 2)
                            Case January
                                .JanuaryValue += 1
                            Case February
                                .FebruaryValue += 1
                            Case March
                                .MarchValue += 1
                            Case April
                                .AprilValue += 1
                            Case May
                                .MayValue += 1
                            Case June
                                .JuneValue += 1
                            Case July
                                .JulyValue += 1
                            Case August
                                .AugustValue += 1
                            Case September
                                .SeptemberValue += 1
                            Case October
                                .OctoberValue += 1
                            Case November
                                .NovemberValue += 1
                            Case December
                                .DecemberValue += 1
                        End Select
                    End If
                Next
            End With
            ' Appended even when every month stays at zero, so each grade always gets a row.
            KeyHumanResourcesStatisticsList.Add(KeyHumanResourcesRecord)
        Next i
    End Sub

    ''' <summary>
    ''' Resets all twelve monthly values on the passed record so later increments count from zero;
    ''' the percent fields are left as they are.
    ''' </summary>
    Private Sub FillZeros(ByRef KeyHumanResourcesRecord As ReportViews.KeyHumanResourcesStatisticsView)
        With KeyHumanResourcesRecord
            .JanuaryValue = 0
            .FebruaryValue = 0
            .MarchValue = 0
            .AprilValue = 0
            .MayValue = 0
            .JuneValue = 0
            .JulyValue = 0
            .AugustValue = 0
            .SeptemberValue = 0
            .OctoberValue = 0
            .NovemberValue = 0
            .DecemberValue = 0
        End With
    End Sub

#End Region

End Class
End Namespace
