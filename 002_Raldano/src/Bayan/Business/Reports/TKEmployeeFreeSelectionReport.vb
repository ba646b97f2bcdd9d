' Defines a time-keeping employee listing in HR mode where the report's columns come from a set of
' dynamic fields. The Register methods declare a from/to date pair, grouping by the admin unit
' levels, occupation and employee, sorting by employee number or name, and the dynamic field list
' produced by FillDynamicFields. getDatasource refuses to run unless cluster, property, session
' and both dates are set. When it does run, it returns the free selection data set as its single
' entry. FillGroupBands lists the group bands in order from property, through the three admin unit
' levels, to occupation.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.TimeKeeping
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
Partial Public Class TKEmployeeFreeSelectionReport : Inherits BaseReportBuilder



    Sub New(ConnectionString As String)
        MyBase.New(ConnectionString)
    End Sub
    ''' <summary>
    ''' Wraps the free selection data in a one-element list. ValidFilters is checked first, and
    ''' ReportException is thrown when it fails.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException()
        End If
        Dim result As New List(Of System.Collections.IEnumerable)
        result.Add(GetFreeSelectionDS)
        Return result
    End Function
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
    Public Overrides Sub RegisterDateOptions()
        ' Both dates are enabled and accept values outside the period. ValidFilters then requires
        ' each one to have a value.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))

        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ToDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Occupation Or GroupByOptions.Employee)

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' DynamicFields is included in the helper flags and is also added explicitly below with
        ' the cells from FillDynamicFields. FillDynamicFields is called at that point, so the cell
        ' list is built each time this method runs.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.DynamicFields)


        FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, BaseRunTimeDataCell)(MultiSelectionArrays.DynamicFields, Nothing, FillDynamicFields, Nothing, Nothing, GetType(Int32)))


    End Sub

    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)


    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption()

        ' The report view choice is registered as an other option whose values come from
        ' ReportType.
        AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)


    End Sub

    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Employee number is registered before employee name, which fixes their order in the
        ' sorting list.
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The title is resolved through the Lexicon by the key Employees, so its wording
            ' depends on the lexicon in use.
            Return Lexicon.GetLexiconText("Employees")
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Is Nothing checks only reject null. An empty cluster, property or session string
            ' still passes, unlike in IsNullOrEmpty. Both dates must have values.
            If ClusterCode Is Nothing OrElse PropertyCode Is Nothing OrElse SessionID Is Nothing OrElse Not FromDate.HasValue OrElse Not ToDate.HasValue Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The list holds general employee cells, then code and name pairs for the three admin unit
    ''' levels and occupation, then personal and time-keeping cells. Only the four name cells are
    ''' marked Selected here.
    ''' </summary>
    Protected Overrides Function FillDynamicFields() As List(Of BaseRunTimeDataCell)
        Dim result As New List(Of BaseRunTimeDataCell)
        result.Add(New Design.EmployeeStartDateRunTimeDataCell)
        result.Add(New Design.EmployeeTypeRunTimeDataCell)
        result.Add(New Design.EmployeeStatusRunTimeDataCell)

        result.Add(New Design.EmployeeUnitLevel1CodeRunTimeDataCell)
        result.Add(New Design.EmployeeUnitLevel1NameRunTimeDataCell With {.Selected = True})
        result.Add(New Design.EmployeeUnitLevel2CodeRunTimeDataCell)
        result.Add(New Design.EmployeeUnitLevel2NameRunTimeDataCell With {.Selected = True})
        result.Add(New Design.EmployeeUnitLevel3CodeRunTimeDataCell)
        result.Add(New Design.EmployeeUnitLevel3NameRunTimeDataCell With {.Selected = True})
        result.Add(New Design.EmployeeOccupationCodeRunTimeDataCell)
        result.Add(New Design.EmployeeOccupationNameRunTimeDataCell With {.Selected = True})

        result.Add(New Design.EmployeeGenderRunTimeDataCell)
        result.Add(New Design.EmployeeMaritalStateRunTimeDataCell)
        result.Add(New Design.EmployeeBirthDateRunTimeDataCell)

        result.Add(New Design.EmployeeAttendanceRecordRunTimeDataCell)
        result.Add(New Design.EmployeeTKNumberRunTimeDataCell)
        'add employee TK number 2 to Full employees report
        result.Add(New Design.EmployeeTKNumber2RunTimeDataCell)
        result.Add(New Design.EmployeeTKShortCodeRunTimeDataCell)
        result.Add(New Design.EmployeeShiftRunTimeDataCell)
        Return result
    End Function


    ''' <summary>
    ''' Bands are added in order from property, through admin unit levels one to three, to
    ''' occupation.
    ''' </summary>
    Protected Overrides Sub FillGroupBands()
        GroupBandList.Add(New PropertyGroupBand)
        GroupBandList.Add(New Level1GroupBand)
        GroupBandList.Add(New Level2GroupBand)
        GroupBandList.Add(New Level3GroupBand)
        GroupBandList.Add(New OccupationGroupBand)
    End Sub


End Class
End Namespace
