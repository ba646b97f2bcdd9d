' Supplies the head count by nationality report. It declares the filters a user may set, checks
' that the required ones are filled in, and builds the data source and the cross-tab processing.
' The Register methods fill FilterCriteiraObj with a pay-month choice, grouping by property or
' admin unit, employee-type selection, Hijri dates and default print and sort-group options.
' getDatasource runs only after ValidFilters passes. PropertyList and ReportMode are worked out
' from FilterCriteiraObj on first read and then cached.
Namespace Daltedex.Business.Reports
Partial Public Class HeadCountByNationalityReport
    Inherits DaltedexReportBase

    Public Sub New(ByVal ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' A missing cluster, property or session, or a rejected pay month, stops here with a
        ' ReportException before any query runs.
        If Not ValidFilters Then Throw New Raldano.Daltedex.Entities.Extensions.ReportException()
        Dim Sources As New Generic.List(Of System.Collections.IEnumerable)
        Sources.Add(GetHeadCountByNationalityDS())
        Return Sources
    End Function


    ''' <summary>
    ''' Cache for PropertyList, filled on first read and then reused, so later changes to
    ''' FilterCriteiraObj do not reach it.
    ''' </summary>
    Dim _PropertyList As List(Of String)
    Public ReadOnly Property PropertyList As List(Of String)
        Get
            If _PropertyList Is Nothing Then
                _PropertyList = GetPropertiesList(FilterCriteiraObj, Me.Lexicon.GetLexiconText("TheProperty"))
            End If
            Return _PropertyList
        End Get
    End Property

    Dim _ReportMode As ReportModeEnum

    Public ReadOnly Property ReportMode As ReportModeEnum
        Get

            ' For an enum field, Nothing is its zero value, so a cached mode equal to zero is
            ' fetched again on every read.
            If _ReportMode = Nothing Then
                _ReportMode = GetReportMode(FilterCriteiraObj)
            End If
            Return _ReportMode
        End Get
    End Property

    ''' <summary>
    ''' Keeps only the rows found in GetFilterEmployeeTypesView, matched on cluster, property,
    ''' employee number and pay month. It then collapses them to one row per property and
    ''' nationality.
    ''' </summary>
    Private Function GetHeadCountByNationalityChartByProperty(ByVal HeadCountQry As List(Of ReportViews.HeadCountByNationalityView)) As List(Of ReportViews.HeadCountByPropertyView)

        ' Example: two matching rows for the same property and nationality with counts 3 and 2
        ' give one row with NationalityCount 5. The join is an inner join, so rows with no match
        ' in the filter view are dropped.
        Dim _Qry = From MP In HeadCountQry
                  Join F In GetFilterEmployeeTypesView()
                  On MP.ClusterCode Equals F.ClusterCode And MP.PropertyCode Equals F.PropertyCode And MP.EmployeeNumber Equals F.EmployeeNumber And MP.PayMonth Equals F.PayMonth
                  Group By MP.ClusterCode, MP.PropertyCode, MP.PropertyName, MP.NationalityCode, MP.NationalityName Into Group
                  Select New ReportViews.HeadCountByPropertyView With {
                  .ClusterCode = ClusterCode,
                  .PropertyCode = PropertyCode,
                  .PropertyName = PropertyName,
                  .NationalityCode = NationalityCode,
                  .NationalityName = NationalityName,
                  .NationalityCount = Group.Sum(Function(x) x.MP.NationalityCount)
                  }
        Return _Qry.ToList()


    End Function

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim Fields As New List(Of String())
        ' NationalityCount is the only measured field, tagged with the Sum2Left and Total
        ' positions and shown with the number format.
        Fields.Add(New String() {"NationalityCount", RelativePosEnum.Sum2Left.ToString, RelativePosEnum.Total.ToString, GetStringFormatExpression(StringFormatEnum.NumberFormat)})
        Return New PropertyAndThreeLevelCrossTab(Fields, False)
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.HeadCountByNationality)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property



    Public Overrides Sub RegisterDateOptions()
        Dim _Datasource = GetPostedPayRollMonthDS(DataContext, ClusterCode, PropertyCode)
        ' The choices are the posted pay months for the current cluster and property, and the last
        ' one in that list is preselected.
        FilterCriteiraObj.DateSelectionList.Add(New DataSourceSelection(Of DateSelectionEnum, String)(DateSelectionEnum.PayMonth, _Datasource.Last, _Datasource))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' Grouping may be by property group or by any of the three admin-unit levels, combined as
        ' flags.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.PropertyGroup Or GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()

    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.HeadCountByNationality, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse
                String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse
                Not CheckPayMonth(PayMonth) Then
                Return False
            End If
            Return True
        End Get
    End Property

End Class
End Namespace
