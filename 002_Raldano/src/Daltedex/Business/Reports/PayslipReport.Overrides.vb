Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
''' <summary>
''' The payslip's allowance lines (MonthlyPayRollAllowancesList) for the selected pay month, on the
''' payslip layout.
''' </summary>
Partial Public Class PayslipReport
    Inherits MonthlyPayrollBase

    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        ' Checks the filters before any work, so an incomplete filter throws ReportException
        ' instead of building a pay month list.
        If ValidFilters = False Then
            Throw New ReportException()
        End If
        ' Builds the pay month list for the selected month before MonthlyPayRollAllowancesList is
        ' read into the result.
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        ' The returned list holds one data source, the allowance lines.
        Dim Result As New List(Of System.Collections.IEnumerable)
        Result.Add(MonthlyPayRollAllowancesList)
        Return Result
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Filters pass only when the cluster, property and session are all non-empty and
            ' CheckPayMonth accepts PayMonth. For example, an empty SessionID fails even with a
            ' good pay month. OrElse stops at the first failing test, so CheckPayMonth runs only
            ' when the three codes are present.
            If String.IsNullOrEmpty(ClusterCode) OrElse
               String.IsNullOrEmpty(PropertyCode) OrElse
               String.IsNullOrEmpty(SessionID) OrElse
               Not CheckPayMonth(PayMonth) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        ' The payslip layout is fetched as a byte array by its ReportEnum value.
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.PaySlipReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub RegisterDateOptions()
        ' The selected pay month is the only date choice. It has no value set here, is enabled,
        ' and accepts dates outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.SelectedPayMonth,
                                                                         Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True,
                                                                         .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The group choices are OR-ed flags: three admin unit levels plus employee.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Employees, employee types and admin units are combined as flags into one multi-selection
        ' registration.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub

    Public Overrides Sub RegisterOptions()
        ' Unlike the monthly payroll list, the payslip registers only Hijri dates and offers no
        ' hide-zero options.
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

End Class
End Namespace
