Imports Raldano.Daltedex
Imports Raldano.Daltedex.Business
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.Reports.Views
Imports Raldano.Daltedex.Business.Reports.Helper
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Resources
Namespace Daltedex.Business.Reports
    Partial Public Class MonthlyIncomeTaxCalculationReport
        Inherits DaltedexReportBase
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property
        ''' <summary>
        ''' Puts the filter screen in payroll mode, the same mode MonthlyIncomeTaxReport uses.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Invalid filters stop the report before the calculation data is built.
            If Me.ValidFilters = False Then Throw New ReportException
            ' The result always holds exactly one item, the calculation dataset, so the layout
            ' receives a single data source.
            Dim ItemsSource As New List(Of System.Collections.IEnumerable)
            ItemsSource.Add(GetMonthlyIncomeTaxCalculationDS())
            Return ItemsSource
        End Function

        ''' <summary>
        ''' Returning Nothing means this report supplies no processing method.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        ''' <summary>
        ''' Loads the master page around the report, as MonthlyIncomeTaxReport does.
        ''' </summary>
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' The layout bytes come from GetReprot with the MonthlyIncomeTaxCalculation key, so this
        ''' report and MonthlyIncomeTaxReport load different layouts.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(Global.Raldano.Daltedex.Reports.ReportEnum.MonthlyIncomeTaxCalculation)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                ' Unlike MonthlyIncomeTaxReport, this report loads no styles.
                Return False
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
            ' Registers one date choice, the attendance date, enabled and allowed to lie outside
            ' the selected period; no default date is given, as the second argument is Nothing.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.AttendanceDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        ''' <summary>
        ''' Empty, so no grouping choices are registered for this report.
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The four selection kinds are combined with Or into one flag value, so this single
            ' call registers the employee, employee type, admin unit and occupation pickers.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' Only Hijri dates are registered. There is no HideZeroRecords option here.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' Registers the report-view choice typed by ReportType first, then the employee status
            ' option.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            ' Uses the shared default print options, as MonthlyIncomeTaxReport does.
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        ''' <summary>
        ''' Empty, so no sort-group choices are registered.
        ''' </summary>
        Public Overrides Sub RegisterSortGroupOptions()
        End Sub

        ''' <summary>
        ''' Empty, so no sorting choices are registered.
        ''' </summary>
        Public Overrides Sub RegisterSortingOptions()
        End Sub

        Public Overrides Sub RegisterVariables()
            ' The key here is CurrencyFormat, not LocalCurrencyFormat as in
            ' MonthlyIncomeTaxReport.
            Dim LocalCurrency = Helper.GetLocalCurrency(DataContext, ClusterCode, PropertyCode)
            ' Only this one variable is registered; when GetLocalCurrency returns Nothing the key
            ' is still added with a value of Nothing, so it is present either way.
            ReportVariables.Add("CurrencyFormat", If(LocalCurrency IsNot Nothing, LocalCurrency.CurrencyFormat, Nothing))
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The title is built from the MonthlyIncomeTaxCalculation report key plus the pay
                ' month as its detail part.
                Return GetReportMainTitle(Global.Raldano.Daltedex.Reports.ReportEnum.MonthlyIncomeTaxCalculation, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The first subtitle shows the employee-type selection; no second subtitle is
                ' overridden here.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Same rule as the list report: cluster, property, session and a valid pay month
                ' are required.
                If String.IsNullOrEmpty(ClusterCode) OrElse
                  String.IsNullOrEmpty(PropertyCode) OrElse
                  String.IsNullOrEmpty(SessionID) OrElse
                  Not CheckPayMonth(PayMonth) Then
                    ' Any one failed check is enough: for example, a set cluster and property with
                    ' an empty SessionID returns False, and getDatasource then throws
                    ' ReportException.
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property ApplyLexicon As Boolean
            Get
                ' Lexicon lookups are applied for this report.
                Return True
            End Get
        End Property

    End Class

End Namespace
