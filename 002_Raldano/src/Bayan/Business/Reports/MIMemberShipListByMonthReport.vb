' Defines an HR-mode report that lists membership entries for a chosen pay month, using rows
' returned by GetMIMemberShipListByMonth. Its registrations set up the pay month date, grouping by
' employee and three admin-unit levels, and multi-selection over employee types, employees,
' occupations and admin units. They also add an employee status option and sorting by employee
' number or name. A three-level grouping and employee sorting method processes the single
' collection returned by getDatasource, which throws ReportException when the filters are invalid.
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
Partial Public Class MIMemberShipListByMonthReport
    Inherits BayanReportBase

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get

    End Property


    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException()
        End If
        ' The collection holds only one entry, so consumers find the membership rows at index 0.
        Dim DCollection As New List(Of IEnumerable)
        Dim mi = GetMIMemberShipListByMonth()

        DCollection.Add(mi)
        Return DCollection
    End Function

    
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Unlike the payroll head count report, no user id is checked here; only cluster,
            ' property, session and a pay month accepted by CheckPayMonth are needed.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.MIMemberShipListByMonthReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' This processing method groups by up to three levels and sorts employees, matching the
        ' grouping and sorting options registered below.
        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod()
    End Function

    Public Overrides Sub RegisterDateOptions()
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The GroupByOptions flags are combined with Or, so one call registers the employee level
        ' and all three admin-unit levels.
        RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.Employee Or GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The flags are combined the same way, so one call registers all four multi-selection
        ' lists.
        Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.Employees Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.AdminUnits)
    End Sub

    Public Overrides Sub RegisterOptions()
        ' The default options are registered first, and Hijri dates are added after them.
        RegisterDefualtOptions(Me.FilterCriteiraObj)
        AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' Employee status is the only other option for this report.
        AddEmployeeStatusOption()
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Employee number is registered before employee name, which sets the order in which the
        ' two sorting choices are added.
        AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.MIMemberShipListByMonthReport, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
End Class
End Namespace
