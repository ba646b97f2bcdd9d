' Configures and feeds an HR report of employee education records. It gives the shared report base
' its filter, grouping, multi-selection and print options, the layout bytes and titles, and one
' data set for the layout to bind to. getDatasource refuses to run unless ValidFilters holds, then
' wraps the rows from GetEmployeeEducationsReport in a one-element list. Grouping by three
' admin-unit levels, occupation and employee is declared in RegisterGroupingOptions.
' GetProcessMethod returns the processing method built for that same grouping, so the two must
' change together.
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.Reports
Namespace Bayan.Business.Reports
    Partial Public Class EmployeeEducationsReport
        Inherits BayanReportBase

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Validation comes first, so no data is fetched for a request missing its cluster,
            ' property or session. The ReportException is constructed with no arguments.
            If Not ValidFilters Then Throw New Raldano.Bayan.Entities.Extensions.ReportException()

            ' The layout receives a list of data sets, and this report adds exactly one, so the
            ' returned list has a single entry.
            Dim LstIEnumerable As New List(Of IEnumerable)
            Dim EmployeeEducations = GetEmployeeEducationsReport()
            LstIEnumerable.Add(EmployeeEducations)

            Return LstIEnumerable
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Null and empty strings both fail, and all three of ClusterCode, PropertyCode and
                ' SessionID must be set. AndAlso stops at the first empty one.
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

            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.rptEmployeeEducations)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' No control properties are supplied, so the processing method is built with a Nothing
            ' dictionary.
            Dim Properties As System.Collections.Generic.Dictionary(Of ReportControlType, System.Collections.Generic.List(Of String)) = Nothing
            Dim ProcessMthod As ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod = New ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod(Properties)
            Return ProcessMthod
        End Function

        ''' <summary>
        ''' Left empty, so no date options are registered for this report.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The GroupByOptions values are combined with Or, so this one call registers all five
            ' grouping levels: three admin-unit levels, occupation and employee.
            Me.RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Occupation Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Degrees is the one selection list this report offers beyond those of the
            ' previous-job report.
            Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or
                                         MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.Degrees)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.RegisterDefualtOptions(Me.FilterCriteiraObj)
            ' ViewLastDegree is added on top of the defaults registered by the line above.
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.ViewLastDegree)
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

        ''' <summary>
        ''' Left empty, so no sorting options are registered here, unlike the previous-job report.
        ''' </summary>
        Public Overrides Sub RegisterSortingOptions()
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.rptEmployeeEducations, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property AllowCustomization As Boolean
            Get
                Return False
            End Get
        End Property

    End Class
End Namespace
