' Builds the employee vacation entitlements report by filling the hooks of BayanReportBase. The
' Register methods declare the filters, groupings, sorting and print options that
' FilterCriteiraObj offers. getDatasource builds the data only after ValidFilters finds a cluster,
' property and session, and returns that single entitlement dataset in the list the base class
' expects. GetProcessMethod lays the rows out as a cross tab over three administrative unit levels
' and the employee. LoadReport supplies the stored layout for this report.
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports

    Partial Public Class EmployeeVacationEntitlementsReport
        Inherits BayanReportBase
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' A missing key filter throws ReportException instead of returning an empty list, so
            ' the dataset is built only when all three values are present.
            If ValidFilters = False Then Throw New ReportException
            Dim R As New List(Of IEnumerable)

            Dim EVEDS = GetEmployeeVacationEntitlementsDS()


            ' The returned list always holds exactly this one dataset.
            R.Add(EVEDS)


            Return R
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' OrElse stops at the first null or empty value, and all three must contain text
                ' for the filters to count as valid.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse _
                    String.IsNullOrEmpty(SessionID) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub


        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.EmployeeVacationEntitlementsReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim L As New List(Of String())
            ' Each string array describes one value column of the cross tab. The single column
            ' here is EntitlementDays, with its two numeric arguments passed as the strings "1"
            ' and "1" and the shared number format expression.
            L.Add({"EntitlementDays", 1.ToString(), 1.ToString(), Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat)})
            Return New ThreeLevelAndEmployeeCrossTab(L, True)
        End Function

        ''' <summary>
        ''' This report registers no date range options.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()

        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The GroupByOptions values are combined with Or as bit flags, offering the three
            ' admin unit levels and the employee, the same four levels the cross tab uses.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.AdminUnits))
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.Employees))
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, EmployeeType)(MultiSelectionArrays.EmployeeTypes))
            ' Only accrued vacation types of the current cluster and property are offered. The
            ' shown text comes from VacationTypeNameAlternate when DisplayAlternateNames is set,
            ' otherwise from VacationTypeName, and VacationTypeCode is the value that is selected.
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, VacationType)(MultiSelectionArrays.VacationTypeCodes, Nothing, _
                                                                                                                   (From V In ST.GetVacationTypes(ClusterCode, PropertyCode) Where V.Accrued = True).ToList, IIf(DisplayAlternateNames, "VacationTypeNameAlternate", "VacationTypeName"), "VacationTypeCode"))
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

        End Sub

        Public Overrides Sub RegisterOtherOptions()
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is added before employee name, which fixes the order of the two
            ' sorting choices.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)

            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub


        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.EmployeeVacationEntitlementsReport, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The first subtitle reflects the employee type selection.
                Return (GetSubTitle(SubTitle1Enum.EmployeeTypes))
            End Get
        End Property
    End Class
End Namespace
