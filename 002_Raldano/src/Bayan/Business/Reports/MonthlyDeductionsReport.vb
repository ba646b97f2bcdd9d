' Builds the monthly payroll deductions report: a matrix of deduction amounts per employee, detail
' code and currency, carrying three levels of admin units for grouping. getDatasource checks
' ValidFilters and then calls MonthlyPayrollDeductionsDS. That method joins the monthly payroll
' rows with the deduction rows and the currency table. When YTD is set, it collapses the pay
' months into one summed row per employee and detail. The Register methods fill FilterCriteiraObj
' with the options that the data and format code read back, such as the zero-handling flags,
' employee status and the number of decimals, and GetProcessMethod uses that decimal count to
' format the Amount column.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Resources
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.Extensions
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.Reports

    Public Class MonthlyDeductionsReport
        Inherits BayanReportBase

        ''' <summary>
        ''' Cache for NumberOfDecimals; it stays Nothing until the property is first read.
        ''' </summary>
        Dim _NumberOfDecimals As Integer?
        Public ReadOnly Property NumberOfDecimals As Integer
            Get


                ' The value is computed from FilterCriteiraObj only on the first read. Later reads
                ' return the cached value even if the filter criteria change afterwards, so the
                ' filters must be settled before anything reads this property.
                If Not _NumberOfDecimals.HasValue Then
                    _NumberOfDecimals = GetNumberOfDecimals(FilterCriteiraObj, Lexicon.GetLexiconText(GeneralResources.NumberOfDecimals))
                End If
                Return _NumberOfDecimals

            End Get
        End Property

        Public Overrides ReadOnly Property GetStyle As Raldano.Bayan.Reports.ReportStyle
            Get
                Return ReportStyle.MatrixStyle
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Invalid filters raise ReportException rather than yielding an empty data source.
            If Not ValidFilters Then
                Throw New ReportException()
            End If
            ' The report receives a list holding a single data set, the deductions projection.
            Dim datasource As New Generic.List(Of IEnumerable)
            datasource.Add(MonthlyPayrollDeductionsDS())
            Return datasource

        End Function

        Private Function MonthlyPayrollDeductionsDS() As System.Collections.Generic.List(Of PayrollReportView)

            ' The currency persistence shares this report's DataContext and supplies the currency
            ' rows joined below.
            Dim CurrencyPrst As New Persistence.DBContext.CurrencyPrst(Me.DataContext)

            ' Employee status and the two zero-handling flags come from the filter criteria and
            ' are passed to PayrollDedutionsDS.
            Dim EmployeesStatus = GetEmployeeStatus(FilterCriteiraObj)
            Dim IncludeZeroColumns = GetShowHideZeroColumns(FilterCriteiraObj)
            Dim IncludeZeroRecords = getHideZeroRecords(FilterCriteiraObj)
            ' When IncludeZeroColumns is True, IncludeZeroRecords is forced to True whatever its
            ' own filter value. The pair therefore never reaches PayrollDedutionsDS as True for
            ' columns and False for records.
            If IncludeZeroColumns Then
                IncludeZeroRecords = True

            End If

            ' The pay month list is built by pay month before the query reads
            ' MonthlyPayRollInThreeLevelAdminUnits.
            Me.CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' Both joins are inner joins. A deduction row survives only if a payroll row matches
            ' it on cluster, property, employee and pay month, and a currency matches its currency
            ' code in the same cluster; unmatched rows drop out without error. Unit and level
            ' fields come from the payroll row, and detail and amount come from the deduction row.
            ' The currency name switches to the alternate name when DisplayAlternateNames is set,
            ' and ToList runs the query at once.
            Dim SelectedProjection = (From MP In Me.MonthlyPayRollInThreeLevelAdminUnits
                                      Join MA In Me.PayrollDedutionsDS(IncludeZeroColumns, IncludeZeroRecords, EmployeesStatus)
                                      On MP.ClusterCode Equals MA.ClusterCode And
                                         MP.PropertyCode Equals MA.PropertyCode And
                                         MP.EmployeeNumber Equals MA.EmployeeNumber And
                                         MP.PayMonth Equals MA.PayMonth
                                      Join C In CurrencyPrst.GetAll()
                                      On MA.CurrencyCode Equals C.CurrencyCode And
                                         MA.ClusterCode Equals C.ClusterCode
                                      Select New PayrollReportView With
                                      {
                                      .ClusterCode = MP.ClusterCode,
                                      .PropertyCode = MP.PropertyCode,
                                      .EmployeeNumber = MP.EmployeeNumber,
                                      .EmployeeName = MP.EmployeeName,
                                      .PayMonth = MP.PayMonth,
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
                                      }).ToList

            ' In YTD mode the rows are grouped on every field except PayMonth and Amount, and the
            ' amounts are summed. For example, detail D for one employee with 100 in one month and
            ' 50 in the next becomes a single row of 150. The grouped rows leave PayMonth unset.
            If YTD Then

                Dim GroupedProjection = (From MD In SelectedProjection
                            Group MD By MD.ClusterCode, MD.PropertyCode, MD.EmployeeNumber, MD.EmployeeName, MD.UnitCode, MD.UnitName, MD.RecordOrder,
                                                 MD.Level1UnitCode, MD.Level1UnitName,
                                                 MD.Level1RecordOrder,
                                                 MD.Level2UnitCode, MD.Level2UnitName,
                                                 MD.Level2RecordOrder,
                                                 MD.Level3UnitCode, MD.Level3UnitName,
                                                 MD.Level3RecordOrder, MD.DetailCode, MD.DetailName, MD.CurrencyCode, MD.CurrencyName Into Group
                            Select New PayrollReportView With {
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
                            .DetailCode = DetailCode,
                            .DetailName = DetailName,
                            .CurrencyCode = CurrencyCode,
                            .CurrencyName = CurrencyName,
                            .Amount = Group.Sum(Function(x) x.Amount)
                            }).ToList

                Return GroupedProjection
            Else
                Return SelectedProjection
            End If

        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' All four conditions must hold: cluster, property and session are non-empty, and
                ' CheckPayMonth accepts PayMonth. getDatasource throws when this returns False.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) _
          OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#Region "Load Report or Style or Master"

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return GetReprot(ReportEnum.MonthlyDeductionsReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

#Region "GetProcessMethod"

        ''' <summary>
        ''' Builds one criteria entry for the Amount column, whose last element is the currency
        ''' format string. That same format string is also handed to HideZerosProcessingMethod
        ''' together with this report's enum value.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim RecCriteiraList As List(Of String())
            RecCriteiraList = New List(Of String())
            ' Reading NumberOfDecimals here triggers its one-time computation from the filter
            ' criteria, so the decimals chosen by the user drive the Amount format.
            Dim NumberofDecimalsString = GetStringFormatExpression(StringFormatEnum.CurrenyFormat, NumberOfDecimals.ToString)
            RecCriteiraList.Add(New String() {"Amount", 1.ToString(), 1.ToString(), NumberofDecimalsString})

            Return New HideZerosProcessingMethod(RecCriteiraList, True, NumberofDecimalsString, ReportEnum.MonthlyDeductionsReport)
        End Function

#End Region

#Region "Register Options"

#Region "Date Option"
        ''' <summary>
        ''' Only the pay month date selection is registered; the data is chosen by PayMonth, not by a
        ''' date range.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
            FilterCriteiraObj.DateSelectionList.Add(
            New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

#End Region

#Region "Grouping Option"
        Public Overrides Sub RegisterGroupingOptions()
            ' The grouping levels offered match the Level1 to Level3 unit fields and employee
            ' fields filled in by the projection, combined as flags.
            Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or
                                     GroupByOptions.AdminUnitSecondLevel Or
                                     GroupByOptions.AdminUnitThirdLevel Or
                                     GroupByOptions.Employee)
        End Sub
#End Region

#Region "MultiselectionOptions"


        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The employee-type and admin-unit multi-selections are combined as flags into a
            ' single registration.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)

        End Sub

#End Region

#Region "General Options"
        Public Overrides Sub RegisterOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.YTD)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroRecords)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroColumns)

        End Sub
#End Region

#Region "Other Options"
        Public Overrides Sub RegisterOtherOptions()
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            AddEmployeeStatusOption()
            ' The decimals option defaults to the master currency's decimal count and accepts
            ' integers only through a spinner. NumberOfDecimals later derives its value from these
            ' filter criteria.
            FilterCriteiraObj.OtherOptionsSelectionList.Add(
            New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.NumberOfDecimals, MasterCurrency.CurrencyDecimals, New ReportAttributes() With {.Enable = True, .SpinNumberType = SpinNumberType.Integer}, Lexicon.GetLexiconText("NumberOfDecimals")))

            AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
        End Sub

#End Region

#Region "Print Options"

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

#End Region

#Region "SortingOrderGroupingOptions"

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

#End Region

#Region "Sort Options"
        Public Overrides Sub RegisterSortingOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

#End Region

#End Region

#Region "ReportTitleInformation"

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The main title carries the pay month detail. The subtitles show the employee
                ' types and the document and employee status.
                Return MyBase.GetReportMainTitle(ReportEnum.MonthlyDeductionsReport, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return MyBase.GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return MyBase.GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
            End Get
        End Property
#End Region

#Region "Sign"
        Public Overrides ReadOnly Property LoadSignatures As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

    End Class

End Namespace
