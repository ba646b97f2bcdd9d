' Builds the data sets and layout settings for a discrepancy report covering a range of pay months
' for one cluster and property. getDatasource checks the required filters, reads the employee-type
' selection and builds the pay month list. It then returns an optional salary distribution set
' followed by the details set and the by-month set. Payroll rows, filter views, payroll setup and
' exchange rates are fetched on first read and kept for the life of the instance. The Register
' overrides declare the filter options the report offers, and RegisterVariables passes titles,
' logo, company name and the salary distribution flag to the layout.
Imports System.Data.Entity
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.Reports.Helper
Imports Raldano.Daltedex.Business.Reports.ReportVariables
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports

    Partial Public Class DiscrepancyByMonthReport
        Inherits DaltedexReportBase

        ''' <summary>
        ''' Holds a value only after getDatasource has run, since it is filled there from the
        ''' employee-type multi-selection.
        ''' </summary>
        Private ConsiderEmployeeTypesArray As Boolean
        Public Overrides ReadOnly Property MainViews() As List(Of String)
            Get
                Return New List(Of String) From {GetType(ReportViews.DiscrepancyByMonthView).Name}
            End Get
        End Property
        Public Overrides ReadOnly Property ConsideredStartDate() As Date?
            Get
                ' Uses the second "/" segment of FromPayMonth as the year and always starts on 1
                ' January of it, so a value such as 03/2024 gives 1 Jan 2024. A value without "/"
                ' throws, and this property does not check ValidFilters first.
                Return New DateTime(FromPayMonth.Split("/")(1), 1, 1)
            End Get
        End Property
        Public Overrides ReadOnly Property ShowPayMonthsInBetween As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property
        Private _MonthlyPayRollQry As List(Of Entities.MonthlyPayroll)
        Public ReadOnly Property MonthlyPayRollList() As List(Of Entities.MonthlyPayroll)
            Get
                ' The list is cached after the first read, so later changes to the cluster,
                ' property or considered pay months are not reflected in it.
                If _MonthlyPayRollQry Is Nothing Then
                    Dim MonthlyPayRollPersist = New MonthlyPayrollPrst(DataContext)

                    _MonthlyPayRollQry = MonthlyPayRollPersist.GetAll.Where(Function(M) M.ClusterCode = ClusterCode And
                                                                                                M.PropertyCode = PropertyCode And
                                                                                                ConsideredPayrollMonths.Contains(M.PayMonth)).ToList

                End If
                Return _MonthlyPayRollQry
            End Get
        End Property
        Private _FilterView As List(Of FilterView)
        Public ReadOnly Property FilterView() As List(Of FilterView)
            Get
                If _FilterView Is Nothing Then
                    ' Cached on first read like the other lookups; later reads reuse the same
                    ' list.
                    _FilterView = GetFilterEmployeeTypesView().ToList
                End If
                Return _FilterView
            End Get
        End Property
        Private _PayRollSetupEntity As Entities.PayrollSetup
        Public ReadOnly Property PayRollSetupEntity() As Entities.PayrollSetup
            Get
                Dim PayrollSetupPersist As New PayrollSetupPrst(DataContext)
                If _PayRollSetupEntity Is Nothing Then
                    ' SingleOrDefault throws if more than one setup row matches. When none
                    ' matches, Nothing is returned and is not cached, so every read queries again.
                    _PayRollSetupEntity = PayrollSetupPersist.GetAll.SingleOrDefault(Function(PS) PS.ClusterCode = ClusterCode And PS.PropertyCode = PropertyCode)
                End If
                Return _PayRollSetupEntity
            End Get
        End Property
        Private _ExchangeRateList As List(Of ExchangeRateView)
        Public ReadOnly Property ExchangeRateList() As List(Of ExchangeRateView)
            Get
                If _ExchangeRateList Is Nothing Then
                    ' Cached per instance for the considered pay months as they stand at the first
                    ' read.
                    _ExchangeRateList = GetExchangeRates(DataContext, PR, ConsideredPayrollMonths, ClusterCode, PropertyCode)
                End If
                Return _ExchangeRateList
            End Get
        End Property

        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' All five required filters must be present before any data is built.
            If Not ValidFilters Then Throw New ReportException
            ' Read before any data set is built, so the helpers that follow see the current
            ' employee-type selection.
            ConsiderEmployeeTypesArray = Me(MultiSelectionArrays.EmployeeTypes)
            Dim results As New List(Of System.Collections.IEnumerable)()
            'Form payMonths List
            CreatePayMonthList(PeriodEnum.ByPayMonth)

            ' When this option is selected the result has three entries with salary distribution
            ' first; otherwise it has two. The report layout depends on this order.
            If IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowSalaryDistribution) Then
                Dim SalaryDistributionDS = GetSalaryDistributionDS()
                results.Add(SalaryDistributionDS)
            End If

            ' The details set is built before the by-month set and added ahead of it in the
            ' results.
            Dim DiscrencyDetailsDS = GetDiscrencyDetailsDS()

            Dim DiscrepancyByMonthDS = GetDiscrepancyByMonthDS()

            results.Add(DiscrencyDetailsDS)
            results.Add(DiscrepancyByMonthDS)
            Return results
        End Function

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' An empty string counts as missing just as Nothing does; any one missing value
                ' makes the filters invalid.
                If [String].IsNullOrEmpty(ClusterCode) OrElse [String].IsNullOrEmpty(PropertyCode) OrElse [String].IsNullOrEmpty(SessionID) OrElse [String].IsNullOrEmpty(FromPayMonth) OrElse [String].IsNullOrEmpty(ToPayMonth) Then
                    Return False
                End If

                Return True
            End Get
        End Property

        Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.DiscrepancyByMonthReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' Both date selections are enabled and may fall outside the chosen pay month period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PaymentDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ProcessingDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Employee types is the only multi-selection offered, and getDatasource reads it back
            ' through the default indexer.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' ShowSalaryDistribution controls both the extra data set in getDatasource and the
            ' layout flag in RegisterVariables.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowSalaryDistribution)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' The other check-box list is built from SignatureOptions, which fits LoadSignatures
            ' returning True.
            AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
        End Sub

        Public Overrides Sub RegisterSortingOptions()
        End Sub


        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The main title takes its detail part from the from and to pay months.
                Return GetReportMainTitle(ReportEnum.DiscrepancyByMonthReport, MainTitleDetailPartEnum.FromToPayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            Dim SubTitleVar = Me.ReportSubTitle1
            Dim subtitlevar2 = Me.ReportSubTitle2
            ' ReportSubTitle1 is always Nothing here, so the master subtitle always receives
            ' ReportSubTitle2. Only one subtitle variable is registered.
            If String.IsNullOrEmpty(SubTitleVar) Then
                SubTitleVar = subtitlevar2
                subtitlevar2 = Nothing
            End If
            Me.ReportVariables.Add("MasterReportSubTitleVar", (SubTitleVar))

            ' Cluster, property, user and the alternate-name setting are taken from the filter
            ' criteria's common variables.
            Dim MasterPageVariablesView = Helper.GetMasterPageVariables(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, FilterCriteiraObj.CommonVeriables.PropertyCode, FilterCriteiraObj.CommonVeriables.UserID, FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)

            Me.ReportVariables.Add("ReportLogoVar", MasterPageVariablesView.ReportLogoVariable)
            Me.ReportVariables.Add("CompanyNameVar", (MasterPageVariablesView.CompanyNameVariable))
            ' The layout gets the same flag that decides whether getDatasource adds the salary
            ' distribution set, so the two stay in step.
            Me.ReportVariables.Add("ShowSalaryDistribution", IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowSalaryDistribution))
        End Sub

        Public Overrides ReadOnly Property ApplyLexicon As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property LoadSignatures As Boolean
            Get
                Return True
            End Get
        End Property

    End Class

End Namespace
