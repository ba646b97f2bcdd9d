' Configures and feeds an HR report of employees' previous jobs. It gives the shared report base
' its filter, grouping, sorting and print options, its layout bytes and titles, and one data set.
' getDatasource checks ValidFilters, then copies the rows from GetEmployeePrevJobDS into a list
' before handing them over. Grouping is declared over three admin-unit levels, occupation and
' employee. GetProcessMethod returns the processing method built for that same grouping with
' employee sorting, so changing one side means changing the other.
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.Reports
Namespace Bayan.Business.Reports
    Partial Public Class EmployeePreviousJobReport
        Inherits BayanReportBase

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Throws before any data is read when the cluster, property or session is missing.
            If Not ValidFilters Then Throw New Raldano.Bayan.Entities.Extensions.ReportException()

            Dim LstIEnumerable As New List(Of IEnumerable)
            Dim EmployeesEducations = GetEmployeePrevJobDS()
            ' ToList enumerates the source here, so the report receives a list filled during this
            ' call rather than a sequence read later.
            LstIEnumerable.Add(EmployeesEducations.ToList())

            Return LstIEnumerable
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Unlike the salary and statement reports, no user ID is checked; only the three
                ' strings must be non-empty.
                Return Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) AndAlso (Not String.IsNullOrEmpty(SessionID))
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.rptEmployeePreviousJob)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' No control properties are supplied, so the processing method gets a Nothing
            ' dictionary.
            Dim Properties As System.Collections.Generic.Dictionary(Of ReportControlType, System.Collections.Generic.List(Of String)) = Nothing
            Dim ProcessMthod As ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod = New ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod(Properties)
            Return ProcessMthod
        End Function

        Public Overrides Sub RegisterDateOptions()
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The Or-combined flags register all five grouping levels in one call.
            Me.RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Occupation Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' These are the same selection lists as the education report, minus Degrees.
            Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or
                                         MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' Only the defaults are registered; there is no ViewLastDegree option in this report.
            Helper.RegisterDefualtOptions(Me.FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            Me.AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' EmployeeNumber is added before EmployeeName, so the two sort choices are registered
            ' in that order.
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.rptEmployeePreviousJob, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

    End Class
End Namespace
