' Builds the report of employees born in a chosen month, on top of the shared report base. The
' Register overrides fill the filter criteria object, including a month combo box. MonthNumber
' later reads the chosen month back from that object under the same lexicon label. getDatasource
' checks ValidFilters first and returns a single employee list. The report layout, the three-level
' grouping processor and the titles all come from the base class's helpers, keyed on this report's
' enum value.
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.HR.HR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.ReportsProcessing
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Resources
Imports Raldano.Bayan.Reports.Functions


Namespace Bayan.Business.Reports
    Partial Public Class EmployeesBornInAMonthReport
        Inherits BayanReportBase

#Region "Paramters"




#End Region


#Region "Filters"


        ''' <summary>
        ''' Cache for the selected month; it stays Nothing until MonthNumber is first read.
        ''' </summary>
        Dim _MonthNumber As Int32?
        Public ReadOnly Property MonthNumber() As Int32?
            Get
                ' The lookup runs only while the cache is Nothing, so a found value is read once
                ' per instance.
                If _MonthNumber Is Nothing Then
                    ' The label must match the one used in RegisterOtherOptions, which registers
                    ' the month combo box under the same lexicon text.
                    _MonthNumber = GetIntegerSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Month"))
                End If
                Return _MonthNumber
            End Get
        End Property

#End Region


#Region "FilterMode"
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

#End Region

#Region "DataSource"

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' The data source is never built without cluster, property, session and a month, so
            ' callers get a ReportException instead of an empty list.
            If ValidFilters = False Then Throw New ReportException

            Dim ListOfDataSource As New List(Of IEnumerable)
            ' This is the only entry in the returned list, so the report consumes exactly one data
            ' source.
            Dim DSEmployee As List(Of EmployeesBornInAMonthView) = DSForEmployeesBornInAMonthRpt()
            ListOfDataSource.Add(DSEmployee)

            Return ListOfDataSource
        End Function

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' A month value of 0 counts as invalid here, the same as an empty code or session.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) = True OrElse MonthNumber = 0 Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return GetReprot(ReportEnum.HRR031A_EmplooyeesbornInMonth)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

#Region "GetProcessMethod"

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Its three-level grouping matches the three admin-unit levels registered in
            ' RegisterGroupingOptions.
            Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
        End Function

#End Region

#Region "FilterCriteira"

        Public Overrides Sub RegisterDateOptions()
        End Sub

        Public Overrides Sub RegisterGroupingOptions()

            ' The flags are combined with Or, so all four grouping choices are offered together:
            ' three admin-unit levels plus employee.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            RegisterDefualtOptions(FilterCriteiraObj)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            Dim rm As New ResourceManager()
            ' Sorting is on the raw key text before "I" is stripped, so order is by string, not by
            ' number: a key "10" would come before "2".
            Dim LexMonth = rm.GetKeyValuePairsList(Of String)(ResourceType.Month).OrderBy(Function(x) x.Key)
            Dim lst As New List(Of FilterSourceView)

            For Each item In LexMonth
                ' Each "I" anywhere in the key is removed, not just a leading one; the remaining
                ' text becomes the combo value that MonthNumber reads.
                lst.Add(New FilterSourceView With {.Key = item.Key.Replace("I", ""), .Value = item.Value})
            Next

            AddOtherOptionsToFilterCriteiraObj(FilterCriteiraObj, GetFilterSourceView(Of String, String)(lst), OtherOptionsEnum.ComboBox, Lexicon.GetLexiconText("Month"))

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Birth date is registered first, then employee number, then name; this is the order
            ' the sort choices are added.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.BirthDate)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

#End Region

#Region "Lexicon"

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The InMonthName detail part shows the selected month in the main title.
                Return GetReportMainTitle(ReportEnum.HRR031A_EmplooyeesbornInMonth, MainTitleDetailPartEnum.InMonthName)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property
#End Region

    End Class
End Namespace
