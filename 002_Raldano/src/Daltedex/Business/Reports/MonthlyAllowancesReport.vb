' Builds the monthly allowances payroll report: it registers the filter options the user can set,
' reads those choices back, and returns one list of PayrollReportView rows as the report's data.
' getDatasource checks ValidFilters first, then MonthlyPayrollAllowanceDS joins three-level
' admin-unit payroll rows with allowance detail rows and currencies. It filters the result by zero
' values and employee status, and when YTD is set it sums amounts across pay months.
' NumberOfDecimals is read once from the filter criteria and cached, and GetProcessMethod and
' RegisterVariables both build the same currency format from it.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Business.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Business.Extensions.Zip
Imports System.Collections.Generic

Namespace Daltedex.Business.Reports
    Public Class MonthlyAllowancesReport
        Inherits DaltedexReportBase

#Region "Decalaration"

#Region "Properities"

        ''' <summary>
        ''' Cache for NumberOfDecimals; Nothing means the value has not been read from the filter
        ''' criteria yet.
        ''' </summary>
        Private _NumberOfDecimals As Integer?

        Public ReadOnly Property NumberOfDecimals As Integer
            Get

                ' Only the first access reads the value. The lexicon text "NumberOfDecimals" is
                ' the same label given to the numeric box in RegisterOtherOptions. Later accesses
                ' return the cached value even if the filter criteria change.
                If Not _NumberOfDecimals.HasValue Then
                    _NumberOfDecimals = Helper.GetNumberOfDecimals(FilterCriteiraObj, Me.Lexicon.GetLexiconText("NumberOfDecimals"))
                End If

                Return _NumberOfDecimals
            End Get
        End Property

        Public Overrides ReadOnly Property GetStyle As ReportStyle
            Get
                Return ReportStyle.VerticalA4
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

#End Region

#End Region

#Region "Methods"

#Region "Override Functions"

        ''' <summary>
        ''' Each Report inherit from Daltedex Report Base should fill the attribute DataSource 
        ''' in this function before export Report
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Invalid filters raise ReportException before any data source is queried.
            If Not ValidFilters Then
                Throw New ReportException()
            End If
            ' The returned list always holds exactly one data source, the allowance rows.
            Dim ReturnedDSList As New List(Of IEnumerable)
            Dim EmpMonthlyAllowances = MonthlyPayrollAllowanceDS()
            ReturnedDSList.Add(EmpMonthlyAllowances)
            Return ReturnedDSList
        End Function

        ''' <summary>
        ''' Produces one row per matching payroll row and allowance detail row, with the currency
        ''' name resolved. When YTD is set, rows are collapsed across pay months.
        ''' </summary>
        Private Function MonthlyPayrollAllowanceDS() As List(Of PayrollReportView)

            ' Shares the report's DataContext, so currency lookups go through the same context as
            ' the payroll queries.
            Dim CurrencyPersistence As New CurrencyPrst(Me.DataContext)
            ' Called before the pay-month-based sources are read by the query below.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            Dim EmployeeStatus = Helper.GetEmployeeStatus(FilterCriteiraObj)
            Dim HideZeroColumns = Helper.GetShowHideZeroColumns(FilterCriteiraObj)
            Dim AllowanceType = Helper.GetAllowanceType(FilterCriteiraObj)
            Dim HideZeroRecords = Helper.getHideZeroRecords(FilterCriteiraObj)

            ' Hiding zero columns also forces zero-record hiding. This has to happen before the
            ' flag is passed to PayrollAllowancesDS and used in the Where clause.
            If HideZeroColumns Then
                HideZeroRecords = True
            End If

            ' These are inner joins. Payroll rows need an allowance row matching on cluster,
            ' property, employee and pay month, and a currency present in GetAll(); otherwise they
            ' drop out. With zero hiding and AllowanceType Cash, a row with TotalAllowances 0 and
            ' TotalInKindAllowances 50 is dropped. Under All, totals of 50 and -50 sum to 0 and
            ' are dropped too. Status "C" keeps Terminated = False and "T" keeps Terminated =
            ' True. A null Terminated never passes, and a status containing neither letter returns
            ' no rows.
            Dim MonthlyAllowances = (From MP In MonthlyPayRollInThreeLevelAdminUnits Join
                                   MA In PayrollAllowancesDS(AllowanceType, HideZeroColumns, HideZeroRecords, EmployeeStatus)
                                   On MP.ClusterCode Equals MA.ClusterCode And MP.PropertyCode Equals MA.PropertyCode And MP.EmployeeNumber Equals MA.EmployeeNumber And MP.PayMonth Equals MA.PayMonth
                                   Join C In CurrencyPersistence.GetAll() On MA.CurrencyCode Equals C.CurrencyCode
                                   Where (Not HideZeroRecords Or (
                                    HideZeroRecords _
                                    And (
                                    (AllowanceType = AllowanceType.All And (MP.TotalInKindAllowances + MP.TotalAllowances <> 0)) Or
                                    (AllowanceType = AllowanceType.Cash And MP.TotalAllowances <> 0) Or
                                    (AllowanceType = AllowanceType.InKind And MP.TotalInKindAllowances <> 0)
                                    ))) AndAlso
                                    ((EmployeeStatus.Contains("C") AndAlso (MP.Terminated.HasValue AndAlso Not MP.Terminated)) OrElse
                                     (EmployeeStatus.Contains("T") AndAlso (MP.Terminated.HasValue AndAlso MP.Terminated)))
                                   Select New PayrollReportView() With
                                      {
                                       .ClusterCode = MP.ClusterCode,
                                       .PropertyCode = MP.PropertyCode,
                                       .EmployeeNumber = MP.EmployeeNumber,
                                       .EmployeeName = MP.EmployeeName,
                                       .UnitCode = MP.UnitCode,
                                       .UnitName = MP.UnitName,
                                       .RecordOrder = MP.RecordOrder,
                                       .Level1UnitCode = MP.Level1UnitCode,
                                       .Level1UnitName = MP.Level1UnitName,
                                       .Level1RecordOrder = MP.Level1RecordOrder,
                                       .Level2UnitCode = MP.Level2UnitCode,
                                       .Level2UnitName = MP.Level2UnitName,
                                       .Level2RecordOrder = MP.Level2RecordOrder,
                                       .Level3UnitCode = MP.Level3UnitCode,
                                       .Level3UnitName = MP.Level3UnitName,
                                       .Level3RecordOrder = MP.Level3RecordOrder,
                                       .DetailCode = MA.DetailCode,
                                       .DetailName = MA.DetailName,
                                       .Amount = MA.Amount,
                                       .CurrencyCode = C.CurrencyCode,
                                       .CurrencyName = If(DisplayAlternateNames, C.CurrencyNameAlternate, C.CurrencyName)
                                      }).ToList()

            ' The group key has no PayMonth, so an employee's rows for the same detail and
            ' currency are summed across months. For example, 500 in each of three months gives
            ' one row of 1500. The key also includes names and unit fields, so a name or unit
            ' change between months yields separate rows. PayMonth is left unset on the grouped
            ' rows.
            If YTD Then
                Dim MonthlyAllowancesYtd = (From A In MonthlyAllowances Group A By A.ClusterCode, A.PropertyCode, A.EmployeeNumber, A.EmployeeName,
                                    A.UnitCode, A.UnitName, A.RecordOrder,
                                    A.Level1UnitCode, A.Level1UnitName, A.Level1RecordOrder,
                                    A.Level2UnitCode, A.Level2UnitName, A.Level2RecordOrder,
                                    A.Level3UnitCode, A.Level3UnitName, A.Level3RecordOrder,
                                    A.DetailCode, A.DetailName,
                                    A.CurrencyCode, A.CurrencyName Into Group
                                    Select New PayrollReportView With
                                        {
                                            .ClusterCode = ClusterCode,
                                            .PropertyCode = PropertyCode,
                                            .EmployeeNumber = EmployeeNumber,
                                            .EmployeeName = EmployeeName,
                                            .UnitCode = UnitCode,
                                            .UnitName = UnitName,
                                            .RecordOrder = RecordOrder,
                                            .Level1UnitCode = Level1UnitCode,
                                            .Level1UnitName = Level1UnitName,
                                            .Level1RecordOrder = Level1RecordOrder,
                                            .Level2UnitCode = Level2UnitCode,
                                            .Level2UnitName = Level2UnitName,
                                            .Level2RecordOrder = Level2RecordOrder,
                                            .Level3UnitCode = Level3UnitCode,
                                            .Level3UnitName = Level3UnitName,
                                            .Level3RecordOrder = Level3RecordOrder,
                                            .CurrencyCode = CurrencyCode,
                                            .CurrencyName = CurrencyName,
                                            .Amount = Group.Sum(Function(x) x.Amount),
                                            .DetailCode = DetailCode,
                                            .DetailName = DetailName
                                        }).ToList()
                Return MonthlyAllowancesYtd
            Else
                ' Without YTD, each row stays per pay month.
                Return MonthlyAllowances
            End If
        End Function

        ''' <summary>
        ''' The checks run in order, and the first failing one returns False. Cluster and property
        ''' codes, a session id, and a pay month accepted by CheckPayMonth are all required.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then
                    Return False
                End If
                If String.IsNullOrEmpty(SessionID) Then
                    Return False
                End If
                If Not CheckPayMonth(PayMonth) Then
                    Return False
                End If

                Return True
            End Get
        End Property

        ''' <summary>
        ''' Passes the connection string and source straight to the base report.
        ''' </summary>
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Loads the definition for this report through the base GetReprot helper.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return GetReprot(ReportEnum.MonthlyAllowancesReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Used to process data after retrieve it, if the Report contains some Grand Total or Removing Entire 
        ''' Zero Column after get the data you should override this function and return an object inherite 
        ''' from BaseProcessingMethod Depend on the type of removing or total
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' One grand-total entry for the Amount column. It carries the currency format built
            ' from NumberOfDecimals, so totals use the same decimals as the detail rows.
            Dim GrandTotal As New List(Of String())
            Dim FormatExpresion As String = Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, Me.NumberOfDecimals.ToString)
            GrandTotal.Add(New String() {"Amount", 1.ToString, 1.ToString, FormatExpresion})
            ' The processing method gets the totals list, the flag True, the same format
            ' expression, and this report's identifier.
            Return New HideZerosProcessingMethod(GrandTotal, True, FormatExpresion, ReportEnum.MonthlyAllowancesReport)
        End Function

        ''' <summary>
        ''' Control the date selector Options assigned to report
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterDateOptions()
            ' Only the pay month selector is registered. It is enabled and accepts dates outside
            ' the period.
            FilterCriteiraObj.DateSelectionList _
                    .Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing,
                                                                   New ReportAttributes() _
                                                                   With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()

            ' The options are combined as flags with Or. Each grouping level matches the Level1 to
            ' Level3 unit fields and employee fields filled in PayrollReportView.
            RegisterGroupOptions(FilterCriteiraObj,
                                 GroupByOptions.AdminUnitFirstLevel Or
                                 GroupByOptions.AdminUnitSecondLevel Or
                                 GroupByOptions.AdminUnitThirdLevel Or
                                 GroupByOptions.Employee)
        End Sub
        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Users can narrow the report by employee types and admin units, combined as flags.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj,
                                                 MultiSelectionArrays.EmployeeTypes Or
                                                 MultiSelectionArrays.AdminUnits)
        End Sub

        ''' <summary>
        ''' These options include the YTD and zero-hiding switches that MonthlyPayrollAllowanceDS
        ''' reads back through the helpers.
        ''' </summary>
        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.YTD)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroRecords)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroColumns)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            ' Adds the employee status choice that Helper.GetEmployeeStatus later reads for the
            ' "C" and "T" filtering.
            AddEmployeeStatusOption()
            ' The allowance type radio list supplies the All, Cash or InKind value used in the
            ' zero-record filter.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of AllowanceType)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)
            ' The decimals box defaults to the master currency's decimals and only accepts
            ' integers. Its label matches the key NumberOfDecimals uses to read it back.
            FilterCriteiraObj.OtherOptionsSelectionList.Add(
                 New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.OtherNumericBox,
                                                         MasterCurrency.CurrencyDecimals,
                                                         New ReportAttributes() _
                                                         With {.Enable = True, .SpinNumberType = SpinNumberType.Integer},
                                                         Lexicon.GetLexiconText("NumberOfDecimals")))
            Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Sorting is offered by employee number and by employee name.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub
        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The main title includes the selected pay month as its detail part.
                Return GetReportMainTitle(ReportEnum.MonthlyAllowancesReport, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The first subtitle describes the selected employee types.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                ' The second subtitle describes document and employee status.
                Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' FormatVariable uses the same expression as GetProcessMethod, so the report layout
            ' and the grand totals format amounts alike.
            ReportVariables.Add("FormatVariable", Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, Me.NumberOfDecimals.ToString))
        End Sub

        ''' <summary>
        ''' Signature sections are loaded, matching the SignatureOptions checkbox list registered in
        ''' RegisterOtherOptions.
        ''' </summary>
        Public Overrides ReadOnly Property LoadSignatures() As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

#End Region

    End Class
End Namespace
