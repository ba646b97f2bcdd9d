' Builds an end-of-month accrued vacation balances report for a single payroll pay month by
' overriding the hooks of BayanReportBase. The Register methods fill FilterCriteiraObj with a
' pay-month date, grouping levels, multi-selections, options, print settings and sorting.
' ValidFilters gates getDatasource, which returns the single dataset from
' GetEOMAccruedVacationBalancesDS. GetProcessMethod supplies a cross-tab processor, and the
' remaining properties pick the report template, styles and titles. Cluster, property and session
' codes and a valid pay month must be set before data is requested.
Imports Raldano.Bayan.Entities.Extensions.BayanControlsExtension
Imports Raldano.Bayan.Business.Reports.Enums

Namespace Bayan.Business.Reports

Partial Public Class EOMAccruedVacationBalancesReport
Inherits BayanReportBase

#Region "Declaration"
Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
Get
    Return FilterModeEnum.Payroll
End Get
End Property

Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

' Invalid filters throw a ReportException rather than yielding an empty result, so callers must
' set all required filters first.
If Not ValidFilters Then
    Throw New Raldano.Bayan.Entities.Extensions.ReportException()
End If

' The list shape comes from the base signature, which allows several datasets, but this report
' adds exactly one.
Dim __Result As New List(Of IEnumerable)

__Result.Add(GetEOMAccruedVacationBalancesDS())

Return __Result
End Function

Public Overrides ReadOnly Property ValidFilters() As Boolean
Get
    ' A Nothing or empty value in any of the three codes fails validation before the pay month is
    ' even checked.
    If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) Then
        Return False
    End If
    If Not CheckPayMonth(PayMonth) Then
        Return False
    End If

    Return True
End Get
End Property


#End Region

#Region "Constructor"

Public Sub New(ConnectionString As String, Source As SourceEnum)
    MyBase.New(ConnectionString, Source)
End Sub
#End Region

#Region "Loading Properties"

Public Overrides ReadOnly Property LoadMasterPage() As Boolean
Get
    Return True
End Get
End Property

Public Overrides Function LoadReport() As Byte()
    Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.EOMAccruedVacationBalancesReport)
End Function

Public Overrides ReadOnly Property LoadStyles() As Boolean
Get
    Return True
End Get
End Property

#End Region

#Region "Processing Method"
Public Overrides Function GetProcessMethod() As BaseProcessingMethod
    ' Both flags are fixed at 1 and go into the column spec as the strings "1".
    Const __NumbericFormatExp As Integer = 1
    Const __WatermarkFormatExp As Integer = 1
    Dim __CmnColsToHide As New List(Of String())
    ' Each array describes one column: its name, the numeric format flag, the watermark flag and
    ' the number format expression from Helper, in that order.
    __CmnColsToHide.Add(New String() _
                    {
                     "CloseBalance", _
                     __NumbericFormatExp.ToString(), __WatermarkFormatExp.ToString(), _
                     Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, Nothing)
                 })

    ' The processor takes the column list and True, and it matches the three admin unit levels
    ' plus employee registered in RegisterGroupingOptions.
    Return New Raldano.Bayan.Business.Reports.ThreeLevelAndEmployeeCrossTab(__CmnColsToHide, True)

End Function

#End Region

#Region "Filter Controls Registeration"

#Region "Regsitering Filter Controls"

Public Overrides Sub RegisterDateOptions()
    ' Months outside the period are accepted for the pay month selection.
    FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
End Sub

Public Overrides Sub RegisterGroupingOptions()
    ' The options are bit flags combined with Or, so the three admin unit levels and the employee
    ' level are all offered in one call.
    Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
End Sub

Public Overrides Sub RegisterMultiSelectionOptions()
    FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Raldano.Bayan.Entities.Extensions.AnonymousTypes.DropDownTreeDS)(MultiSelectionArrays.AdminUnits))
    FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Raldano.Bayan.Entities.Extensions.AnonymousTypes.DropDownTreeDS)(MultiSelectionArrays.Employees))
    FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Raldano.Bayan.Entities.EmployeeType)(MultiSelectionArrays.EmployeeTypes))
    ' Only vacation types marked Accrued for the current cluster and property are listed, so
    ' ClusterCode and PropertyCode must be set before this runs. The displayed column switches to
    ' the alternate name when DisplayAlternateNames is set, while the value is always
    ' VacationTypeCode as a String.
    FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Raldano.Bayan.Entities.VacationType)(MultiSelectionArrays.VacationTypes, Nothing,
                                                                                                        (From x In Me.ST.GetVacationTypes(ClusterCode, PropertyCode) Where x.Accrued).ToList,
                                                                                                        CStr(IIf(DisplayAlternateNames, "VacationTypeNameAlternate", "VacationTypeName")), "VacationTypeCode", GetType(String))
                                                                                                       )
End Sub

Public Overrides Sub RegisterOptions()

    Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
    Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

End Sub


Public Overrides Sub RegisterOtherOptions()
    Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
    ' The employee status option is registered after the report view option.
    AddEmployeeStatusOption()
End Sub

Public Overrides Sub RegisterPrintOptions()
    Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
End Sub

Public Overrides Sub RegisterSortGroupOptions()
    Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
End Sub

Public Overrides Sub RegisterSortingOptions()
    Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
    Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
End Sub

#End Region

#End Region

#Region "Report Text"
Public Overrides ReadOnly Property ReportMainTitle() As String
Get
    ' The title is built from the report's enum with the pay month as its detail part.
    Return CStr(GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.EOMAccruedVacationBalancesReport, MainTitleDetailPartEnum.PayMonth))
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

Public Overrides ReadOnly Property ApplyLexicon() As Boolean
Get
    Return True
End Get
End Property
#End Region
End Class

End Namespace
