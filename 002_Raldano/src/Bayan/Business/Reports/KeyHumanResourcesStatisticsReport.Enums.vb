' Enumerations that the key human resources statistics report uses to identify each statistic, the
' main section it falls under and the breakdown inside that section. All three enums start at 1,
' so the default enum value 0 matches no named member.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Resources
Imports Raldano.Core
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.SqlClient
Imports System.Data.Entity
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
''' <summary>
''' Represents a report measuring key human resources statistics over the period and cumulative, and across prior time periods
''' </summary>
Partial Public Class KeyHumanResourcesStatisticsReport
    Inherits BayanReportBase
    ''' <summary>
    ''' Members take consecutive values from 1 unless one is set explicitly. The blank lines only
    ''' separate topic blocks and do not reset the numbering, so TotalHeadCountLastYearAndGrowth is
    ''' 12 and TransfersOut is 21.
    ''' </summary>
    Public Enum KeyName
        TotalHeadCount = 1
        NumberOfNationalities
        NumberOfLocalEmployees
        LessthanOneYearOfService
        OneToTwoYearsOfService
        TwoToThreeYearsOfService
        ThreeToFiveYearsOfService
        FiveToTenYearsOfService
        TenToFourteenYearsOfService
        FourteenToNineteenYearsOfService
        MorethanTwintyYearsOfService
        TotalHeadCountLastYearAndGrowth

        TotalNumberOfTransfersIn
        TotalNumberOfPromotions
        TotalNumberOfTransfersExternal
        TotalLeaversNotIncludeTransfers
        VoluntaryLeaversDuringProbationPeriod
        NumberOfTerminations
        TerminationsDuringProbationPeriod
        NumberOfAbsconders
        TransfersOut

        ''' <summary>
        ''' This member is set explicitly to 23, so no member has the value 22. The members after it
        ''' continue from 24, which gives TotalNumberOfPaidSickDays the value 46.
        ''' </summary>
        MostFrequentReasonForLeaving = 23
        DepartmentWithHighestTurnOver
        MonthlyLabourTurnover
        CumulativeYearToDate
        ProjectedAnnualTurnover
        MonthlyLabourTurnoverLastYear

        TotalSalesRevenue
        TotalSalesLastYear
        SalesGrowthOverLastYear
        SalesPerColleague
        EBITDA
        EBITDALastYear
        EBITDAGrowthOverLastYear
        EBITDAPerColleague
        TotalPayrollExclRelated
        TotalRelated
        PayrollPerColleague
        RelatedPerColleague
        TotalHRExpenses
        TotalTrainingExpenses

        TotalNumberOfColleaguesEarningOvertime
        TotalOvertimeHours
        TotalCostOfOvertime

        TotalNumberOfPaidSickDays
    End Enum
    ''' <summary>
    ''' Sections are numbered 1 for DEMOGRAPHICS through 7 for SICKDAYS, in declaration order.
    ''' </summary>
    Public Enum MainGroupName
        DEMOGRAPHICS = 1
        PROMOTIONSANDNEWHIRES
        TURNOVER
        FINANCIALIMPLICATIONS
        FINANCIALRATIOS
        OVERTIMEEXPENSES
        SICKDAYS
    End Enum
    ''' <summary>
    ''' Values run from NoGroup = 1 up to HeadCountLastYear = 6.
    ''' </summary>
    Public Enum SubGroupName
        NoGroup = 1
        ByGrade
        NewHireByGrade
        ByGender
        ByService
        HeadCountLastYear
    End Enum
End Class
End Namespace
