' Builds the data for a report of employees within one cluster and property, chosen either for a
' payroll month or for an explicit from/to date range. ShowOnlyForThisMonth picks the mode, and
' ValidFilters, ReportMainTitle and the data query all branch on it, so the filters each mode
' needs must agree with what the query reads. The Register overrides declare the date, grouping,
' option, sorting and print choices offered on FilterCriteiraObj. getDatasource checks the filters
' and then calls DSForNewEmployeesRpt, which joins the employee view to currencies and to
' FiltersDs and projects each row into a NewEmployeeReportView.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities.PR
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.Reports.ExcelReports

Namespace Daltedex.Business.Reports
    Public Class NewEmployeesReport
        Inherits DaltedexReportBase


        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public ReadOnly Property ShowOnlyForThisMonth As Boolean
            Get
                ' Re-evaluated from the current filter criteria on every read, so the mode is not
                ' cached between validation, title building and data loading.
                Return GetShowOnlyForThisMonth(FilterCriteiraObj)
            End Get
        End Property

        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Rejecting invalid filters here is what lets DSForNewEmployeesRpt read
            ' FromDate.Value, ToDate.Value and PayMonth without checks of its own.
            If Not ValidFilters Then
                Throw New ReportException()
            End If
            Dim lst As New List(Of System.Collections.IEnumerable)
            Dim NewEmpolyeesReportViews = DSForNewEmployeesRpt()

            ' The returned list always holds exactly one data source: the materialized list of
            ' report rows.
            lst.Add(NewEmpolyeesReportViews.ToList())

            Return lst
        End Function

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' Both modes require cluster, property and session codes, and a UserID that
                ' differs from Nothing (its type's default). Month mode also requires
                ' CheckPayMonth to accept PayMonth, while date mode requires both FromDate and
                ' ToDate to be set.
                If ShowOnlyForThisMonth Then
                    Return Not (String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse
                                String.IsNullOrEmpty(SessionID) OrElse UserID = Nothing OrElse Not CheckPayMonth(PayMonth))
                Else
                    Return Not (String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse
                                String.IsNullOrEmpty(SessionID) OrElse UserID = Nothing OrElse FromDate Is Nothing OrElse ToDate Is Nothing)

                End If


            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub
        ''' <summary>
        ''' LoadMasterPage and LoadStyles both return True unconditionally.
        ''' </summary>
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' Loads the stored layout for ReportEnum.EmployeesMovement, the same enum value that
            ' ReportMainTitle passes when it builds the title.
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.EmployeesMovement)
        End Function
        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return New CurrencyAndThreeLevelGroupingAndEmployeeAndStartDateSortingReportProcessingMethod()
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' The three date choices are enabled and accept dates outside the period.
            ' ShowOnlyInThisMonth is registered without attributes and with True as its second
            ' argument.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromToDate, Nothing,
                                                                        New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.UptoDate, Nothing,
                                                                        New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Today, Nothing,
                                                                        New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ShowOnlyInThisMonth, True))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The grouping options are combined as bit flags with Or, so this one call registers
            ' employee grouping and all three admin-unit levels, matching the Level1 to Level3
            ' fields filled in each report row.
            Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.Employee Or
                                GroupByOptions.AdminUnitFirstLevel Or
                                GroupByOptions.AdminUnitSecondLevel Or
                                GroupByOptions.AdminUnitThirdLevel)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            RegisterDefualtOptions(FilterCriteiraObj)
            ' Added after the defaults. HideSalaries is read back in RegisterVariables.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideSalaries)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        ''' <summary>
        ''' This report registers no other options.
        ''' </summary>
        Public Overrides Sub RegisterOtherOptions()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' The sorting choices are registered in this order: start date, employee number,
            ' employee name.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.StartDate)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The title detail follows the same mode split as ValidFilters: the pay month in
                ' month mode, and the from/to dates otherwise.
                If ShowOnlyForThisMonth Then
                    Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.EmployeesMovement, MainTitleDetailPartEnum.PayMonth)
                Else
                    Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.EmployeesMovement, MainTitleDetailPartEnum.FromToDate)
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' Exposes the HideSalaries choice to the layout as a variable. This is separate from
            ' the per-row CanViewSalaries check that already sets BasicSalary to Nothing inside
            ' the query.
            ReportVariables.Add("HideSalaries", IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideSalaries))
        End Sub

        Private Function DSForNewEmployeesRpt() As List(Of NewEmployeeReportView)
            If ShowOnlyForThisMonth Then
                ' Month mode turns the pay month into a date range by loading the PayrollMonth
                ' rows for this cluster, property and pay month.
                Dim Months = GenericRepository.GetQuery(Of Raldano.Daltedex.Entities.PayrollMonth)().Where(Function(i) i.ClusterCode = ClusterCode And i.PropertyCode = PropertyCode And
                                         i.PayMonth = PayMonth).ToList()
                ' Several PayrollMonth rows can match the pay month, and the range runs from the
                ' earliest FirstDate to the latest LastDate among them.
                Dim firstdate = Months.Min(Function(i) i.FirstDate)
                Dim lastDate = Months.Max(Function(i) i.LastDate)
                ' Both branches pass True as the second argument to GetEmployeesView. Currencies
                ' are then looked up only for the employees that call returns.
                Dim WorkingEmployes = GetEmployeesView(DirectCast(Me.FilterCriteiraObj, FilterCriteira), True)
                Dim currencies = EmployeeController.GetInstance.GetEmployeesCurrencies(WorkingEmployes, ClusterCode)

                Dim criteria = CType(FilterCriteiraObj, FilterCriteira)
                ' Fetches termination records between firstdate and lastDate using the criteria's
                ' sort options. Only their employee numbers are used below, taken through each
                ' record's EmployeeSerialization.
                Dim EmployeeTerminationsList = EmployeeTerminationController.GetInstance.GetEmployeeTerminationForMonthNoFilters(ClusterCode, PropertyCode, firstdate, lastDate, True, criteria.SortOptions)
                Dim EmployeeSearializationVPS = EmployeeTerminationsList.Select(Function(t) t.EmployeeSerialization).ToList()
                Dim EmployeeNumbers = EmployeeSearializationVPS.Select(Function(t) t.EmployeeNumber).ToList()


                ' The inner joins drop any employee with no currency matching both CurrencyCode
                ' and ClusterCode, and any employee with no FiltersDs row matching cluster,
                ' property, employee type and unit. The Where clause then keeps only employees of
                ' this cluster and property whose number appears in EmployeeNumbers.
                Dim ds = (From EG In WorkingEmployes
                      Join Currency In currencies On EG.CurrencyCode Equals Currency.CurrencyCode And
                                                     EG.ClusterCode Equals Currency.ClusterCode
                      Join F In FiltersDs On EG.ClusterCode Equals F.ClusterCode And
                                             EG.PropertyCode Equals F.PropertyCode And
                                             EG.EmployeeTypeCode Equals F.EmployeeTypeCode And
                                             EG.UnitID Equals F.UnitID
                      Where EG.ClusterCode = ClusterCode And EG.PropertyCode = PropertyCode And EmployeeNumbers.Contains(EG.EmployeeNumber)
                     Select New NewEmployeeReportView() With
                     {
                         .EmployeeNumber = EG.EmployeeNumber,
                         .EmployeeName = EG.EmployeeName,
                         .StartDate = EG.StartDate,
                         .BasicSalary = If(F.CanViewSalaries, EG.CurrentBasicSalary, Nothing),
                         .DecimalFormat = "#,##0." & New String("0"c, Currency.CurrencyDecimals),
                         .OccupationCode = EG.OccupationCode,
                         .OccupationName = EG.OccupationName,
                         .UnitCode = EG.UnitCode,
                         .UnitName = EG.UnitName,
                         .RecordOrder = EG.RecordOrder,
                         .Level1UnitCode = EG.Level1UnitCode,
                         .Level1UnitName = EG.Level1UnitName,
                         .Level1RecordOrder = EG.Level1RecordOrder,
                         .Level2UnitCode = EG.Level2UnitCode,
                         .Level2UnitName = EG.Level2UnitName,
                         .Level2RecordOrder = EG.Level2RecordOrder,
                         .Level3UnitCode = EG.Level3UnitCode,
                         .Level3UnitName = EG.Level3UnitName,
                         .Level3RecordOrder = EG.Level3RecordOrder,
                         .CurrencyCode = Currency.CurrencyCode,
                         .CurrencyName = If(DisplayAlternateNames, Currency.CurrencyNameAlternate, Currency.CurrencyName)
                     }).ToList()
                Return ds
            Else

                ' ValidFilters has already required both dates in this mode, so when this is
                ' reached through getDatasource, .Value does not meet a missing date.
                Dim firstdate = FromDate.Value
                Dim lastDate = ToDate.Value
                Dim WorkingEmployes = GetEmployeesView(DirectCast(Me.FilterCriteiraObj, FilterCriteira), True)
                Dim currencies = EmployeeController.GetInstance.GetEmployeesCurrencies(WorkingEmployes, ClusterCode)
                ' Same joins and projection as month mode, but rows are kept by StartDate between
                ' firstdate and lastDate, with both ends included. DecimalFormat pads zeros to the
                ' currency's decimals: for example, CurrencyDecimals = 3 gives "#,##0.000".
                ' BasicSalary is Nothing wherever the matched FiltersDs row has CanViewSalaries
                ' set to False.
                Dim ds = (From EG In WorkingEmployes
                      Join Currency In currencies On EG.CurrencyCode Equals Currency.CurrencyCode And
                                                     EG.ClusterCode Equals Currency.ClusterCode
                      Join F In FiltersDs On EG.ClusterCode Equals F.ClusterCode And
                                             EG.PropertyCode Equals F.PropertyCode And
                                             EG.EmployeeTypeCode Equals F.EmployeeTypeCode And
                                             EG.UnitID Equals F.UnitID
                      Where EG.ClusterCode = ClusterCode And EG.PropertyCode = PropertyCode And EG.StartDate >= firstdate AndAlso EG.StartDate <= lastDate
                     Select New NewEmployeeReportView() With
                     {
                       .EmployeeNumber = EG.EmployeeNumber,
                         .EmployeeName = EG.EmployeeName,
                         .StartDate = EG.StartDate,
                         .BasicSalary = If(F.CanViewSalaries, EG.CurrentBasicSalary, Nothing),
                         .DecimalFormat = "#,##0." & New String("0"c, Currency.CurrencyDecimals),
                         .OccupationCode = EG.OccupationCode,
                         .OccupationName = EG.OccupationName,
                         .UnitCode = EG.UnitCode,
                         .UnitName = EG.UnitName,
                         .RecordOrder = EG.RecordOrder,
                         .Level1UnitCode = EG.Level1UnitCode,
                         .Level1UnitName = EG.Level1UnitName,
                         .Level1RecordOrder = EG.Level1RecordOrder,
                         .Level2UnitCode = EG.Level2UnitCode,
                         .Level2UnitName = EG.Level2UnitName,
                         .Level2RecordOrder = EG.Level2RecordOrder,
                         .Level3UnitCode = EG.Level3UnitCode,
                         .Level3UnitName = EG.Level3UnitName,
                         .Level3RecordOrder = EG.Level3RecordOrder,
                          .CurrencyCode = Currency.CurrencyCode,
                         .CurrencyName = If(DisplayAlternateNames, Currency.CurrencyNameAlternate, Currency.CurrencyName)
                     }).ToList()
                ' Both branches fill identical NewEmployeeReportView fields, so any field change
                ' must be made in both queries to keep the two modes consistent.
                Return ds

            End If
        End Function

    End Class
End Namespace
