' Lists employees with no attendance record for one cluster and property. getDatasource validates
' the two codes and then calls GetEmployeesWithoutAttendanceDS. That method loads employees from
' HR and filters them, left-joins their occupations, inner-joins the filter view and projects each
' match into an EmployeeView. The resulting list goes through the employee helper with the
' three-level view switched on and is returned as the report's single data set. No date options
' are registered, so validation depends only on the cluster and property codes.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities.Extensions
Namespace Daltedex.Business.Reports
Public Class EmployeesWithoutAttendanceReport
    Inherits DaltedexReportBase

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

#Region "Data Sources"
    ''' <summary>
    ''' Each EmployeeView gets one of six names. DisplayAlternateNames picks the alternate or
    ''' primary set, and EmployeeNamesMode picks Full, Standard or, for any other mode, Short. For
    ''' example, DisplayAlternateNames False with mode Standard yields EmployeeStandardName.
    ''' </summary>
    Private Function GetEmployeesWithoutAttendanceDS() As List(Of EmployeeView)
        Dim SK_HR As IQueryable(Of Entities.Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim EmpList As List(Of EmployeeView)
        ' Employees whose AttendanceRecord is True or whose state code is "T" are dropped here.
        ' ToList materialises the result, so the joins below run over an in-memory list.
        Dim empTemp As List(Of Entities.Employee) = (From E As Entities.Employee In SK_HR _
          Where E.AttendanceRecord = False And E.EmployeeStateCode <> "T").ToList
        ' The occupation source is built on the same DataContext as the rest of the report.
        Dim occPrst = New OccupationPrst(DataContext)
        ' DefaultIfEmpty keeps employees whose occupation has no match; O is then Nothing and
        ' OccupationName becomes Nothing. The join to GetFilterView is inner, so an employee stays
        ' only if all five keys match a filter row. The Where repeats the cluster, property,
        ' attendance and state conditions, so rows outside the selected codes are excluded too.
        EmpList = (From E As Entities.Employee In empTemp
                   Group Join O As Entities.Occupation In occPrst.GetAll
                       On E.ClusterCode Equals O.ClusterCode _
                       And E.PropertyCode Equals O.PropertyCode _
                       And E.OccupationCode Equals O.OccupationCode _
                   Into OccGroup = Group
                   From O As Entities.Occupation In OccGroup.DefaultIfEmpty
                   Join F As FilterView In GetFilterView()
                       On E.ClusterCode Equals F.ClusterCode _
                       And E.PropertyCode Equals F.PropertyCode _
                       And E.EmployeeTypeCode Equals F.EmployeeTypeCode _
                       And E.UnitID Equals F.UnitID _
                       And E.EmployeeNumber Equals F.EmployeeNumber
                   Where (E.ClusterCode = ClusterCode _
                          And E.PropertyCode = PropertyCode And E.AttendanceRecord = False And E.EmployeeStateCode <> "T")
                   Select New EmployeeView With {.ClusterCode = E.ClusterCode, _
                                                 .PropertyCode = E.PropertyCode, _
                                                 .EmployeeNumber = E.EmployeeNumber,
                                                 .EmployeeName = If(DisplayAlternateNames,
                                                                    If(EmployeeNamesMode = Raldano.Daltedex.Entities.Extensions.Constants.EmployeeNamesModeEnum.Full,
                                                                        E.EmployeeFullNameAlternate, If(EmployeeNamesMode = Raldano.Daltedex.Entities.Extensions.Constants.EmployeeNamesModeEnum.Standard,
                                                                                                        E.EmployeeStandardNameAlternate, E.EmployeeShortNameAlternate)),
                                                                    If(EmployeeNamesMode = Raldano.Daltedex.Entities.Extensions.Constants.EmployeeNamesModeEnum.Full, E.EmployeeFullName,
                                                            If(EmployeeNamesMode = Raldano.Daltedex.Entities.Extensions.Constants.EmployeeNamesModeEnum.Standard, E.EmployeeStandardName, E.EmployeeShortName))),
                                                 .OccupationCode = E.OccupationCode,
                                                 .OccupationName = If(O Is Nothing OrElse O.OccupationCode Is Nothing, Nothing, If(DisplayAlternateNames, O.OccupationNameAlternate, O.OccupationName)),
                                                 .UnitID = E.UnitID}).ToList

        ' Within this method the local Helper hides the class-level Helper used by the Register
        ' methods. Execute receives the same list object that is returned, so its effect on the
        ' list carries through to the report.
        Dim Helper = GetEmployeeHelperClass(EmpList)
        Helper.ApplyThreeLevelView = True
        Helper.Execute()
        Return EmpList
    End Function

#End Region

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Missing codes throw before any query runs.
        If Not validFilters Then
            Throw New ReportException
        End If
        ' As in the vacation report, exactly one data set is returned.
        Dim result As New List(Of IEnumerable)
        Dim EmployeeDS As List(Of EmployeeView) = GetEmployeesWithoutAttendanceDS()
        result.Add(EmployeeDS)
        Return result
    End Function

    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' Only the two codes are required. Or evaluates both checks, and either one being
            ' empty yields False.
            If String.IsNullOrEmpty(ClusterCode) Or String.IsNullOrEmpty(PropertyCode) Then
                Return False
            End If
            Return True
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
        Return Daltedex.Reports.Functions.GetReprot(Daltedex.Reports.ReportEnum.EmployeesWithoutAttendanceReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' This uses the plain processor, with no extra data cells added.
        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod()
    End Function

    ''' <summary>
    ''' Left empty: the report has no date selection, which matches the None title detail below.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()

    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        RegisterGroupOptions(FilterCriteiraObj, (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee))
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Only employee types are offered for narrowing, unlike the vacation report's three
        ' selections.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
        ' The default options are registered first, and then the Hijri dates option is added on
        ' top.
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption()

    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' None is passed as the detail part because this report takes no date range.
            Return GetReportMainTitle(Daltedex.Reports.ReportEnum.EmployeesWithoutAttendanceReport, MainTitleDetailPartEnum.None)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            ' The EmployeesStatus subtitle goes with the employee status option registered in
            ' RegisterOtherOptions.
            Return GetSubTitle(SubTitle2Enum.EmployeesStatus)
        End Get
    End Property
End Class
End Namespace
