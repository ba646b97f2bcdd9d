' Builds a pre-employment checklist report that shows, for each active employee in the chosen
' cluster and property, which checklist items are ticked. Each employee is paired with every
' checklist item and marked "X" where a checked entry exists. The rows are then enriched with
' occupation and three-level admin unit data and handed over as a single data source. That data
' source is pivoted by a three-level cross-tab. The remaining overrides register the filter,
' grouping, sorting and print options and supply the titles and the report layout.
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Base.BaseEnums
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Base.BaseDTO
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.Reports
Public Class Pre_EmploymentCheckListReoprt : Inherits DaltedexReportBase

#Region "FilterMode"

    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

#End Region

#Region "Data Source"

    ''' <summary>
    ''' Returns one row per employee and checklist item. The first query builds a Status for each
    ''' pair, and the second query adds names and unit hierarchy from
    ''' EmployeesInThreeLevelAdminUnits.
    ''' </summary>
    Private Function GetPre_EmployeementCheckList() As List(Of Pre_EmployeementCheckListView)

        Dim employees = HR.GetEmployees(ClusterCode, PropertyCode, True)

        Dim EmployeeCheckListPersister As New EmployeeCheckListPrst(DataContext)
        Dim EmploymentCheckListPrsiter As New EmploymentCheckListPrst(DataContext)

        ' Read once so the Where clause tests PreEmploymentCheckListArray only when that
        ' multi-selection is in use; otherwise every checklist item passes.
        Dim PreEmploymentCheckListSelected As Boolean = Me(MultiSelectionArrays.PreEmploymentCheckList)

        ' Every employee is crossed with every checklist definition, so 10 employees and 5 items
        ' give 50 candidate rows. The join on GetFilterView keeps only employees matching the
        ' filter. The group join collects the employee's stored entries for that item, and it
        ' keeps the row even when none exist. Employees with state "T" are dropped. In Status, a
        ' checked entry gives True and so "X", while no checked entry gives False and so "". Two
        ' checked entries for the same employee and item would make SingleOrDefault throw.
        Dim data = From e In employees.AsEnumerable()
                   From EC In EmploymentCheckListPrsiter.GetAll()
                   Join F In GetFilterView()
                   On e.ClusterCode Equals F.ClusterCode And e.PropertyCode Equals F.PropertyCode And
                      e.EmployeeTypeCode Equals F.EmployeeTypeCode And e.UnitID Equals CType(F.UnitID, Integer?) And e.EmployeeNumber Equals F.EmployeeNumber
                   Group Join CL In EmployeeCheckListPersister.GetAll()
                   On e.ClusterCode Equals CL.ClusterCode And e.PropertyCode Equals CL.PropertyCode And
                      e.EmployeeNumber Equals CL.EmployeeNumber And EC.CLCode Equals CL.CLCode
                   Into CLGroup = Group
                   Where e.ClusterCode = ClusterCode _
                   AndAlso e.PropertyCode = PropertyCode _
                          AndAlso If(PreEmploymentCheckListSelected, PreEmploymentCheckListArray.Contains(EC.CLCode), True) _
                          And e.EmployeeStateCode <> "T"
                   Select New Pre_EmployeementCheckListView With {.ClusterCode = e.ClusterCode, .PropertyCode = e.PropertyCode, .EmployeeNumber = e.EmployeeNumber, _
                                                   .Status = If(CLGroup.Where(Function(x) x.ClusterCode = Me.ClusterCode And x.PropertyCode = Me.PropertyCode And x.EmployeeNumber = e.EmployeeNumber And x.CLCode = EC.CLCode And x.Checked = True).Select(Function(x) x.Checked).SingleOrDefault = True, "X", ""), _
                                                   .CHeckListName = If(DisplayAlternateNames = True, EC.CLNameAlternate, EC.CLName), .CheckListCode = EC.CLCode}



        Dim DataResult As List(Of Reports.ReportViews.Pre_EmployeementCheckListView)

        ' The inner join drops any row whose employee is missing from
        ' EmployeesInThreeLevelAdminUnits. Identity, name, occupation and the three levels of unit
        ' codes, names and record orders come from that set, and only Status and the checklist
        ' fields come from the first query.
        DataResult = (From w In data
                      Join E In EmployeesInThreeLevelAdminUnits
                On w.ClusterCode Equals E.ClusterCode And w.PropertyCode Equals E.PropertyCode And
                   w.EmployeeNumber Equals E.EmployeeNumber
                      Select New Pre_EmployeementCheckListView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, _
                                                                     .EmployeeNumber = E.EmployeeNumber, .EmployeeName = E.EmployeeName, _
                                                                     .OccupationCode = E.OccupationCode, .OccupationName = E.OccupationName, _
                                                                     .UnitCode = E.UnitCode, .UnitName = E.UnitName, .RecordOrder = E.RecordOrder, _
                                                                       .Level1UnitCode = E.Level1UnitCode, .Level1UnitName = E.Level1UnitName, .Level1RecordOrder = E.Level1RecordOrder, _
                                                                       .Level2UnitCode = E.Level2UnitCode, .Level2UnitName = E.Level2UnitName, .Level2RecordOrder = E.Level2RecordOrder, _
                                                                       .Level3UnitCode = E.Level3UnitCode, .Level3UnitName = E.Level3UnitName, .Level3RecordOrder = E.Level3RecordOrder, _
                                                                        .Status = w.Status, .CheckListCode = w.CheckListCode, .CHeckListName = w.CHeckListName}).ToList()

        Return DataResult
    End Function

    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        ' Stops before any query runs when the cluster, property or session is missing.
        If Not Me.ValidFilters Then
            Throw New ReportException()
        End If
        Dim ListDatasource As New List(Of System.Collections.IEnumerable)
        Dim Pre_EmployeementCheckListViewList = GetPre_EmployeementCheckList()


        ' The report receives exactly one data source, the checklist rows.
        ListDatasource.Add(Pre_EmployeementCheckListViewList)
        Return ListDatasource

    End Function

    ''' <summary>
    ''' All three of ClusterCode, PropertyCode and SessionID must be non-empty;
    ''' GetPre_EmployeementCheckList relies on the first two in its Where clause.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse _
                         String.IsNullOrEmpty(PropertyCode) _
                         OrElse String.IsNullOrEmpty(SessionID) Then

                Return False
            End If

            Return True
        End Get
    End Property

#End Region

#Region "Constructors"

    Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub

#End Region

#Region "LoadMasterPage"

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "LoadReport"

    Public Overrides Function LoadReport() As Byte()
        ' Layout bytes are looked up by the same ReportEnum value used for the main title.
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.Pre_EmployeeCheckList)

    End Function

#End Region

#Region "LoadStyles"

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "GetProcessMethod"

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        Dim ThreeLevelCrossTabFilterList As New List(Of String())

        ' One cross-tab specification naming the Status field, with 1 and 3 passed as strings.
        ThreeLevelCrossTabFilterList.Add(New String() {"Status", 1.ToString, 3.ToString})

        Return New ThreeLevelAndEmployeeCrossTab(ThreeLevelCrossTabFilterList, False)
    End Function

#End Region

#Region "Register Options"

    ''' <summary>
    ''' No date options are registered for this report.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()

    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' Grouping is limited to the three admin unit levels and the employee, matching the level
        ' fields filled in the second query.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel _
                                    Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Registering PreEmploymentCheckList is what makes the
        ' Me(MultiSelectionArrays.PreEmploymentCheckList) check in the data query meaningful.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.PreEmploymentCheckList)

    End Sub

    Public Overrides Sub RegisterOptions()
        ' Adds group headers on every page and Hijri dates as user options.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()

    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)

    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Rows can be sorted by employee number or by employee name.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)

    End Sub

#End Region

#Region "Report Title"

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The main title carries the pay-month detail part.
            Return GetReportMainTitle(ReportEnum.Pre_EmployeeCheckList, MainTitleDetailPartEnum.PayMonth)


        End Get
    End Property
#End Region

#Region "ReportSubTitle1"

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            ' The first subtitle describes the selected employee types.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
#End Region


End Class
End Namespace
