' Configures an HR report whose layout is rptRADKhalyTaklef and whose rows come from
' GetSalariesTransferDS. It declines the shared master page, styles, titles and processing method,
' returning False or Nothing for each. Instead it supplies its own report variables: the logo, the
' alternate-name flag, a fixed date format, and whether rows are sorted by employee number. Valid
' filters need a non-zero UserID as well as cluster, property and session, and getDatasource
' throws when any is missing.
Imports Raldano.Core
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
    Partial Public Class SalariesTransferReport
        Inherits BayanReportBase

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides Function getDatasource() As List(Of IEnumerable)
            ' Validation runs before GetSalariesTransferDS, so an invalid request never reaches
            ' the data call.
            If Not ValidFilters Then Throw New Raldano.Bayan.Entities.Extensions.ReportException()
            Dim LstIEnumerable As New List(Of IEnumerable)

            Dim SalariesTransferDS = GetSalariesTransferDS()
            ' Exactly one data set is added, so the list handed to the layout has one entry.
            LstIEnumerable.Add(SalariesTransferDS)

            Return LstIEnumerable
        End Function

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Nothing means no processing method is supplied; grouping options are also left
            ' unregistered below.
            Return Nothing
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.rptRADKhalyTaklef)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' The filter mode is passed explicitly as HR here, where the education and
            ' previous-job reports call the overload with no argument.
            Me.AddEmployeeStatusOption(FilterModeEnum.HR)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' UserID must be non-zero in addition to the three non-empty strings. The inner
                ' parentheses group the session and user checks but do not change the result,
                ' because every part is joined by AndAlso.
                Return Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) AndAlso (Not String.IsNullOrEmpty(SessionID) AndAlso UserID <> 0)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' Master-page values are looked up with the cluster, property, user and alternate-name
            ' settings held in FilterCriteiraObj.CommonVeriables.
            Dim MasterPageVariables As MasterPageVariablesView = Helper.GetMasterPageVariables(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, FilterCriteiraObj.CommonVeriables.PropertyCode,
                                                                                               FilterCriteiraObj.CommonVeriables.UserID, FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
            ReportVariables.Add("ReportLogoVariable", MasterPageVariables.ReportLogoVariable)

            ' This passes the report's own DisplayAlternateNames property, not the CommonVeriables
            ' value used in the call above.
            ReportVariables.Add("DisplayAlternateNames", DisplayAlternateNames)

            ' This composite format string renders a date as a four-digit year, two-digit month
            ' and two-digit day separated by slashes. It is fixed and does not depend on any
            ' helper-supplied format.
            Dim DateFormat As String = "{0:yyyy/MM/dd}"
            ReportVariables.Add("DateFormat", DateFormat)

            ' True only when the chosen sort option is EmployeeNumber; EmployeeName or any other
            ' option gives False.
            ReportVariables.Add("SortByCode", If(Helper.GetSortByOption(Me.FilterCriteiraObj) = ReportSortingOption.EmployeeNumber, True, False))

        End Sub
    End Class
End Namespace
