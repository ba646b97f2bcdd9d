' Supplies the payslip report's vacation balances, its titles and the variables handed to the
' report engine. The vacation list is built on first access from the cluster's and property's
' monthly payroll vacations, kept only for rows in the filter view and in the considered payroll
' months, then cached in a field. RegisterVariables reads the three title properties, rejects an
' empty main title, and then adds the title, master-page, currency and name-display values to
' ReportVariables.
Imports System.Data.Entity
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Resources
Imports Stimulsoft.Report

Namespace Bayan.Business.Reports
    Partial Public Class PayslipReport
        Inherits MonthlyPayrollBase

        Public ReadOnly Property MonthlyPayRollVacationsList As List(Of Raldano.Bayan.Business.Reports.ReportViews.MonthlyPayRollVacationView)
            Get
                ' The query runs only while the cache field is Nothing; after that, every access
                ' returns the same list.
                If _MonthlyPayRollVacationDataSource Is Nothing Then
                    Dim VacationValues = FunctionsModule.GetMonthlyPayrollVacations(DataContext, ClusterCode, PropertyCode)

                    ' The join keeps a vacation row only when a filter row matches both its pay
                    ' month and employee number, so duplicate filter pairs give duplicate views.
                    ' Type names stay Nothing when there is no type code, and missing balances
                    ' become 0.
                    _MonthlyPayRollVacationDataSource = (From MonthlyVacation In VacationValues
                                                         Join Filter In FilterView On MonthlyVacation.PayMonth Equals Filter.PayMonth And
                                                                                     MonthlyVacation.EmployeeNumber Equals Filter.EmployeeNumber
                                                         Where ConsideredPayrollMonths.Contains(MonthlyVacation.PayMonth)
                                                         Select New MonthlyPayRollVacationView With
                                                               {.ClusterCode = MonthlyVacation.ClusterCode,
                                                                .PropertyCode = MonthlyVacation.PropertyCode,
                                                                .EmployeeNumber = MonthlyVacation.EmployeeNumber,
                                                                .PayMonth = MonthlyVacation.PayMonth,
                                                                .VacationTypeCode = MonthlyVacation.VacationTypeCode,
                                                                .VacationTypeName = If(MonthlyVacation.VacationTypeCode IsNot Nothing, MonthlyVacation.VacationType.VacationTypeName, Nothing),
                                                                .VacationTypeNameAlternate = If(MonthlyVacation.VacationTypeCode IsNot Nothing, MonthlyVacation.VacationType.VacationTypeNameAlternate, Nothing),
                                                                .CloseBalance = If(MonthlyVacation.CloseBalance.HasValue, MonthlyVacation.CloseBalance, 0),
                                                                .OpenBalance = If(MonthlyVacation.OpenBalance.HasValue, MonthlyVacation.OpenBalance, 0),
                                                                .Taken = If(MonthlyVacation.Taken.HasValue, MonthlyVacation.Taken, 0),
                                                                .Added = If(MonthlyVacation.Added.HasValue, MonthlyVacation.Added, 0)}).ToList
                End If
                Return _MonthlyPayRollVacationDataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' A Nothing lexicon result is formatted as an empty string, which
                ' RegisterVariables then rejects.
                Return String.Format("{0}", Me.Lexicon.GetLexiconText(Raldano.Bayan.Reports.ReportEnum.Payslip.ToString()))
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' Because this is always Nothing, RegisterVariables always moves subtitle 2 into
                ' the first subtitle slot.
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' report main title
            Dim ReportMainTitle As String = Me.ReportMainTitle()

            ' report sub title1
            Dim ReportSubTitle1 As String = Me.ReportSubTitle1()

            ' report sub title2
            Dim ReportSubTitle2 As String = Me.ReportSubTitle2()

            'Make sure that the TitleVariable has a value.
            If String.IsNullOrEmpty(ReportMainTitle) Then
                ' Thrown before anything is added, so ReportVariables is left unchanged when the
                ' title is missing.
                Throw New Exception("MissingReportTitle")
            End If

            'Set the Variables of the Report
            Me.ReportVariables.Add("MasterReportTitleVariable", ReportMainTitle)
            ' For example, with subtitle 1 Nothing and subtitle 2 holding the document status
            ' text, variable 1 gets the status and variable 2 gets Nothing. This keeps the first
            ' slot from being blank while the second has text.
            If String.IsNullOrEmpty(ReportSubTitle1) Then
                ReportSubTitle1 = ReportSubTitle2
                ReportSubTitle2 = Nothing
            End If
            Me.ReportVariables.Add("MasterReportSubTitleVariable1", ReportSubTitle1)
            Me.ReportVariables.Add("MasterReportSubTitleVariable2", ReportSubTitle2)

            ' master variables
            Dim MasterPageVariables = Helper.GetMasterPageVariables(DataContext,
                                                                    FilterCriteiraObj.CommonVeriables.ClusterCode,
                                                                    FilterCriteiraObj.CommonVeriables.PropertyCode,
                                                                    FilterCriteiraObj.CommonVeriables.UserID,
                                                                    FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)

            ' These values come from the filter criteria's common cluster, property, user and
            ' alternate-names settings, not from the report's own ClusterCode and PropertyCode.
            Me.ReportVariables.Add("ReportLogoVariable", MasterPageVariables.ReportLogoVariable)
            Me.ReportVariables.Add("CompanyNameVariable", MasterPageVariables.CompanyNameVariable)
            Me.ReportVariables.Add("UserNameVariable", MasterPageVariables.UserNameVariable)

            ' Multi Currency
            Me.ReportVariables.Add("MultiCurrency", UseMultiCurrency)

            ' The report receives the same flag that the master-page lookup used to choose its
            ' names.
            Me.ReportVariables.Add("DisplayAlternateNames", DisplayAlternateNames)
        End Sub

        ''' <summary>
        ''' Fixed at True for every payslip report, whatever the filters are.
        ''' </summary>
        Public Overrides ReadOnly Property ApplyLexicon As Boolean
            Get
                Return True
            End Get
        End Property

    End Class
End Namespace
