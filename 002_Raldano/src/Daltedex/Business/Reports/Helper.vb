' Builds the selectable option lists on a FilterCriteira report filter and reads the stored
' choices back from it. The Register and AddToFilterCriteiraObj methods fill a selection object's
' DataSource with key/text pairs. The text comes from GetResourceText for the enum member. They
' also set TextField to "Value", ValueField to "Key" and ValueType to Integer, so a bound control
' can show the text and use the integer key. The Get and IsOptionSelected methods find entries by
' enum key in DateSelectionList, MultiSelectionList or OtherOptionsSelectionList, or scan a
' selection's Value, and turn what is stored into an enum, date, string or Boolean. The two format
' helpers work without any filter object.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports
Partial Public Module Helper

    Public Const Archive As String = "A"

#Region "Formats"
    ''' <summary>
    ''' Returns a composite format string with a {0} placeholder for String.Format style use.
    ''' Decimal takes its number of decimal places from Arg1 as text: Arg1 "3" gives
    ''' "{0:#,##0.000}", so 1234.5 formats as 1,234.500 in a culture that groups with commas. A
    ''' non-numeric Arg1 makes CInt throw. Any format not listed returns Nothing.
    ''' </summary>
    Public Function GetStringFormat(Format As StringFormatEnum, Optional Arg1 As String = Nothing) As String
        Select Case Format
            Case StringFormatEnum.Amount
                ' N is the standard numeric format, which uses group separators and the current
                ' culture's default number of decimals.
                Return "{0:N}"
            Case StringFormatEnum.Date, StringFormatEnum.DateFormat
                ' Date and DateFormat share one pattern; in a custom date format the / is replaced
                ' by the current culture's date separator.
                Return "{0:dd/MM/yyyy}"
            Case StringFormatEnum.Decimal
                Return "{0:#,##0." & New String("0"c, CInt(Arg1)) & "}"
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Offers the same choices as GetStringFormat but returns the bare format, without braces or
    ''' placeholder, for APIs that take the format alone such as ToString(format). Keep both methods
    ''' in step when adding a format.
    ''' </summary>
    Public Function GetStringFormatExpression(Format As StringFormatEnum, Optional Arg1 As String = Nothing) As String
        Select Case Format
            Case StringFormatEnum.Amount
                Return "N"
            Case StringFormatEnum.Date, StringFormatEnum.DateFormat
                Return "dd/MM/yyyy"
            Case StringFormatEnum.Decimal
                Return "#,##0." & New String("0"c, CInt(Arg1))
        End Select
        Return Nothing
    End Function

#End Region

#Region "Filter"

    ''' <summary>
    ''' Adds one multi-selection entry for each flag set in MultiSelectionArrays, keyed by that
    ''' flag. The second type argument of DataSourceSelection is the item type that entry's list
    ''' holds. Entries are added in the order of the checks below. Nothing looks for existing
    ''' entries, so calling this twice with the same flag adds that key twice, and
    ''' ConsiderSelectionArray then reads only the first.
    ''' </summary>
    Public Sub RegisterMultiSelectionOptions(ByRef FilterCriteiraObj As FilterCriteira, MultiSelectionArrays As MultiSelectionArrays)
        ' Each line is a bitwise membership test: passing AdminUnits Or Employees matches this
        ' check and the next one, adding two entries.
        If (MultiSelectionArrays And MultiSelectionArrays.AdminUnits) = MultiSelectionArrays.AdminUnits Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.AdminUnits))

        If (MultiSelectionArrays And MultiSelectionArrays.Employees) = MultiSelectionArrays.Employees Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.Employees))

        If (MultiSelectionArrays And MultiSelectionArrays.EmployeeTypes) = MultiSelectionArrays.EmployeeTypes Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, EmployeeType)(MultiSelectionArrays.EmployeeTypes))

        If (MultiSelectionArrays And MultiSelectionArrays.DependantTypes) = MultiSelectionArrays.DependantTypes Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DependantType)(MultiSelectionArrays.DependantTypes))

        If (MultiSelectionArrays And MultiSelectionArrays.VacationTypes) = MultiSelectionArrays.VacationTypes Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, VacationType)(MultiSelectionArrays.VacationTypes))

        If (MultiSelectionArrays And MultiSelectionArrays.BankBranches) = MultiSelectionArrays.BankBranches Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.BankBranches))

        If (MultiSelectionArrays And MultiSelectionArrays.Deductions) = MultiSelectionArrays.Deductions Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Deduction)(MultiSelectionArrays.Deductions))

        If (MultiSelectionArrays And MultiSelectionArrays.Allowances) = MultiSelectionArrays.Allowances Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Allowance)(MultiSelectionArrays.Allowances))

        If (MultiSelectionArrays And MultiSelectionArrays.CustodyItems) = MultiSelectionArrays.CustodyItems Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, CustodyItem)(MultiSelectionArrays.CustodyItems))

        If (MultiSelectionArrays And MultiSelectionArrays.PreEmploymentCheckList) = MultiSelectionArrays.PreEmploymentCheckList Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, EmploymentCheckList)(MultiSelectionArrays.PreEmploymentCheckList))

        If (MultiSelectionArrays And MultiSelectionArrays.Degrees) = MultiSelectionArrays.Degrees Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, Degree)(MultiSelectionArrays.Degrees))

        If (MultiSelectionArrays And MultiSelectionArrays.AuditLogs) = MultiSelectionArrays.AuditLogs Then FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, AuditLogTable)(MultiSelectionArrays.AuditLogs))

        If (MultiSelectionArrays And MultiSelectionArrays.DynamicFields) = MultiSelectionArrays.DynamicFields Then
        End If
    End Sub

    ''' <summary>
    ''' Fills the grouping choices with the GroupByOptions members present in the flags argument and
    ''' makes the first one found the default Value.
    ''' </summary>
    Public Sub RegisterGroupingOptions(ByRef FilterCriteiraObj As FilterCriteira, GroupByOptions As GroupByOptions)

        Dim FirstValueIsSet As Boolean = False

        ' A zero argument (Nothing for an enum) leaves the DataSource untouched, and the loop then
        ' adds nothing either. A nonzero argument replaces any existing DataSource, so earlier
        ' grouping entries are discarded.
        If GroupByOptions <> Nothing Then
            FilterCriteiraObj.GroupingSelectionOption.DataSource = New List(Of KeyValuePair(Of Integer, String))
            FilterCriteiraObj.GroupingSelectionOption.TextField = "Value"
            FilterCriteiraObj.GroupingSelectionOption.ValueField = "Key"
            FilterCriteiraObj.GroupingSelectionOption.ValueType = GetType(Integer)
        End If
        ' This fixed order, not the enum's numeric order, decides the display order and which item
        ' becomes the default: passing Bank Or Employee lists Employee first and selects it.
        Dim List As New List(Of GroupByOptions)
        List.Add(GroupByOptions.Employee)
        List.Add(GroupByOptions.AdminUnitFirstLevel)
        List.Add(GroupByOptions.AdminUnitSecondLevel)
        List.Add(GroupByOptions.AdminUnitThirdLevel)
        List.Add(GroupByOptions.Document)
        List.Add(GroupByOptions.Bank)
        List.Add(GroupByOptions.BankBranch)
        List.Add(GroupByOptions.AccountNumber)
        List.Add(GroupByOptions.Dependant)
        List.Add(GroupByOptions.Occupation)

        For Each item In List
            ' The And result converts to True whenever it is nonzero, so an item counts as chosen
            ' when it shares a bit with the argument.
            If GroupByOptions And item Then
                If item = GroupByOptions.AdminUnitFirstLevel Then
                End If
                FilterCriteiraObj.GroupingSelectionOption.DataSource.Add(New KeyValuePair(Of Integer, String)(item, GetResourceText(Of GroupByOptions)(item)))

                ' Only the first matching item in the list order sets Value; later matches are
                ' listed but not preselected.
                If Not FirstValueIsSet Then
                    FilterCriteiraObj.GroupingSelectionOption.Value = item
                    FirstValueIsSet = True
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the print options list with three fixed entries whose keys are the literal numbers
    ''' 1, 2 and 3 in list order. Each entry shows the resource text of its PrintOptions member.
    ''' </summary>
    Public Sub RegisterDefaultPrintOptions(ByRef FilterCriteiraObj As FilterCriteira)
        Dim List As New List(Of KeyValuePair(Of Integer, String))
        List.Add(New KeyValuePair(Of Integer, String)(1, GetResourceText(Of PrintOptions)(PrintOptions.PrintInColors)))
        List.Add(New KeyValuePair(Of Integer, String)(2, GetResourceText(Of PrintOptions)(PrintOptions.HideGridLines)))
        List.Add(New KeyValuePair(Of Integer, String)(3, GetResourceText(Of PrintOptions)(PrintOptions.A3PaperSize)))

        FilterCriteiraObj.PrintOptionsSelection.DataSource = List
        FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
        FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
        FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
    End Sub
    ''' <summary>
    ''' Uses the same shape as RegisterDefaultPrintOptions for the group sort order, where keys 1 to
    ''' 3 pair with Code, Name and RecordOrder.
    ''' </summary>
    Public Sub RegisterDefaultSortGroupOptions(ByRef FilterCriteiraObj As FilterCriteira)
        Dim List As New List(Of KeyValuePair(Of Integer, String))
        List.Add(New KeyValuePair(Of Integer, String)(1, GetResourceText(Of GroupBySortingOptions)(GroupBySortingOptions.Code)))
        List.Add(New KeyValuePair(Of Integer, String)(2, GetResourceText(Of GroupBySortingOptions)(GroupBySortingOptions.Name)))
        List.Add(New KeyValuePair(Of Integer, String)(3, GetResourceText(Of GroupBySortingOptions)(GroupBySortingOptions.RecordOrder)))

        FilterCriteiraObj.SortGroupSelectionOption.DataSource = List
        FilterCriteiraObj.SortGroupSelectionOption.TextField = "Value"
        FilterCriteiraObj.SortGroupSelectionOption.ValueField = "Key"
        FilterCriteiraObj.SortGroupSelectionOption.ValueType = GetType(Integer)
    End Sub

    ''' <summary>
    ''' Sets the general options list to PageBreak and PrintGroupHeadersOnAllPages with keys 1 and
    ''' 2. It replaces rather than appends, so call it before any AddToFilterCriteiraObj for
    ''' OptionsEnum, or the entries added there are lost.
    ''' </summary>
    Public Sub RegisterDefualtOptions(ByRef FilterCriteiraObj As FilterCriteira)
        Dim List As New List(Of KeyValuePair(Of Integer, String))
        List.Add(New KeyValuePair(Of Integer, String)(1, GetResourceText(Of OptionsEnum)(OptionsEnum.PageBreak)))
        List.Add(New KeyValuePair(Of Integer, String)(2, GetResourceText(Of OptionsEnum)(OptionsEnum.PrintGroupHeadersOnAllPages)))

        FilterCriteiraObj.OptionsSelection.DataSource = List
        FilterCriteiraObj.OptionsSelection.TextField = "Value"
        FilterCriteiraObj.OptionsSelection.ValueField = "Key"
        FilterCriteiraObj.OptionsSelection.ValueType = GetType(Integer)
    End Sub


    ''' <summary>
    ''' Appends one option keyed by the enum's integer value, creating the list and its binding
    ''' fields on first use. Nothing checks for duplicates, so adding the same member twice shows it
    ''' twice. After RegisterDefualtOptions the list already exists, so a later call for YTD makes a
    ''' third entry.
    ''' </summary>
    Public Sub AddToFilterCriteiraObj(ByRef FilterCriteiraObj As FilterCriteira, OptionEnum As OptionsEnum)
        If FilterCriteiraObj.OptionsSelection.DataSource Is Nothing Then
            FilterCriteiraObj.OptionsSelection.DataSource = New List(Of KeyValuePair(Of Integer, String))
            FilterCriteiraObj.OptionsSelection.TextField = "Value"
            FilterCriteiraObj.OptionsSelection.ValueField = "Key"
            FilterCriteiraObj.OptionsSelection.ValueType = GetType(Integer)
        End If
        FilterCriteiraObj.OptionsSelection.DataSource.Add(New KeyValuePair(Of Integer, String)(OptionEnum, GetResourceText(Of OptionsEnum)(OptionEnum)))
    End Sub

    ''' <summary>
    ''' Follows the same create-on-first-use-then-append pattern as the OptionsEnum overload, for
    ''' the sort order list that GetSortByOption reads.
    ''' </summary>
    Public Sub AddToFilterCriteiraObj(ByRef FilterCriteiraObj As FilterCriteira, ReportSortingEnum As ReportSortingOption)
        If FilterCriteiraObj.SortingSelectionOption.DataSource Is Nothing Then
            FilterCriteiraObj.SortingSelectionOption.DataSource = New List(Of KeyValuePair(Of Integer, String))
            FilterCriteiraObj.SortingSelectionOption.TextField = "Value"
            FilterCriteiraObj.SortingSelectionOption.ValueField = "Key"
            FilterCriteiraObj.SortingSelectionOption.ValueType = GetType(Integer)
        End If
        FilterCriteiraObj.SortingSelectionOption.DataSource.Add(New KeyValuePair(Of Integer, String)(ReportSortingEnum, GetResourceText(Of ReportSortingOption)(ReportSortingEnum)))
    End Sub

    ''' <summary>
    ''' This is the print options counterpart; entries added here carry the PrintOptions value as
    ''' their key.
    ''' </summary>
    Public Sub AddToFilterCriteiraObj(ByRef FilterCriteiraObj As FilterCriteira, PrintEnum As PrintOptions)
        If FilterCriteiraObj.PrintOptionsSelection.DataSource Is Nothing Then
            FilterCriteiraObj.PrintOptionsSelection.DataSource = New List(Of KeyValuePair(Of Integer, String))
            FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
            FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
            FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
        End If
        FilterCriteiraObj.PrintOptionsSelection.DataSource.Add(New KeyValuePair(Of Integer, String)(PrintEnum, GetResourceText(Of PrintOptions)(PrintEnum)))
    End Sub

#Region "Multi Selection Options"
    ''' <summary>
    ''' Finds the first MultiSelectionList entry whose Key is the given flag. A flag that was never
    ''' registered gives False; otherwise the entry's Value is returned as the result.
    ''' </summary>
    Public Function ConsiderSelectionArray(ByRef FilterCriteiraObj As FilterCriteira, MultiSelectionArray As MultiSelectionArrays) As Boolean
        Dim FilterSelection As FilterSelection(Of MultiSelectionArrays) = FilterCriteiraObj.MultiSelectionList.FirstOrDefault(Function(o) o.Key = MultiSelectionArray)
        If FilterSelection Is Nothing Then Return False
        Return FilterSelection.Value
    End Function
#End Region

#Region "Group By"
    ''' <summary>
    ''' Returns Nothing when the option object is missing or holds no value. The stored Value (the
    ''' enum, or the Integer key the page stores) is returned as the enum.
    ''' </summary>
    Public Function GetGroupByOption(ByRef FilterCriteiraObj As FilterCriteira) As GroupByOptions?
        If FilterCriteiraObj.GroupingSelectionOption Is Nothing OrElse FilterCriteiraObj.GroupingSelectionOption.Value Is Nothing Then Return Nothing
        Return CType(FilterCriteiraObj.GroupingSelectionOption.Value, GroupByOptions)
    End Function
    ''' <summary>
    ''' GetSortGroupByOption and GetSortByOption follow the same rule as GetGroupByOption, each for
    ''' its own selection object.
    ''' </summary>
    Public Function GetSortGroupByOption(ByRef FilterCriteiraObj As FilterCriteira) As GroupBySortingOptions?
        If FilterCriteiraObj.SortGroupSelectionOption Is Nothing OrElse FilterCriteiraObj.SortGroupSelectionOption.Value Is Nothing Then Return Nothing
        Return CType(FilterCriteiraObj.SortGroupSelectionOption.Value, GroupBySortingOptions)
    End Function
    Public Function GetSortByOption(ByRef FilterCriteiraObj As FilterCriteira) As ReportSortingOption?
        If FilterCriteiraObj.SortingSelectionOption Is Nothing OrElse FilterCriteiraObj.SortingSelectionOption.Value Is Nothing Then Return Nothing
        Return CType(FilterCriteiraObj.SortingSelectionOption.Value, ReportSortingOption)
    End Function
#End Region

#Region "DateSelection"
    ''' <summary>
    ''' This reads the PayMonth entry. It returns Nothing when that entry is absent.
    ''' </summary>
    Public Function GetPayMonth(ByRef FilterCriteiraObj As FilterCriteira) As String
        Dim SelectedItem = FilterCriteiraObj.DateSelectionList.FirstOrDefault(Function(o) o.Key = DateSelectionEnum.PayMonth)
        If SelectedItem Is Nothing Then Return Nothing
        Return SelectedItem.Value
    End Function

    ''' <summary>
    ''' A FromDate entry holding the default Date (New Date, which is 1 January of year 1) counts as
    ''' no date. So such an entry and a missing entry both give Nothing.
    ''' </summary>
    Public Function GetFromDate(ByRef FilterCriteiraObj As FilterCriteira) As Nullable(Of DateTime)
        Dim SelectedItem = FilterCriteiraObj.DateSelectionList.FirstOrDefault(Function(o) o.Key = DateSelectionEnum.FromDate)
        If SelectedItem Is Nothing Then Return Nothing
        If SelectedItem.Value = New Date Then Return Nothing
        Return CType(SelectedItem.Value, Nullable(Of DateTime))
    End Function
    ''' <summary>
    ''' Applies the same rule as GetFromDate to the ToDate entry.
    ''' </summary>
    Public Function GetToDate(ByRef FilterCriteiraObj As FilterCriteira) As Nullable(Of DateTime)
        Dim SelectedItem = FilterCriteiraObj.DateSelectionList.FirstOrDefault(Function(o) o.Key = DateSelectionEnum.ToDate)
        If SelectedItem Is Nothing Then Return Nothing
        If SelectedItem.Value = New Date Then Return Nothing
        Return CType(SelectedItem.Value, Nullable(Of DateTime))
    End Function
    ''' <summary>
    ''' Like GetPayMonth, these return the stored text as is, or Nothing when the entry is absent;
    ''' the value is never parsed here.
    ''' </summary>
    Public Function GetFromPayMonth(ByRef FilterCriteiraObj As FilterCriteira) As String
        Dim SelectedItem = FilterCriteiraObj.DateSelectionList.FirstOrDefault(Function(o) o.Key = DateSelectionEnum.PayMonthFrom)
        If SelectedItem Is Nothing Then Return Nothing
        Return SelectedItem.Value
    End Function
    Public Function GetToPayMonth(ByRef FilterCriteiraObj As FilterCriteira) As String
        Dim SelectedItem = FilterCriteiraObj.DateSelectionList.FirstOrDefault(Function(o) o.Key = DateSelectionEnum.PayMonthTo)
        If SelectedItem Is Nothing Then Return Nothing
        Return SelectedItem.Value
    End Function
    Public Function GetShowOnlyForThisMonth(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Dim SelectedItem = FilterCriteiraObj.DateSelectionList.FirstOrDefault(Function(o) o.Key = DateSelectionEnum.ShowOnlyInThisMonth)
        If SelectedItem Is Nothing Then Throw New System.NotImplementedException
        Return SelectedItem.Value
    End Function


#End Region

#Region "Report View"
    ''' <summary>
    ''' Report view flags are read from the general options selection through IsOptionSelected, so
    ''' each one is False when nothing is selected.
    ''' </summary>
    Public Function GetPageBreak(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.PageBreak)
    End Function
    Public Function GetPrintGroupHeadersOnAllPages(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
    End Function
    Public Function GetReportView(ByRef FilterCriteiraObj As FilterCriteira) As ReportType
        Dim SelectedItem = FilterCriteiraObj.OtherOptionsSelectionList.FirstOrDefault(Function(o) o.Key = OtherOptionsEnum.ReportView)
        If SelectedItem Is Nothing Then Return ReportType.Detailed
        ' An option offered with its list (AddOtherOptionsToFilterCriteiraObj) holds the chosen text; the list gives its key.
        Dim Choices = TryCast(SelectedItem, DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))
        ' If no list text equals the stored value, FirstOrDefault yields a default pair whose Key
        ' is 0. The result is then the ReportType with value 0 rather than an error.
        If Choices IsNot Nothing AndAlso Choices.DataSource IsNot Nothing Then Return CType(Choices.DataSource.FirstOrDefault(Function(D) D.Value = CStr(SelectedItem.Value)).Key, ReportType)
        ' Without a list, the stored Value is converted straight to ReportType, so it must already
        ' be the enum or its number.
        Return CType(SelectedItem.Value, ReportType)
    End Function
    Public Function GetReportMode(ByRef FilterCriteiraObj As FilterCriteira) As ReportModeEnum
        Return GetSelectedOtherOptionValue(Of ReportModeEnum)(FilterCriteiraObj).First
    End Function

    Public Function GetYTD(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.YTD)
    End Function

#End Region

#Region "Options"
    ''' <summary>
    ''' Value holds the selected keys as a collection; each is converted to OptionsEnum and
    ''' compared, and the scan stops at the first match. When Value is Nothing the result is False,
    ''' and an empty collection also ends in False.
    ''' </summary>
    Public Function IsOptionSelected(FilterCriteiraObj As FilterCriteira, OptionValue As OptionsEnum) As Boolean
        If FilterCriteiraObj.OptionsSelection.Value Is Nothing Then Return False
        For Each Item As OptionsEnum In FilterCriteiraObj.OptionsSelection.Value
            If Item = OptionValue Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Runs the same scan as IsOptionSelected over the print options selection, so it matches keys
    ''' against PrintOptions values.
    ''' </summary>
    Public Function IsPrintOptionSelected(FilterCriteiraObj As FilterCriteira, OptionValue As PrintOptions) As Boolean
        If FilterCriteiraObj.PrintOptionsSelection.Value Is Nothing Then Return False
        For Each Item As PrintOptions In FilterCriteiraObj.PrintOptionsSelection.Value
            If Item = OptionValue Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Each wrapper from here on checks a single OptionsEnum member. GetShowHideZeroColumns tests
    ''' HideZeroColumns.
    ''' </summary>
    Public Function GetHijriDates(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Function
    Public Function GetExcludeTerminatedEmployeesUnderPorbation(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.ExcludeTerminatedEmployeesUnderPorbation)
    End Function
    Public Function GetShowTotalTicketBalances(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowTotalTicketBalances)
    End Function
    Public Function GetUseCorporateDate(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.UseCorporateDate)
    End Function
    Public Function GetHideGradeData(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideGradeData)
    End Function
    Public Function GetShowReconciliationAmount(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowReconciliationAmount)
    End Function
    Public Function GetShowHideZeroColumns(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideZeroColumns)
    End Function
    ''' <summary>
    ''' This checks HideZeroRecords, which is a separate member from the HideZeroColumns that
    ''' GetShowHideZeroColumns reads.
    ''' </summary>
    Public Function getHideZeroRecords(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideZeroRecords)

    End Function
    Public Function GetShowInactiveSalaryTransferOnly(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowInactiveSalaryTransferOnly)
    End Function
    Public Function GetShowCashList(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowCashList)
    End Function
    Public Function GetStatisticalVouchTypes(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.StatisticalVouchTypes)
    End Function
    Public Function GetIncludeUnApprovedVacations(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.IncludeUnApprovedVacations)
    End Function
    Public Function GetManualAttendanceRecordsOnly(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.ManualAttendanceRecordsOnly)
    End Function
    Public Function GetShowWorkingDetails(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowWorkingDetails)
    End Function
    ''' <summary>
    ''' Returns True only when EligibleWithNoDeduction is among the selected keys.
    ''' </summary>
    Public Function GetEligibleWithNoDeduction(ByRef FilterCriteiraObj As FilterCriteira) As Boolean
        Return IsOptionSelected(FilterCriteiraObj, OptionsEnum.EligibleWithNoDeduction)
    End Function

#End Region

#End Region


End Module
End Namespace
