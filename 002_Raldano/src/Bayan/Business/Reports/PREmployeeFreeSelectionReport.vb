' Builds a payroll-mode employee report whose columns the user picks from a list of run-time data
' cells. The Register overrides fill FilterCriteiraObj with a pay-month date, grouping levels,
' multi-selections and single-value lists of gender, marital state, cash and in-kind allowances,
' deductions and sponsors. The lazy code properties read the user's picks back from that same
' object. FillDynamicFields builds the column list and adds a column for the chosen allowance or
' deduction only when one was picked. getDatasource checks ValidFilters first, then returns one
' source from GetFreeSelectionDS.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Business.HR
Imports System.Linq.Dynamic
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.ST

Namespace Bayan.Business.Reports
Partial Public Class PREmployeeFreeSelectionReport
    Inherits BaseReportBuilder
#Region "properties"

    ''' <summary>
    ''' Reads the chosen gender from the filter criteria on first access, looking it up by the
    ''' lexicon text of "Gender", the same name RegisterOtherOptions registers the list under. The
    ''' flag is set before the lookup, so a Nothing result is cached too and the lookup runs once
    ''' per instance; later reads return the cached value even if the filter has changed since.
    ''' </summary>
    Public ReadOnly Property GenderCode As String
        Get
            If Not _GenderCodeHasValue Then
                _GenderCodeHasValue = True
                _GenderCode = Helper.GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Gender"))
            End If
            Return _GenderCode
        End Get
    End Property
    Private _GenderCode As String
    ''' <summary>
    ''' True once the getter has run, whether or not a value was found, which keeps a Nothing result
    ''' from being looked up again.
    ''' </summary>
    Private _GenderCodeHasValue As Boolean
    ''' <summary>
    ''' Same once-only read as GenderCode, keyed by "MaritalState".
    ''' </summary>
    Public ReadOnly Property MaritalStateCode As String
        Get
            If Not _MaritalStateCodeHasValue Then
                _MaritalStateCodeHasValue = True
                _MaritalStateCode = Helper.GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("MaritalState"))
            End If
            Return _MaritalStateCode
        End Get
    End Property
    Private _MaritalStateCode As String
    Private _MaritalStateCodeHasValue As Boolean
    ''' <summary>
    ''' Keyed by "CashAllowane", which must stay spelled exactly as in RegisterOtherOptions for the
    ''' lookup to match; FillDynamicFields adds the cash allowance column only when this is not
    ''' empty.
    ''' </summary>
    Public ReadOnly Property CashAllowaneCode As String
        Get
            If Not _CashAllowaneCodeHasValue Then
                _CashAllowaneCodeHasValue = True
                _CashAllowaneCode = Helper.GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("CashAllowane"))
            End If
            Return _CashAllowaneCode
        End Get
    End Property
    Private _CashAllowaneCode As String
    Private _CashAllowaneCodeHasValue As Boolean
    ''' <summary>
    ''' Keyed by "InkindAllowance"; a non-empty value makes FillDynamicFields add the in-kind
    ''' allowance column.
    ''' </summary>
    Public ReadOnly Property InkindAllowanceCode As String
        Get
            If Not _InkindAllowanceCodeHasValue Then
                _InkindAllowanceCodeHasValue = True
                _InkindAllowanceCode = Helper.GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("InkindAllowance"))
            End If
            Return _InkindAllowanceCode
        End Get
    End Property
    Private _InkindAllowanceCode As String
    Private _InkindAllowanceCodeHasValue As Boolean
    ''' <summary>
    ''' Keyed by "Deduction"; a non-empty value makes FillDynamicFields add the single deduction
    ''' column.
    ''' </summary>
    Public ReadOnly Property DeductionCode As String
        Get
            If Not _DeductionCodeHasValue Then
                _DeductionCodeHasValue = True
                _DeductionCode = Helper.GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Deduction"))
            End If
            Return _DeductionCode
        End Get
    End Property
    Private _DeductionCode As String
    Private _DeductionCodeHasValue As Boolean
    ''' <summary>
    ''' Keyed by "Sponser", with the same spelling as the list registered in RegisterOtherOptions.
    ''' </summary>
    Public ReadOnly Property SponserCode As String
        Get
            If Not _SponserCodeHasValue Then
                _SponserCodeHasValue = True
                _SponserCode = Helper.GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Sponser"))
            End If
            Return _SponserCode
        End Get
    End Property
    Private _SponserCode As String
    Private _SponserCodeHasValue As Boolean

#End Region
#Region "Private Members"

    Public Sub New(ConnectionString As String)
        MyBase.New(ConnectionString)
    End Sub

    Public Class AllowanceView
        Public Property EmployeeNumber As String
        Public Property Inkind As Boolean
        Public Property Cash As Boolean
        Public Property TotalAmount As Decimal
    End Class

    Public Class DeductionView
        Public Property EmployeeNumber As String
        Public Property TotalAmount As String
    End Class

#End Region
    ''' <summary>
    ''' Invalid filters raise ReportException before any query runs; otherwise the result is a
    ''' one-element list holding the free-selection data set.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then Throw New ReportException
        Dim __Sources As New List(Of IEnumerable)
        __Sources.Add(GetFreeSelectionDS())
        Return __Sources
    End Function

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides Sub RegisterDateOptions()
        ' The pay month is the only date choice, enabled and allowed outside the current period;
        ' ValidFilters later checks the chosen value with CheckPayMonth.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The grouping flags are combined with Or into one value that offers three admin-unit
        ' levels, occupation, employee and grade.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Occupation Or GroupByOptions.Employee Or GroupByOptions.Grade)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The helper registers employee types, admin units and dynamic fields. The
        ' DataSourceSelection added next supplies the list built by FillDynamicFields, with
        ' Integer as its value type. Calling FillDynamicFields here reads and caches the allowance
        ' and deduction codes, so their values are fixed from this first call on.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.DynamicFields)
        FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, BaseRunTimeDataCell)(MultiSelectionArrays.DynamicFields, Nothing, FillDynamicFields(), Nothing, Nothing, GetType(Integer)))
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' The single values the report reads, each a list of its table's codes; registered before
        ' RegisterMultiSelectionOptions, whose FillDynamicFields reads the allowances and deduction.
        AddSingleValueOption("Gender", DataContext.Set(Of Entities.Gender)().Where(Function(X) X.ClusterCode = ClusterCode).Select(Function(X) New With {.Key = X.GenderCode, .Value = X.GenderName}).ToList())
        ' Gender and marital state are filtered by cluster only, the remaining lists by cluster
        ' and property. Each list is materialised with ToList as pairs of Key code and Value name.
        AddSingleValueOption("MaritalState", DataContext.Set(Of Entities.MaritalState)().Where(Function(X) X.ClusterCode = ClusterCode).Select(Function(X) New With {.Key = X.MaritalStateCode, .Value = X.MaritalStateNameM}).ToList())
        ' Allowances for the cluster and property are loaded once and split in memory: Inkind
        ' False goes to the cash list and True to the in-kind list, so each allowance appears in
        ' exactly one of them.
        Dim Allowances = DataContext.Set(Of Entities.Allowance)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).ToList()
        AddSingleValueOption("CashAllowane", Allowances.Where(Function(X) Not X.Inkind).Select(Function(X) New With {.Key = X.AllowanceCode, .Value = X.AllowanceName}).ToList())
        AddSingleValueOption("InkindAllowance", Allowances.Where(Function(X) X.Inkind).Select(Function(X) New With {.Key = X.AllowanceCode, .Value = X.AllowanceName}).ToList())
        AddSingleValueOption("Deduction", DataContext.Set(Of Entities.Deduction)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).Select(Function(X) New With {.Key = X.DeductionCode, .Value = X.DeductionName}).ToList())
        AddSingleValueOption("Sponser", DataContext.Set(Of Entities.Sponser)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).Select(Function(X) New With {.Key = X.SponserCode, .Value = X.SponserName}).ToList())
    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.IncludeArchived)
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

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return Lexicon.GetLexiconText("EmployeeInformation")
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Only Nothing is rejected for cluster, property and session, so an empty string
            ' passes here. The pay month must also pass CheckPayMonth.
            If ClusterCode Is Nothing OrElse PropertyCode Is Nothing OrElse SessionID Is Nothing OrElse Not CheckPayMonth(PayMonth) Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Builds the column list in the order the entries are added. Entries built with Selected True
    ''' and SummaryType 13 are marked selected, and the others keep their defaults. Assigning to the
    ''' function name makes the list the return value.
    ''' </summary>
    Protected Overrides Function FillDynamicFields() As List(Of BaseRunTimeDataCell)
        FillDynamicFields = New List(Of BaseRunTimeDataCell)
        FillDynamicFields.Add(New EmployeeBasicSalryRunTimeDataCell() With {.Selected = True, .SummaryType = 13})
        FillDynamicFields.Add(New EmployeeSCAmountRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeDueSalryRunTimeDataCell() With {.Selected = True, .SummaryType = 13})
        FillDynamicFields.Add(New EmployeeActualBasicSalaryRunTimeDataCell() With {.Selected = True, .SummaryType = 13})
        ' Added only when a cash allowance was picked. The caption is the alternate or regular
        ' allowance name, chosen by DisplayAlternateNames. IIf evaluates both arguments, so
        ' ST.GetAllowance runs twice and both names are read. CType turns IIf's Object result into
        ' a String.
        If Not String.IsNullOrEmpty(CashAllowaneCode) Then FillDynamicFields.Add(New EmployeeCashAllowanceRunTimeDataCell(CType(IIf(DisplayAlternateNames, ST.GetAllowance(ClusterCode, PropertyCode, CashAllowaneCode).AllowanceNameAlternate, ST.GetAllowance(ClusterCode, PropertyCode, CashAllowaneCode).AllowanceName), String)) With {.Selected = True, .SummaryType = 13})
        ' Same pattern for the in-kind allowance: the column is added only when a code was picked,
        ' and its caption comes from the same lookup.
        If Not String.IsNullOrEmpty(InkindAllowanceCode) Then FillDynamicFields.Add(New EmployeeInkindAllowanceRunTimeDataCell(CType(IIf(DisplayAlternateNames, ST.GetAllowance(ClusterCode, PropertyCode, InkindAllowanceCode).AllowanceNameAlternate, ST.GetAllowance(ClusterCode, PropertyCode, InkindAllowanceCode).AllowanceName), String)) With {.Selected = True, .SummaryType = 13})
        FillDynamicFields.Add(New EmployeeTotalAllowancesRunTimeDataCell() With {.Selected = True, .SummaryType = 13})
        FillDynamicFields.Add(New EmployeeTotalInKindAllowancesRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGrossSalaryRunTimeDataCell() With {.Selected = True, .SummaryType = 13})
        ' Same pattern through ST.GetDeduction. When no deduction is picked, only the
        ' total-deductions column covers deductions.
        If Not String.IsNullOrEmpty(DeductionCode) Then FillDynamicFields.Add(New EmployeeDeductionRunTimeDataCell(CType(IIf(DisplayAlternateNames, ST.GetDeduction(ClusterCode, PropertyCode, DeductionCode).DeductionNameAlternate, ST.GetDeduction(ClusterCode, PropertyCode, DeductionCode).DeductionName), String)) With {.Selected = True, .SummaryType = 13})
        FillDynamicFields.Add(New EmployeeTotalDeductionsRunTimeDataCell() With {.Selected = True, .SummaryType = 13})
        FillDynamicFields.Add(New EmployeeNetSalaryRunTimeDataCell() With {.Selected = True, .SummaryType = 13})
        ' The remaining fields describe the employee, unit levels, occupation, GOSI, income tax
        ' and housing. None of them sets Selected.
        FillDynamicFields.Add(New EmployeeTypeRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeStatusRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeUnitLevel1CodeRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeUnitLevel1NameRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeUnitLevel2CodeRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeUnitLevel2NameRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeUnitLevel3CodeRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeUnitLevel3NameRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeOccupationCodeRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeOccupationNameRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeStartDateRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGradeRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGenderRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeMaritalStateRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeSuspendSalaryRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGOSIMemberRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGOSINumberRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGOSISalaryRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGOSIEnrollmentDateRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeReturnGOSIRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGOSIEmployeeShareRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeGOSIEmployerShareRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeDeductIncomeTaxRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeReturnIncomeTaxRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeIncomeTaxNumberRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeYearlyHouseRentRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeHouseLoanInterestRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeFixedSCAmountRunTimeDataCell())
        FillDynamicFields.Add(New EmployeeSCPointRunTimeDataCell())
    End Function

    ''' <summary>
    ''' Bands are added in hierarchy order: property, the three unit levels, occupation, then grade.
    ''' </summary>
    Protected Overrides Sub FillGroupBands()
        GroupBandList.Add(New PropertyGroupBand())
        GroupBandList.Add(New Level1GroupBand())
        GroupBandList.Add(New Level2GroupBand())
        GroupBandList.Add(New Level3GroupBand())
        GroupBandList.Add(New OccupationGroupBand())
        GroupBandList.Add(New GradeGroupBand())
    End Sub

End Class
End Namespace
