' Defines the FTE-by-grade payroll report for the shared report base. It declares which filters,
' groupings, sorts and options the filter screen offers, checks that the required filters are
' filled, and then returns one dataset along with a crosstab processing method. getDatasource will
' not run until ValidFilters passes, so the cluster, property, session and pay month must already
' be set. The titles are built from the chosen pay month, the employee types and the document
' status.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.HR
Namespace Bayan.Business.Reports
Partial Public Class FTEByGradeReport
    Inherits Raldano.Bayan.Business.Reports.BayanReportBase


    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Throwing before any data is built means no dataset is fetched while a required filter is
        ' missing or the pay month is invalid.
        If Not ValidFilters Then Throw New ReportException

        Dim DSReturn As New System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' The returned list always holds exactly one entry, the result of GetFTEByGradeDS.
        DSReturn.Add(GetFTEByGradeDS)
        Return DSReturn
    End Function

    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' OrElse short-circuits, so CheckPayMonth runs only after all three codes are
            ' non-empty. An empty or Nothing code fails validation at once.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse (String.IsNullOrEmpty(SessionID)) OrElse (Not CheckPayMonth(PayMonth)) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.FTEByGradeReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim MethodParameters As List(Of String())
        Dim DefaultNumberFormat As String = GetStringFormatExpression(StringFormatEnum.DateFormat, Nothing)
        MethodParameters = New List(Of String())
        ' Each parameter row is a String array. This single row names the Amount column, two
        ' values of 1, and the number format expression.
        MethodParameters.Add(New String() {"Amount", 1.ToString, 1.ToString, GetStringFormatExpression(StringFormatEnum.NumberFormat, Nothing)})
        ' The three-level-and-employee crosstab lines up with the three admin-unit levels and the
        ' employee grouping registered in RegisterGroupingOptions.
        Return New ThreeLevelAndEmployeeCrossTab(MethodParameters, True)
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' PayMonth is the only date selection offered. It is enabled and may fall outside the
        ' period, and ValidFilters later checks it with CheckPayMonth.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The four grouping flags are combined with Or into a single bit mask.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The multi-selection lists offered are combined into one flag value: employees, employee
        ' types, admin units and occupations.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
    End Sub

    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        ' VacationsOption supplies the choices for the generic radio-button list.
        AddOtherOptionsToFilterCriteiraObj(Of VacationsOption)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)
        AddEmployeeStatusOption()
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Sorting choices are registered in this order: employee number first, then employee name.
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The main title's detail part is taken from the selected pay month.
            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.FTEByGradeReport, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

End Class
End Namespace
