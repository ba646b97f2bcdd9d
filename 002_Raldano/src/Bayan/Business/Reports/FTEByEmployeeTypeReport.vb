' Builds the data for a report that splits full-time-equivalent figures by employee type for one
' cluster and property over pay months. getDatasource checks the filters first, then
' GetFTEByEmployeeTypeDS joins monthly payroll rows with per-employee FTE rows from an inner
' FTEByHourReport and with employee type records. The constructor hands the inner report this
' report's FilterCriteiraObj so its FTE query runs on the same filter settings. The Register
' overrides declare what the filter screen offers, and GetProcessMethod ties named layout panels
' to three-level grouping with employee sorting.
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.HR.PayAndBenefit
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Reports
Imports Raldano.Core.Framework.Extensions

Namespace Bayan.Business.Reports

    Public Class FTEByEmployeeTypeReport
        Inherits BayanReportBase

        ''' <summary>
        ''' Inner report used only for its FTE query; it is created in the constructor with the same
        ''' connection and source as this report.
        ''' </summary>
        Private FTEByHourReport As FTEByHourReport

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Invalid filters raise ReportException before any query is built.
            If Not ValidFilters Then Throw New ReportException()
            Dim DynamicDataSources As New List(Of IEnumerable)
            ' The returned list holds a single data source: the materialized view rows.
            DynamicDataSources.Add(GetFTEByEmployeeTypeDS())
            Return DynamicDataSources
        End Function

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' Any of these fails the check: empty cluster, empty property, empty session ID,
                ' or a PayMonth that CheckPayMonth rejects.
                If String.IsNullOrEmpty(ClusterCode) OrElse _
                    String.IsNullOrEmpty(PropertyCode) OrElse _
                    (String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth)) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
            FTEByHourReport = New FTEByHourReport(ConnectionString, Source)
            ' FilterCriteiraObj is read after MyBase.New has run, and giving it to the inner
            ' report lets GetFTEByHourQry use this report's filter criteria.
            FTEByHourReport.FilterCriteiraObj = FilterCriteiraObj
        End Sub

        Public Overloads Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                ' Marks the report as driven by payroll filters.
                Return FilterModeEnum.Payroll
            End Get
        End Property
#Region "Report Data Preparation"

        Private Function GetFTEByEmployeeTypeDS() As List(Of FTEByEmployeeTypeView)
            Dim EmployeeTypePersistence = New EmployeeTypePrst(DataContext)
            ' Called with pay-month periods before the query is built, so it runs ahead of any
            ' read of the joined sources.
            CreatePayMonthList(PeriodEnum.ByPayMonth)

            ' Inner joins on cluster, property, employee number and pay month, then on employee
            ' type code, so a payroll row with no matching FTE row or employee type drops out, and
            ' several matching FTE rows give several output rows. The value is split by payment
            ' duration code: with F.FTEValue 0.5 and code "D", FTEValue is 0 and CTEValue is 0.5;
            ' with any other code, FTEValue is 0.5 and CTEValue is 0.
            Dim FTEByEmployeeTypeQry = From MP In MonthlyPayRollInThreeLevelAdminUnits _
                                       Join F In FTEByHourReport.GetFTEByHourQry _
                                       On MP.ClusterCode Equals F.ClusterCode _
                                       And MP.PropertyCode Equals F.PropertyCode _
                                       And MP.EmployeeNumber Equals F.EmployeeNumber _
                                       And MP.PayMonth Equals F.PayMonth _
                                     Join ET In EmployeeTypePersistence.GetAll On MP.ClusterCode Equals ET.ClusterCode _
                                       And MP.PropertyCode Equals ET.PropertyCode _
                                       And MP.EmployeeTypeCode Equals ET.EmployeeTypeCode _
                                     Where MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode _
                                     Select New FTEByEmployeeTypeView With _
                                            { _
                                               .ClusterCode = MP.ClusterCode, _
                                               .PropertyCode = MP.PropertyCode, _
                                               .EmployeeNumber = MP.EmployeeNumber, _
                                               .EmployeeName = MP.EmployeeName, _
                                               .UnitCode = MP.UnitCode, _
                                               .UnitName = MP.UnitName, _
                                               .RecordOrder = MP.RecordOrder, _
                                               .Level1UnitCode = MP.Level1UnitCode, _
                                               .Level1UnitName = MP.Level1UnitName, _
                                               .Level1RecordOrder = MP.Level1RecordOrder, _
                                               .Level2UnitCode = MP.Level2UnitCode, _
                                               .Level2UnitName = MP.Level2UnitName, _
                                               .Level2RecordOrder = MP.Level2RecordOrder, _
                                               .Level3UnitCode = MP.Level3UnitCode, _
                                               .Level3UnitName = MP.Level3UnitName, _
                                               .Level3RecordOrder = MP.Level3RecordOrder, _
                                               .FTEValue = If(Not ET.PaymentDurationCode = "D", F.FTEValue, 0), _
                                               .CTEValue = If(ET.PaymentDurationCode = "D", F.FTEValue, 0)
                                            }

            ' ToList runs the query once here, so later use of the result does not go back to the
            ' database.
            Return FTEByEmployeeTypeQry.ToList

        End Function

#End Region

#Region "Load Report And Styles"
        ''' <summary>
        ''' Asks the report framework to load the master page for this report.
        ''' </summary>
        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' Loads the stored report layout bytes for this report type.
            Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.FTEByEmployeeTypeReport)
        End Function

        Public Overloads Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod

            ' Maps each layout control type to the panel names it covers; only these three control
            ' types get entries.
            Dim ControlsMapping = New Dictionary(Of ReportControlType, List(Of String))
            ControlsMapping(ReportControlType.DetailedHeader) = New List(Of String)
            ControlsMapping(ReportControlType.SummarizedHeader) = New List(Of String)
            ControlsMapping(ReportControlType.DetailedData) = New List(Of String)

            ControlsMapping(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            ControlsMapping(ReportControlType.DetailedData).Add("DetailDataBandPanel")
            ControlsMapping(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")
            ' The panel names added above must match the panels in the loaded layout for the
            ' processing method to find them.
            Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(ControlsMapping)

        End Function
#Region "Filter"

        Public Overrides Sub RegisterDateOptions()
            ' Offers pay month as the only date option, enabled and accepting dates outside the
            ' period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' Flags joined with Or allow grouping by the three admin unit levels and by employee.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub


        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Filter lists may hold several employees, employee types, admin units and
            ' occupations.
            Raldano.Bayan.Business.Reports.Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or _
                                                                                         MultiSelectionArrays.EmployeeTypes Or _
                                                                                         MultiSelectionArrays.AdminUnits Or _
                                                                                         MultiSelectionArrays.Occupations)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' Registers the shared default filter options.
            Raldano.Bayan.Business.Reports.Helper.RegisterDefualtOptions(FilterCriteiraObj)
        End Sub
        Public Overrides Sub RegisterOtherOptions()
            Raldano.Bayan.Business.Reports.Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            ' Adds the report view option and then an employee status option.
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            ' Registers the shared default print options.
            Raldano.Bayan.Business.Reports.Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub
        Public Overrides Sub RegisterSortGroupOptions()
            ' Registers the shared default sort group options.
            Raldano.Bayan.Business.Reports.Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Sorting may be by employee number or employee name, registered in that order.
            Raldano.Bayan.Business.Reports.Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Raldano.Bayan.Business.Reports.Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub
#End Region

#Region "Report Titles"
        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The main title names this report and appends the pay month detail.
                Return GetReportMainTitle(ReportEnum.FTEByEmployeeTypeReport, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                ' The first subtitle shows the chosen employee types.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2() As String
            Get
                ' The second subtitle shows the document status.
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property


#End Region

    End Class

End Namespace
