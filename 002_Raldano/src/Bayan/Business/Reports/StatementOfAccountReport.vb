' Configures an HR report whose layout is rptKashfEtlake and whose rows come from
' GetStatementOfAccountDS. It skips the shared master page, styles, titles, grouping and
' processing method, returning False or Nothing where asked. In their place, RegisterVariables
' hands the layout a logo, the alternate-name flag, a date format and a sort flag. getDatasource
' runs only when cluster, property and session are set and UserID is non-zero, and throws a
' ReportException otherwise.
Imports Raldano.Core
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
    Partial Public Class StatementOfAccountReport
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
            ' Checking first keeps GetStatementOfAccountDS from running on incomplete filters.
            If Not ValidFilters Then Throw New Raldano.Bayan.Entities.Extensions.ReportException()
            Dim LstIEnumerable As New List(Of IEnumerable)

            Dim StatementOfAccountDS = GetStatementOfAccountDS()
            ' One data set is added, so the returned list has a single entry.
            LstIEnumerable.Add(StatementOfAccountDS)

            Return LstIEnumerable
        End Function

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Returning Nothing supplies no processing method, matching the empty grouping
            ' registration below.
            Return Nothing
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.rptKashfEtlake)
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
            ' HR is passed explicitly as the filter mode for the employee-status option.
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
                ' Null or empty strings and a zero UserID each make the filters invalid. AndAlso
                ' stops at the first failing check.
                Return Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) AndAlso (Not String.IsNullOrEmpty(SessionID) AndAlso UserID <> 0)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' The logo lookup takes its cluster, property, user and alternate-name inputs from
            ' FilterCriteiraObj.CommonVeriables.
            Dim MasterPageVariables As MasterPageVariablesView = Helper.GetMasterPageVariables(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, FilterCriteiraObj.CommonVeriables.PropertyCode,
                                                                                               FilterCriteiraObj.CommonVeriables.UserID, FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
            ReportVariables.Add("ReportLogoVariable", MasterPageVariables.ReportLogoVariable)

            ' This uses the report's own DisplayAlternateNames property rather than the
            ' CommonVeriables value passed above.
            ReportVariables.Add("DisplayAlternateNames", DisplayAlternateNames)

            ' Unlike the fixed pattern in SalariesTransferReport, the date format here is whatever
            ' Helper.GetStringFormat returns for DateFormat with a Nothing second argument.
            Dim DateFormat As String = Helper.GetStringFormat(Helper.StringFormatEnum.DateFormat, Nothing)
            ReportVariables.Add("DateFormat", DateFormat)

            ' True only when the selected sort option is EmployeeNumber; sorting by EmployeeName
            ' or anything else yields False.
            ReportVariables.Add("SortByCode", If(Helper.GetSortByOption(Me.FilterCriteiraObj) = ReportSortingOption.EmployeeNumber, True, False))

        End Sub
    End Class
End Namespace
