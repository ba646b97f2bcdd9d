' Builds the monthly exception report for one cluster, property and pay month. ValidFilters gates
' getDatasource, which throws a ReportException when the filters fail and otherwise returns the
' data set from GetMonthlyExceptionDS. The Register overrides fill FilterCriteiraObj with the
' date, grouping, multi-selection, sorting, print and signature choices the report offers.
' GetProcessMethod, the title properties and LoadReport supply the layout, headings and report
' definition. Two payroll lists are fetched through Helper on first read and kept in fields for
' the object's lifetime.
Imports System.Data.Entity
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports
Partial Public Class MonthlyExceptionReport
    Inherits DaltedexReportBase
#Region "Data Sources Retrieval"
    Dim _PayRollMonthDS As List(Of PayrollMonth)
    ReadOnly Property PayRollMonthList As List(Of PayrollMonth)
        Get
            ' The field is filled only while it is Nothing, so later changes to ClusterCode or
            ' PropertyCode do not refresh this cached list.
            If _PayRollMonthDS Is Nothing Then
                _PayRollMonthDS = Helper.GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode)
            End If
            Return _PayRollMonthDS
        End Get
    End Property

    Dim _MonthlyPayrollBankTransfareDS As List(Of MonthlyPayrollBankTransfer)
    ReadOnly Property MonthlyPayRollBankTransfareList As List(Of MonthlyPayrollBankTransfer)
        Get
            If _MonthlyPayrollBankTransfareDS Is Nothing Then
                ' The list is also filtered by the selected employee types, so the cache reflects
                ' the employee-type selection at the moment of first access.
                _MonthlyPayrollBankTransfareDS = Helper.GetMonthlyPayRollBankTransfareDS(DataContext, ClusterCode, PropertyCode, GetFilterEmployeeTypesView()).ToList()
            End If
            Return _MonthlyPayrollBankTransfareDS
        End Get
    End Property
#End Region

#Region " Dates"
    Public Overrides ReadOnly Property ConsideredStartDate As Date?
        Get
            ' The part after the first slash of PayMonth is read as the year, and January 1 of
            ' that year is returned, so the considered period starts at the beginning of the pay
            ' month's year. A PayMonth with no slash makes the index out of range, and a
            ' non-numeric year makes CInt fail.
            Return New Date(CInt(PayMonth.Split("/"c)(1)), 1, 1)
        End Get
    End Property
#End Region

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

        ' The filters are checked before any data is retrieved, so an incomplete filter set fails
        ' with ReportException instead of running a query.
        If ValidFilters = False Then
            Throw New Entities.Extensions.ReportException()
        End If

        ' The list holds one entry, the exception data set.
        Dim Output As New List(Of IEnumerable)

        Dim MonthlyExceptionDS = GetMonthlyExceptionDS()
        Output.Add(MonthlyExceptionDS)

        Return Output

    End Function

#Region " Report Mode"
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property
#End Region


#Region " Master Page "
    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Report Loading"

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.MonthlyExceptionReport)
    End Function


    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Each check returns False at the first missing value, and an empty string is treated
            ' the same as Nothing.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then
                Return False
            End If

            If String.IsNullOrEmpty(SessionID) Then
                Return False
            End If

            ' The pay month check runs last, after the cluster, property and session checks have
            ' passed.
            If CheckPayMonth(PayMonth) = False Then
                Return False
            End If

            Return True
        End Get
    End Property


#End Region

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub


#Region "Cell Formatting"
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim CellSizeObject As CellSize
        Dim DefualtProcessMethod As ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod

        DefualtProcessMethod = New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod()

        ' This starts from the style's default sizes and raises only the data row height to 1.6,
        ' leaving the other dimensions at their defaults.
        CellSizeObject = CellSize.GetDefualt(GetStyle)
        CellSizeObject.DataHeight = 1.6D
        DefualtProcessMethod.CellSizeObject = CellSizeObject

        Return DefualtProcessMethod

    End Function

#End Region

#Region "Filtration & Navigation "
    Overrides Sub RegisterDateOptions()
        ' Custom is the only date selection offered, and it accepts dates outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Custom, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or, so one call registers all three admin-unit levels plus
        ' employee grouping, matching the three-level grouping processing method.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub

    Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub
    Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub
    Overrides Sub RegisterOtherOptions()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)

    End Sub
    Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Overrides Sub RegisterSortingOptions()
        ' Sorting by employee number is registered before sorting by employee name.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

#End Region

#Region "Titles"

#Region "Main"
    Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title carries the pay month as its detail part.
            Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.MonthlyExceptionReport, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property
#End Region
#Region "Sub Titles"

    Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

#End Region
#End Region

#Region "Signatures"
    Public Overrides ReadOnly Property LoadSignatures() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

End Class
End Namespace
