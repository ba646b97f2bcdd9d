' Produces the employee custody report data for HR filtering. getDatasource rejects missing
' cluster, property or session codes and otherwise wraps the single list built by
' DSForEmployeesCustdyReport. The Register methods fill FilterCriteiraObj with grouping by three
' admin-unit levels, occupation and employee, and with multi-selections including custody items.
' They also add group-header and Hijri-date options, an employee status option, and the default
' print and sort-group options. The grouping and sorting are then handled by the processing method
' from GetProcessMethod.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

    Partial Public Class EmployeesCustodyReport : Inherits BayanReportBase
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' No dates are checked here, since this report registers no date options.
            If Not ValidFilters Then Throw New ReportException


            Dim ReturedList As New List(Of System.Collections.IEnumerable)
            Dim EmployeesCustodyReportDS As List(Of EmployeesCustodyReportView) = DSForEmployeesCustdyReport()
            ReturedList.Add(EmployeesCustodyReportDS)
            Return ReturedList
        End Function


        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Only the three codes are required; an empty string is treated the same as
                ' Nothing.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse _
                   String.IsNullOrEmpty(Me.PropertyCode) OrElse _
                   String.IsNullOrEmpty(Me.SessionID) Then Return False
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
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.EmployeesCustodyReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get

        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod

            ' The processing method's name matches the grouping flags registered in
            ' RegisterGroupingOptions; it is built with Nothing as its argument.
            Return New ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod(Nothing)

        End Function

        Public Overrides Sub RegisterDateOptions()

        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' Each Register method copies FilterCriteiraObj into fc, hands fc to the helper, then
            ' writes fc back, so the property holds whatever the call leaves in fc.
            Dim fc As FilterCriteira = FilterCriteiraObj
            ' The five grouping flags are combined with Or into a single value.
            RegisterGroupOptions(fc, Reports.GroupByOptions.AdminUnitFirstLevel Or Reports.GroupByOptions.AdminUnitSecondLevel Or Reports.GroupByOptions.AdminUnitThirdLevel Or Reports.GroupByOptions.Occupation Or Reports.GroupByOptions.Employee)
            FilterCriteiraObj = fc
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Dim fc As FilterCriteira = FilterCriteiraObj
            Helper.RegisterMultiSelectionOptions(fc, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.CustodyItems)
            FilterCriteiraObj = fc
        End Sub

        Public Overrides Sub RegisterOptions()

            'Print Header on All pages.
            Dim fc As FilterCriteira = FilterCriteiraObj
            ' Each option gets its own copy-and-write-back round, so the second round starts from
            ' the value stored after the first.
            AddToFilterCriteiraObj(fc, OptionsEnum.PrintGroupHeadersOnAllPages)
            FilterCriteiraObj = fc
            'Hijri or gregorian dates
            fc = FilterCriteiraObj
            AddToFilterCriteiraObj(fc, OptionsEnum.HijriDates)
            FilterCriteiraObj = fc
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' The employee status option is the only extra option this report adds.
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Dim fc As FilterCriteira = FilterCriteiraObj
            RegisterDefaultPrintOptions(fc)
            FilterCriteiraObj = fc
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Dim fc As FilterCriteira = FilterCriteiraObj
            RegisterDefaultSortGroupOptions(fc)
            FilterCriteiraObj = fc
        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub
        
        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' No from/to date part goes in the title, since the report has no date range.
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.EmployeesCustodyReport, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The subtitle is built for employee types, matching the EmployeeTypes
                ' multi-selection registered in RegisterMultiSelectionOptions.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property
    End Class
End Namespace
