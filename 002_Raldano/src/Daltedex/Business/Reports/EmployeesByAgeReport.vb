' Counts the employees of one cluster and property by age band, where the band width is a step the
' user sets as a report option. getDatasource checks the filters and then calls
' GetEmployeesByAgeDS. That method loads employees and joins them to the filter view to work out
' age and band. It then joins them to the three-level admin-unit list to add unit names and record
' orders. GetProcessMethod turns the rows into a cross-tab of employees or of summed heads, and
' the Register methods declare the filter options that the other members later read through
' FilterCriteiraObj.
Imports System.Collections
Imports System.Collections.Generic
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities.Extensions
Imports Stimulsoft.Report
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Business.Reports.Criterias
Imports Raldano.Daltedex.Resources
Imports Raldano.Daltedex.Base

Namespace Daltedex.Business.Reports
    ''' <summary>
    ''' عدد الموظفين بنطاق عمري
    ''' </summary>
    Public Class EmployeesByAgeReport
        Inherits DaltedexReportBase
#Region "Filter Criteira"


        ''' <summary>
        ''' Cache for the age step. It stays empty until RankStep is first read and is then kept for
        ''' the life of this instance.
        ''' </summary>
        Private _RankStep As Integer?

        Public ReadOnly Property ShowOnlyForThisMonth() As Boolean
            Get
                ' Read again from the criteria object on every access, unlike RankStep, which is
                ' cached after its first read.
                Return GetShowOnlyForThisMonth(FilterCriteiraObj)
            End Get
        End Property


        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property


        ''' <summary>
        ''' حساب العمر بناءا على هايتم اعطائه
        ''' </summary>
        Public ReadOnly Property RankStep() As Integer
            Get
                If Not _RankStep.HasValue Then

                    ' The second argument is the same lexicon caption that RegisterOtherOptions
                    ' passes when it registers the step option.
                    _RankStep = GetRankStep(FilterCriteiraObj, Lexicon.GetLexiconText("RankStep"))

                End If

                ' Later changes to the criteria object do not reach this value once it is cached.
                ' A step of zero or less is rejected by ValidFilters before any band is computed.
                Return _RankStep.Value

            End Get
        End Property

#End Region

#Region "Process"


        ''' <summary>
        ''' LIST
        ''' </summary>
        Private Function GetEmployeesByAgeDS() As List(Of EmployeesByAgeView)

            ' The Where clause in the query below keeps only rows whose cluster and property match
            ' this report's codes, even if this call returns others.
            Dim EmployeesStatus = HR.GetEmployees(ClusterCode, PropertyCode, True)

            ' Age is whole years from days since birth divided by 365, so leap days are ignored
            ' and any part year is dropped. The band is floor(age / RankStep) + 1, and
            ' its limits are the multiples of RankStep either side. For example, 12,000 days gives
            ' 32.88, so age 32; with RankStep 10 that is rank 4, lower limit 30 and upper limit
            ' 40. An age equal to a multiple, such as 40, starts the next band (40 to 50). The
            ' join with the filter view keeps only employees whose type and unit match their own
            ' filter row (one row per employee). Amount is 1 per employee so that summing it counts heads.
            Dim EmployeesByAge = (From E In EmployeesStatus.AsEnumerable()
                                  Join F In GetFilterView() On _
                                                E.ClusterCode Equals F.ClusterCode And E.PropertyCode Equals F.PropertyCode And E.EmployeeTypeCode Equals F.EmployeeTypeCode And E.UnitID Equals F.UnitID And E.EmployeeNumber Equals F.EmployeeNumber
                                  Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode
                                  Select New EmployeesByAgeView() With {.ClusterCode = ClusterCode, .PropertyCode = E.PropertyCode, _
                                                                        .EmployeeNumber = E.EmployeeNumber, .Amount = 1, _
                                                                        .Age = Convert.ToInt32(Math.Floor(DateDiff(DateInterval.Day, E.BirthDate, Now.Date) / 365D)),
                                                                        .Rank = Convert.ToInt32(Math.Floor(Math.Floor(DateDiff(DateInterval.Day, E.BirthDate, Now.Date) / 365D) / RankStep) + 1), _
                                                                        .LowerLimit = Math.Floor(Math.Floor(DateDiff(DateInterval.Day, E.BirthDate, Now.Date) / 365D) / RankStep) * RankStep, _
                                                                        .UpperLimit = Math.Floor(Math.Floor(DateDiff(DateInterval.Day, E.BirthDate, Now.Date) / 365D) / RankStep) * RankStep + RankStep}).ToList()

            ' This is an inner join, so an employee with no matching admin-unit row is dropped,
            ' and an employee with several matching rows appears once per row. Name and unit
            ' fields come from the admin-unit row, while age, band and Amount are carried over
            ' from the first query.
            Dim EmployeesByAgeDetail = (From E In EmployeesByAge Join A In EmployeesInThreeLevelAdminUnits On E.ClusterCode Equals A.ClusterCode And E.PropertyCode Equals A.PropertyCode And E.EmployeeNumber Equals A.EmployeeNumber
                                        Select New EmployeesByAgeView With {
                                        .ClusterCode = E.ClusterCode,
                                        .PropertyCode = E.PropertyCode,
                                        .EmployeeNumber = A.EmployeeNumber,
                                        .EmployeeName = A.EmployeeName,
                                        .UnitCode = A.UnitCode,
                                        .UnitName = A.UnitName,
                                        .RecordOrder = A.RecordOrder,
                                        .Level1UnitCode = A.Level1UnitCode,
                                        .Level1UnitName = A.Level1UnitName,
                                        .Level1RecordOrder = A.Level1RecordOrder,
                                        .Level2UnitCode = A.Level2UnitCode,
                                        .Level2UnitName = A.Level2UnitName,
                                        .Level2RecordOrder = A.Level2RecordOrder,
                                        .Level3UnitCode = A.Level3UnitCode,
                                        .Level3UnitName = A.Level3UnitName,
                                        .Level3RecordOrder = A.Level3RecordOrder,
                                        .Amount = E.Amount,
                                        .Age = E.Age,
                                        .Rank = E.Rank,
                                        .LowerLimit = E.LowerLimit,
                                        .UpperLimit = E.UpperLimit}).ToList()

            ' The list can be empty when no employee passes both joins. The report then receives
            ' an empty data source rather than an error.
            Return EmployeesByAgeDetail
        End Function


        ''' <summary>
        ''' getDatasources
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of IEnumerable)

            ' The check runs before any query. This keeps a zero step away from the decimal
            ' division in GetEmployeesByAgeDS, which would throw DivideByZeroException.
            If ValidFilters = False Then

                Throw New ReportException()

            End If

            ' The report gets exactly one data source, the employee list at index 0.
            Dim result As New List(Of IEnumerable)

            Dim EmployeesByAgeDS = GetEmployeesByAgeDS()

            result.Add(EmployeesByAgeDS)

            Return result

        End Function

        ''' <summary>
        ''' ValidFilters
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' OrElse short-circuits, so RankStep is read, and cached, only when the cluster,
                ' property and session are all set. A negative step is also refused because it
                ' would reverse the limits. For example, age 32 with step -10 gives floor(-3.2) =
                ' -4, so lower 40 and upper 30.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse RankStep <= 0 Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Sub New(ByVal ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        ''' <summary>
        ''' LoadMasterPage
        ''' </summary>
        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' LoadReport
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            ' Loads the stored layout for this report as bytes. The data lists from getDatasource
            ' are supplied separately.
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.EmployeesByAge)
        End Function

        ''' <summary>
        ''' LoadStyles
        ''' </summary>
        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' تقرير جدولي
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod

            Dim lstColumns As New List(Of String())

            ' The chosen view decides the single column definition. Both branches build the same
            ' cross-tab type afterwards.
            Select Case GetReportView(FilterCriteiraObj)

                Case ReportType.Detailed

                    ' The detailed view lists employees as horizontal columns, with no field to
                    ' aggregate, so no Amount sum is shown.
                    lstColumns.Add(New String() {Nothing, Nothing, CInt(ReportHorizatalColumnTypeEnum.Employee).ToString, Nothing})

                Case Else

                    ' Every other view sums Amount as a decimal with format "D". Since each row
                    ' carries 1, the sum is a head count, so three employees in the 30 to 40 band
                    ' show as 3.
                    lstColumns.Add(New String() {"Amount", CInt(ReportAggregateMode.Sum).ToString(), CInt(ReportDataTypeEnum.Decimal).ToString, "D"})


            End Select

            ' Receives the column list built above; only that list differs between views.
            Return New ThreeLevelAndEmployeeCrossTab(lstColumns, False)

        End Function

        ''' <summary>
        ''' RegisterDateOptions
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
        End Sub

        ''' <summary>
        ''' RegisterGroupingOptions
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()

            ' Offers grouping by the three admin-unit levels and by employee, which are the fields
            ' GetEmployeesByAgeDS fills from the admin-unit join.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)

        End Sub

        ''' <summary>
        ''' RegisterMultiSelectionOptions
        ''' </summary>
        Public Overrides Sub RegisterMultiSelectionOptions()

            ' Allows multi-selection of employee types and admin units, the same two kinds of key
            ' that the filter view join in GetEmployeesByAgeDS matches on.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)

        End Sub

        ''' <summary>
        ''' RegisterOptions
        ''' </summary>
        Public Overrides Sub RegisterOptions()

            ' Adds the Hijri date display option. RegisterDateOptions is empty because age is
            ' always measured from the birth date to today.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

        End Sub

        ''' <summary>
        ''' RegisterOtherOptions
        ''' </summary>
        Public Overrides Sub RegisterOtherOptions()

            ' Registers the view choice that GetProcessMethod later reads through GetReportView to
            ' pick between detailed and summed columns.
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)

            ' Adds the employee status option. Its selection is shown through the second subtitle.
            AddEmployeeStatusOption()

            Dim eAttribute As New ReportAttributes() With {.Enable = True, .SpinNumberType = SpinNumberType.Integer}

            ' Registers the step as an integer spin option with a default of 10, so bands run 0 to
            ' 10, 10 to 20 and so on until the user changes it. RankStep reads this value later
            ' under the same caption.
            FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.RankStep, 10, eAttribute, Lexicon.GetLexiconText("RankStep")))

        End Sub

        ''' <summary>
        ''' RegisterPrintOptions
        ''' </summary>
        Public Overrides Sub RegisterPrintOptions()

            RegisterDefaultPrintOptions(FilterCriteiraObj)

        End Sub

        ''' <summary>
        ''' RegisterSortGroupOptions
        ''' </summary>
        Public Overrides Sub RegisterSortGroupOptions()

            RegisterDefaultSortGroupOptions(FilterCriteiraObj)

        End Sub

        ''' <summary>
        ''' RegisterSortingOptions
        ''' </summary>
        Public Overrides Sub RegisterSortingOptions()

            ' Both sort keys, number and name, are filled on each detail row from the admin-unit
            ' join.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)

        End Sub
#End Region

#Region "Report Title"


        ''' <summary>
        ''' ReportMainTitle
        ''' </summary>
        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The title carries no detail part, so the chosen step and view do not appear in
                ' it.
                Return GetReportMainTitle(ReportEnum.EmployeesByAge, MainTitleDetailPartEnum.None)
            End Get
        End Property


        ''' <summary>
        ''' ReportSubTitle1
        ''' </summary>
        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                ' This subtitle lists the employee types picked through the multi-selection
                ' options.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        ''' <summary>
        ''' ReportSubTitle2
        ''' </summary>
        Public Overrides ReadOnly Property ReportSubTitle2() As String

            Get
                ' This subtitle shows the status chosen through AddEmployeeStatusOption in
                ' RegisterOtherOptions.
                Return GetSubTitle(SubTitle2Enum.EmployeesStatus)
            End Get

        End Property


#End Region


    End Class
End Namespace
