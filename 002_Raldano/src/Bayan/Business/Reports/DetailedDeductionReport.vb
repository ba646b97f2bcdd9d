' Builds the data for a payroll report that lists social security deduction members for the
' selected pay month, compared against the pay month before it. getDatasource first checks the
' filters, then GetDetailDeductionDS calls the shared GetSocialSecurityMemberListDS. That method
' loads the deduction rows for both months, joins them to the three-level monthly payroll rows,
' and tags each row as current, new or left. The caller then drops the left rows and blanks the
' status of the rest. The Register overrides and title properties set up the filter screen and
' report header, and LoadReport supplies the layout bytes.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Entities
Imports System.Data.Entity
Namespace Bayan.Business.Reports
Public Class DetailedDeductionReport
    Inherits BayanReportBase
    ''' <summary>
    ''' Marks the report as payroll-filtered, so the filters are expected to carry a pay month,
    ''' which ValidFilters checks.
    ''' </summary>
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property
    ''' <summary>
    ''' Returns a single-element list whose only entry is the member rows, so the report binds
    ''' exactly one dataset.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Stops before any database work when the required cluster, property, session or pay month
        ' filters are missing or invalid.
        If Me.ValidFilters = False Then
            Throw New Entities.Extensions.ReportException
        End If

        Dim DataSource As New List(Of System.Collections.IEnumerable)
        Dim List As List(Of SSMembersListView) = GetDetailDeductionDS()
        DataSource.Add(List)

        Return DataSource
    End Function
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        ' The layout bytes come from the Sup_Sheet report entry, while the title below uses the
        ' Detailed_Deduction entry.
        Dim report() As Byte = Functions.GetReprot(ReportEnum.Sup_Sheet)
        Return report
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' All three codes must be non-empty and the pay month must pass CheckPayMonth; the
            ' first failed check returns False without running the rest.
            If (String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode)) OrElse String.IsNullOrEmpty(Me.SessionID) Then
                Return False
            ElseIf Me.CheckPayMonth(Me.PayMonth) = False Then
                Return False
            End If
            Return True
        End Get
    End Property


    Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
    ''' <summary>
    ''' Narrows the shared member list to employees still deducted in the selected month, with no
    ''' status text on them.
    ''' </summary>
    Private Function GetDetailDeductionDS() As System.Collections.Generic.List(Of ReportViews.SSMembersListView)
        Dim CurrentEmployees As List(Of SSMembersListView)

        ' Fills the instance's considered pay months for the selected month and then appends the
        ' previous one; the shared method below builds its own local month list instead.
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        ConsideredPayrollMonths.Add(GetPrevPayMonth)

        ' Passes the three-level monthly payroll rows that the shared method joins each deduction
        ' row against to get unit, occupation, name and salary data.
        Dim SSList As List(Of SSMembersListView) = GetSocialSecurityMemberListDS(Me.DataContext, Me.Lexicon, Me.ClusterCode, Me.PropertyCode, Me.PayMonth, DisplayAlternateNames, EmployeeNamesMode, Me(MultiSelectionArrays.EmployeeTypes), Me.EmployeeTypesArray, Me(MultiSelectionArrays.Employees), Me.EmployeesArray, Me(MultiSelectionArrays.AdminUnits), Me.AdminUnitsArray, Me(MultiSelectionArrays.Occupations), Me.OccupationsArray, Me.MonthlyPayRollInThreeLevelAdminUnits)


        'Remove Terminated Employees
        Dim TerminatedEmpLString As String = Lexicon.GetLexiconText("TerminatedEmployees")
        ' Matches the same lexicon text the shared method writes for left employees. For example,
        ' with previous members {A, B} and current members {B, C}, the tagged rows are B current,
        ' C new and A left, and only B and C remain after this filter.
        CurrentEmployees = (SSList.Where(Function(x) x.RecordStatus <> TerminatedEmpLString)).ToList

        'Clear Record status for the remaining employees
        For Each e In CurrentEmployees
            ' Blanks the status after filtering, so current and new members print alike.
            e.RecordStatus = ""
        Next


        'Return the result
        Return CurrentEmployees
    End Function


    ''' <summary>
    ''' Shared, so it needs no report instance; every query runs through the persistence classes
    ''' built on the supplied DataContext.
    ''' </summary>
    Public Shared Function GetSocialSecurityMemberListDS(ByRef DataContext As System.Data.Entity.DbContext, ByRef Lexicon As Lexicon, ClusterCode As String, PropertyCode As String, PayrollMonth As String, DispalyAlternateNames As Boolean, EmployeeNamesMode As EmployeeNamesModeEnum, ConsiderEmployeeTypesArray As Boolean, EmployeeTypesArray As List(Of String), ConsiderEmployeesArray As Boolean, EmployeesArray As List(Of String), ConsiderAdminUnitArray As Boolean, AdminUnitsArray As List(Of Integer), ConsiderOccupationsArray As Boolean, OccupationsArray As List(Of String), MonthlyPayrollInThreeLevels As List(Of ReportViews.MonthlyPayrollEmployeeView)) As List(Of ReportViews.SSMembersListView)
        Dim MonthlyPayrollDeductionPrst As New Persistence.DBContext.MonthlyPayrollDeductionPrst(DataContext)
        Dim MonthlyPayrollPrst As New Persistence.DBContext.MonthlyPayrollPrst(DataContext)
        Dim PropertySignificantDeductionPrst As New Persistence.DBContext.PropertySignificantDeductionPrst(DataContext)
        Dim PropertyPrst As New Persistence.DBContext.PropertyPrst(DataContext)
        Dim CurrencyPrst As New Persistence.DBContext.CurrencyPrst(DataContext)
        Dim PayrollMonthPrst As New Persistence.DBContext.PayrollMonthPrst(DataContext)
        Dim StartDate As Date = Now

        ' Get parameters
        Dim CurrentEmployees As String = Lexicon.GetLexiconText("CurrentEmployees")
        Dim NewEmployees As String = Lexicon.GetLexiconText("NewEmployeesRecord")
        Dim LeftEmployees As String = Lexicon.GetLexiconText("TerminatedEmployees")

        ' SingleOrDefault expects at most one pay month per cluster, property and month code; when
        ' none matches, the date falls back to the Date default.
        Dim PayrollMonthFirstDate As Date = (From PM In PayrollMonthPrst.GetAll Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And PM.PayMonth = PayrollMonth Select PM.FirstDate).SingleOrDefault
        ' The previous month is the latest pay month of the same property whose first date comes
        ' before the selected month's first date.
        Dim PrevMonth As String = (From PM In PayrollMonthPrst.GetAll Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And PM.FirstDate < PayrollMonthFirstDate).OrderByDescending(Function(PM) PM.FirstDate).Select(Function(PM) PM.PayMonth).FirstOrDefault

        Dim ConsideredPayrollMonths As List(Of String) = New List(Of String)
        ConsideredPayrollMonths.Add(PayrollMonth)
        ' Only deductions for these two months are loaded, which lets one query serve both the
        ' current and previous member lists.
        ConsideredPayrollMonths.Add(PrevMonth)

        ' Select SalaryScale DecimalType to be rounded since DB rounds after conversion but editor displays rounded before conversion
        Dim Property_ = PropertyPrst.GetAll.Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode).SingleOrDefault
        ' Assumes exactly one property matches, since its country's local currency sets the number
        ' format.
        Dim CurrencyCode As String = Property_.Country.LocalCurrencyCode
        Dim DecimalCount As Integer = (CurrencyPrst.GetAll.Where(Function(C) C.CurrencyCode = CurrencyCode).Select(Function(C) C.CurrencyDecimals)).SingleOrDefault
        ' Builds a format with one zero per currency decimal; for example, a DecimalCount of 2
        ' gives "#,##0.00".
        Dim LocalCurrencyFormat As String = "#,##0." & New String(CChar("0"), DecimalCount)
        ' Picks the deduction code that the property registers under key "SSD"; only deductions
        ' with this code are counted as memberships.
        Dim DeductionCode As String = (PropertySignificantDeductionPrst.GetAll.Where(Function(PSD) PSD.ClusterCode = ClusterCode And PSD.PropertyCode = PropertyCode And PSD.DeductionKey = "SSD").Select(Function(PSD) PSD.DeductionCode)).SingleOrDefault

        'Get Members with Deduction Amount
        Dim MonthlyDeductions = (From MD In MonthlyPayrollDeductionPrst.GetAll Where MD.ClusterCode = ClusterCode And MD.PropertyCode = PropertyCode And MD.DeductionCode = DeductionCode And ConsideredPayrollMonths.Contains(MD.PayMonth)).ToList

        ' Prev Month SS Members
        Dim PrevMonthSSMembers As List(Of String) = (From D In MonthlyDeductions Where D.PayMonth = PrevMonth Select D.EmployeeNumber).ToList

        ' Current Month SS Members
        Dim CurrentMonthSSMember As List(Of String) = (From D In MonthlyDeductions Where D.PayMonth = PayrollMonth Select D.EmployeeNumber).ToList

        ''' Section: Get SS Member List

        'Get Members in Monthly Payroll in the opened payroll month
        Dim SSList As List(Of SSMembersListView) = (From MD In MonthlyDeductions Join MPA In MonthlyPayrollInThreeLevels On MD.ClusterCode Equals MPA.ClusterCode And MD.PropertyCode Equals MPA.PropertyCode And MD.EmployeeNumber Equals MPA.EmployeeNumber And MD.PayMonth Equals MPA.PayMonth Where MD.ClusterCode = ClusterCode And MD.PropertyCode = PropertyCode Select New SSMembersListView With {.ClusterCode = MD.ClusterCode, .PropertyCode = MD.PropertyCode, .EmployeeNumber = MD.EmployeeNumber, .UnitCode = MPA.UnitCode, .UnitName = MPA.UnitName, .RecordOrder = MPA.RecordOrder, .Level1UnitCode = MPA.Level1UnitCode, .Level1UnitName = MPA.Level1UnitName, .Level1RecordOrder = MPA.Level1RecordOrder, .Level2UnitCode = MPA.Level2UnitCode, .Level2UnitName = MPA.Level2UnitName, .Level2RecordOrder = MPA.Level2RecordOrder, .Level3UnitCode = MPA.Level3UnitCode, .Level3UnitName = MPA.Level3UnitName, .Level3RecordOrder = MPA.Level3RecordOrder, .OccupationCode = MPA.OccupationCode, .OccupationName = MPA.OccupationName, .EmployeeName = MPA.EmployeeName, .CurrencyCode = MPA.CurrencyCode, .LocalCurrencyFormat = LocalCurrencyFormat, _
                                                                   .EmployeeShareAmount = If(MD.TotalAmount Is Nothing, 0, MPA.ExchangeRate * MD.TotalAmount), .EmployerShareAmount = If(MD.EmployerShareAmount Is Nothing, 0, MPA.ExchangeRate * MD.EmployerShareAmount), .SSSalary = MPA.SSSalary * MPA.ExchangeRate, .GrossSalary = MPA.GrossSalary * MPA.ExchangeRate, .SSNumber = MPA.SSNumber, .BothShares = .EmployeeShareAmount + .EmployerShareAmount, .PayMonth = MD.PayMonth}).ToList

        ' Set Current Member List
        Dim CurrentSSList = (From E In SSList Select E)

        'Updating Record Status
        Dim NewSSList As New List(Of SSMembersListView)
        Dim TerminatedSSList As New List(Of SSMembersListView)
        Dim CurrentSSList1 As New List(Of SSMembersListView)
        Dim SSList1 As New List(Of SSMembersListView)

        ' Each SSList row comes from a deduction row joined to the payroll row for the same
        ' employee and month, so deductions without a payroll match never appear. Amounts are
        ' multiplied by the payroll exchange rate, and null totals become 0. For example, a total
        ' of 100 at rate 3.75 becomes 375, and BothShares adds the two converted shares.
        For Each E In SSList

            ' The branch order matters: any selected-month row takes one of the first two
            ' branches, so only previous-month rows can reach the third. A previous-month row
            ' whose employee is still deducted now matches no branch and is dropped.
            If E.PayMonth = PayrollMonth AndAlso PrevMonthSSMembers.Contains(E.EmployeeNumber) Then
                ' Update Current Records in the opened month
                Dim CurrentPayroll As SSMembersListView = E
                CurrentPayroll.RecordStatus = CurrentEmployees
                NewSSList.Add(CurrentPayroll)
            ElseIf E.PayMonth = PayrollMonth AndAlso PrevMonthSSMembers.Contains(E.EmployeeNumber) = False Then
                ' Update New Started Records in the opened month "Current"
                Dim NewPayroll As SSMembersListView = E
                NewPayroll.RecordStatus = NewEmployees
                ' Rows tagged as new go into TerminatedSSList despite its name; the combine step
                ' below only uses the lists for ordering.
                TerminatedSSList.Add(NewPayroll)
            ElseIf E.PayMonth = PrevMonth AndAlso CurrentMonthSSMember.Contains(E.EmployeeNumber) = False Then
                ' Update Left Employees in the opened month Fetched From Prev Month
                Dim LeftPayroll As SSMembersListView = E
                LeftPayroll.RecordStatus = LeftEmployees
                ' Rows tagged as left go into CurrentSSList1 and carry the previous month's
                ' amounts.
                CurrentSSList1.Add(LeftPayroll)
            End If

        Next

        ' Combine Result Members
        SSList1.AddRange(NewSSList)
        ' The combined order is current members first, then new members, then left members.
        SSList1.AddRange(TerminatedSSList)
        SSList1.AddRange(CurrentSSList1)

        Dim EndDate As Date = Now
        Dim ElapsedTime As Double = (EndDate - StartDate).TotalMilliseconds

        Return SSList1
    End Function
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' Supplies the processing method that groups rows by three admin-unit levels and sorts by
        ' employee, matching the grouping options registered below.
        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
    End Function
    Public Overrides Sub RegisterDateOptions()
        ' Offers loan-period date selection and accepts dates outside the period.
        Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ByLoanPeriod, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' The group options are bit flags combined with Or: the three admin-unit levels plus
        ' employee.
        Me.RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Only employee types and admin units are offered for multi-selection on the filter
        ' screen.
        Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub
    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(Me.FilterCriteiraObj)
        ' Adds the Hijri dates option on top of the defaults registered just before it.
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)

    End Sub
    Public Overrides Sub RegisterOtherOptions()

    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)

    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)


    End Sub
    Public Overrides Sub RegisterSortingOptions()
        ' Registers employee number before employee name as the two available sort options.
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
    Public Overrides Sub RegisterVariables()
        ' Registers the SSMemberList report variable with an initial value of False.
        ReportVariables.Add("SSMemberList", False)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The title combines the Detailed_Deduction report name with the selected pay month.
            Return Me.GetReportMainTitle(ReportEnum.Detailed_Deduction, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            ' The first subtitle shows the selected employee types, and the second shows the
            ' document status.
            Return Me.GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return Me.GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

    Dim _PrePayMonth As String


End Class
End Namespace
