' Defines a report over employees tied to one deduction code, built on BayanReportBase. The report
' refuses to build its data unless four filters are present: cluster, property, session and
' deduction code. When they are, it returns a single data list from
' GetEmployeesSubjectToDeductionDS. The Register overrides set up the filter screen: grouping by
' three admin-unit levels and by employee, multi-selection of employee types and admin units, and
' sorting by employee number or name.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Reports.BaseClasses
Imports Raldano.Bayan.Business.Reports.ReportEnums
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.BusinessHelper
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethods
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Resources

Namespace Bayan.Business.Reports
    Partial Public Class EmployeesSubjectToDeductionReport
        Inherits BayanReportBase

        ''' <summary>
        ''' Lazily filled cache for the selected deduction code, read through the DeductionCode
        ''' property.
        ''' </summary>
        Private _DeductionCode As String
        Public ReadOnly Property DeductionCode As String
            Get
                ' The code is read from the filter criteria under the lexicon's "Deduction" label
                ' only while the cache is null or empty. An empty result is not remembered as a
                ' value, so the lookup runs again on the next access.
                If String.IsNullOrEmpty(_DeductionCode) Then _DeductionCode = GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Deduction"))

                Return _DeductionCode
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As List(Of IEnumerable)

            ' Validation runs before any data access, so a missing filter raises ReportException
            ' instead of producing a partial data source.
            If Not ValidFilters Then Throw New ReportException

            Dim lstDataSource As New List(Of IEnumerable)

            '''''''''''''''''''''''Main DataSource'''''''''''''''''''''''
            Dim lstItems As List(Of EmployeesSubjectToDeductionView) = GetEmployeesSubjectToDeductionDS()
            ' This is the only entry added, so the returned list always holds exactly one element,
            ' the main list.
            lstDataSource.Add(lstItems)

            Return lstDataSource

        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' OrElse short-circuits, so DeductionCode, and its lookup, is only evaluated once
                ' the other three filters are non-empty.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse String.IsNullOrEmpty(DeductionCode) Then Return False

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
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.EmployeesSubjectToDeductionReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return New CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(Nothing)
        End Function

        ''' <summary>
        ''' Left empty, so this report registers no date options.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The grouping flags are combined with Or into one bitmask, offering three admin-unit
            ' levels plus employee as the allowed grouping levels.
            RegisterGroupOptions(FilterCriteiraObj _
                                 , GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj _
                , MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
        End Sub

        Public Overrides Sub RegisterOptions()
            'Print Group Header On All Pages
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)

            'Dates Type:Hijri OR Georgian
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Registers two sorting choices in this order: employee number first, then employee
            ' name.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub


        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' MainTitleDetailPartEnum.None is passed, so no detail part is added to the main
                ' title.
                Return CStr(GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.EmployeesSubjectToDeductionReport, MainTitleDetailPartEnum.None))
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

    End Class
End Namespace
