' Defines the FTE-by-hour payroll report. The overrides register the filter, sort, grouping, print
' and other options the report offers, pick its layout and its header and data panels, and build
' its data. getDatasource throws unless ValidFilters holds, then returns a one-entry list built by
' GetFTEByHourDS. That list joins the base class's three-level admin-unit payroll rows with the
' FTE query and the employee types, keeping only the current cluster and property, so each row
' carries both the unit hierarchy and the FTE figures.
Imports Model = Raldano.Bayan.Business.Reports.ReportViews
Namespace Bayan.Business.Reports
Partial Public Class FTEByHourReport
    Inherits BayanReportBase
    Public Overrides Function LoadReport() As Byte()

        ' Returns the stored layout for the FTEByHour entry as raw bytes.
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.FTEByHour)

    End Function
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        ' Maps each control type to the names of the layout panels it covers, and the processing
        ' method is built from this map. Only three control types get an entry, each holding one
        ' panel name.
        Dim K As New Dictionary(Of ReportControlType, List(Of String))

        K(ReportControlType.DetailedHeader) = New List(Of String)
        K(ReportControlType.SummarizedHeader) = New List(Of String)

        K(ReportControlType.DetailedData) = New List(Of String)

        K(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
        K(ReportControlType.DetailedData).Add("DetailDataBandPanel")
        K(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")

        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(K)
    End Function

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get

            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.FTEByHour, MainTitleDetailPartEnum.PayMonth)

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

    Public Overrides Sub RegisterDateOptions()
        ' A single pay month option that also accepts months outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))

    End Sub

    Public Overrides Sub RegisterSortingOptions()

        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()

        ' The flags are combined with Or, so one call registers all four multi-selection lists.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.Employees Or MultiSelectionArrays.Occupations)

    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' Offers the three admin-unit levels plus the employee as grouping choices, in line with
        ' the three-level grouping method returned above.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)

    End Sub

    Public Overrides Sub RegisterPrintOptions()

        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)

    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterOptions()

        Helper.RegisterDefualtOptions(FilterCriteiraObj)

    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub RegisterOtherOptions()

        ' Adds a ReportView option whose choices come from ReportType, then the employee status
        ' option.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)

        AddEmployeeStatusOption()

    End Sub

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Private Function GetFTEByHourDS() As List(Of Model.FTEByHourView)

        Dim PRT As New Persistence.DBContext.EmployeeTypePrst(Me.DataContext)

        ' Builds the pay-month list for the by-pay-month period before the query below is run.
        CreatePayMonthList(PeriodEnum.ByPayMonth)

        ' Inner joins drop a payroll row unless the FTE query has a row with the same cluster,
        ' property, employee number and pay month, and an employee type matches on cluster,
        ' property and type code. Each row gets HeadCount 1, so summing HeadCount over a group
        ' counts its joined rows. ToList runs the query here.
        Dim R = (From MP In MonthlyPayRollInThreeLevelAdminUnits
                 Join F In GetFTEByHourQry() On F.ClusterCode Equals MP.ClusterCode And F.PropertyCode Equals MP.PropertyCode And F.EmployeeNumber Equals MP.EmployeeNumber And F.PayMonth Equals MP.PayMonth
                 Join ET In PRT.GetAll() On ET.ClusterCode Equals MP.ClusterCode And ET.PropertyCode Equals MP.PropertyCode And ET.EmployeeTypeCode Equals MP.EmployeeTypeCode
                 Where MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode
                 Select New Model.FTEByHourView With {.ClusterCode = MP.ClusterCode, .PropertyCode = MP.PropertyCode, .EmployeeNumber = MP.EmployeeNumber, .EmployeeName = MP.EmployeeName, .UnitCode = MP.UnitCode, .UnitName = MP.UnitName, .RecordOrder = MP.RecordOrder, .Level1UnitCode = MP.Level1UnitCode, .Level1UnitName = MP.Level1UnitName, .Level1RecordOrder = MP.Level1RecordOrder, .Level2UnitCode = MP.Level2UnitCode, .Level2UnitName = MP.Level2UnitName, .Level2RecordOrder = MP.Level2RecordOrder, .Level3UnitCode = MP.Level3UnitCode, .Level3UnitName = MP.Level3UnitName, .Level3RecordOrder = MP.Level3RecordOrder, .FTEValue = F.FTEValue, .PresentDays = F.PresentDays, .ApprovedHours = F.ApprovedHours, .HeadCount = 1}).ToList

        Return R
    End Function

    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)

        ' Throws ReportException before any query runs when the filters are incomplete.
        If Not ValidFilters Then Throw New Entities.Extensions.ReportException

        Dim K As New List(Of System.Collections.IEnumerable)

        ' The report has one data source, so the list holds just this entry.
        K.Add(GetFTEByHourDS())

        Return K
    End Function
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Valid only when cluster code, property code and session ID are all non-empty and
            ' CheckPayMonth accepts PayMonth. For example, an empty SessionID yields False and
            ' CheckPayMonth is never called.
            Return If(String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode), False, If(String.IsNullOrEmpty(SessionID), False, If(CheckPayMonth(PayMonth), True, False)))
        End Get
    End Property
End Class
End Namespace
