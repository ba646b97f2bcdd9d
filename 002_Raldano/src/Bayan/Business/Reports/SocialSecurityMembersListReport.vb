' Builds a payroll report that lists each employee who has the property's social security
' deduction, and labels them as current, new or terminated by comparing the selected pay month
' with the previous one. getDatasource checks the filters, then returns two lists in order: the
' labelled deduction rows and the employee payroll details. Both lists read the shared
' ConsideredPayrollMonths, which the first list fills with the period's pay months plus the
' previous pay month. GetCustomDatasource and GetCustomRelationList give the same two sets to the
' custom report designer. The Register overrides declare the filter, grouping, sorting and print
' options the report offers.
Imports Raldano.Bayan.Business.Reports.ReportFilds.Base.SortGroup
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.MonthlyPayroll
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource
Namespace Bayan.Business.Reports
Public Class SocialSecurityMembersListReport
    Inherits MonthlyPayrollBase
    Private _PreviousPayMonth As String


    Public Overrides ReadOnly Property ReportID As Entities.Extensions.Constants.ReportType
        Get
            Return Entities.Extensions.Constants.ReportType.SocialSecurityMembersListReport
        End Get
    End Property

    Public Overrides ReadOnly Property AllowCustomization As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property DataSetNames As List(Of String)
        Get
            Dim DataSetNamesList As New List(Of String)
            ' The view is created only so that its type name ("SSMembersList") can be used as the
            ' dataset name the report layout binds to.
            Dim SSMembersListView As New Views.BuiltIn.Payroll.SSMembersList
            DataSetNamesList.Add(SSMembersListView.GetType.Name)
            Return DataSetNamesList
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Per ValidFilters, the cluster, property and session must be non-empty and the pay month
        ' must pass CheckPayMonth before any data is read.
        If Not ValidFilters Then
            Throw New Entities.Extensions.ReportException()
        End If
        Dim DataSources As New List(Of IEnumerable)
        ' Order matters: GetSSMembersListDataSource fills ConsideredPayrollMonths, and
        ' GetEmployeeDataSource then reads that list to load payrolls for the same months.
        DataSources.Add(GetSSMembersListDataSource)
        DataSources.Add(GetEmployeeDataSource)
        Return DataSources
    End Function
    Private Function GetSSMembersListDataSource() As List(Of Views.BuiltIn.Payroll.SSMembersList)
        ' The previous pay month is added after the period's months are built, so the deduction
        ' query also returns last month's rows that are needed to spot new and terminated members.
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        ConsideredPayrollMonths.Add(GetPreviousPayMonth)
        Dim MonthlyPayrollDeductions = FunctionsModule.GetMonthlyPayrollDeductions(Me.DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, GetFilterView(True))
        Dim CurrentEmployeesText = Me.Lexicon.GetLexiconText("CurrentEmployees")
        Dim NewEmployeesRecordText = Me.Lexicon.GetLexiconText("NewEmployeesRecord")
        Dim TerminatedEmployeesText = Me.Lexicon.GetLexiconText("TerminatedEmployees")
        Dim lastCurrencyFormat = GetLocalCurrency(Me.DataContext, ClusterCode, PropertyCode).CurrencyFormat
        ' The property record may be null, so the alternate language code stays Nothing unless
        ' both the property and its preference exist.
        Dim lastAlternateForeignCurrencyCode = Me.ST.GetProperty(ClusterCode, PropertyCode)
        Dim AlternateForeignCurrencyCode As String = Nothing
        If lastAlternateForeignCurrencyCode?.PropertyPreference IsNot Nothing Then
            AlternateForeignCurrencyCode = lastAlternateForeignCurrencyCode.PropertyPreference.AlternateLanguageCode
        End If
        ' The deduction registered under the key "SSD" for this property is the only deduction
        ' code the report keeps.
        Dim SocialSecurityCode = Me.ST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "SSD").DeductionCode
        Dim LastPayMonth = GetPreviousPayMonth
        ' Employee numbers that had the deduction in the previous month. A current-month row whose
        ' employee is missing here is marked as new.
        Dim Result = (From MonthlyPayrollDeduction In MonthlyPayrollDeductions
                    Where (MonthlyPayrollDeduction.PayMonth = LastPayMonth) And (MonthlyPayrollDeduction.DeductionCode = SocialSecurityCode)
                    Select MonthlyPayrollDeduction.EmployeeNumber).ToList()
        ' Employee numbers that have the deduction in the selected pay month. A previous-month row
        ' whose employee is missing here is marked as terminated.
        Dim Result2 = (From MonthlyPayrollDeduction In MonthlyPayrollDeductions
                    Where (MonthlyPayrollDeduction.PayMonth = Me.PayMonth) And (MonthlyPayrollDeduction.DeductionCode = SocialSecurityCode)
                    Select MonthlyPayrollDeduction.EmployeeNumber).ToList()

        ' The join on cluster, property, pay month and employee number keeps only deduction rows
        ' that match the user's filter view, and rows without a payroll header are dropped.
        Dim Data = (From MonthlyPayrollDeduction In MonthlyPayrollDeductions.AsEnumerable
                   Join Filter In GetFilterView(True)
                   On MonthlyPayrollDeduction.ClusterCode Equals Filter.ClusterCode _
                   And MonthlyPayrollDeduction.PropertyCode Equals Filter.PropertyCode _
                   And MonthlyPayrollDeduction.PayMonth Equals Filter.PayMonth _
                   And MonthlyPayrollDeduction.EmployeeNumber Equals Filter.EmployeeNumber
                   Where (MonthlyPayrollDeduction.MonthlyPayroll IsNot Nothing) AndAlso (MonthlyPayrollDeduction.DeductionCode = SocialSecurityCode)
                   Select New Views.BuiltIn.Payroll.SSMembersList With {
                               .ClusterCode = MonthlyPayrollDeduction.ClusterCode,
                               .PropertyCode = MonthlyPayrollDeduction.PropertyCode,
                               .EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber,
                               .PayMonth = MonthlyPayrollDeduction.PayMonth,
                               .EmployeeShareAmount = If(MonthlyPayrollDeduction.TotalAmount Is Nothing Or MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate Is Nothing, 0, CDec(MonthlyPayrollDeduction.TotalAmount) * CDec(MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate)),
                               .EmployerShareAmount = If(MonthlyPayrollDeduction.EmployerShareAmount Is Nothing Or MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate Is Nothing, 0, CDec(MonthlyPayrollDeduction.EmployerShareAmount) * CDec(MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate)),
                               .SSSalary = If(MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate Is Nothing Or MonthlyPayrollDeduction.MonthlyPayroll.SSSalary Is Nothing, 0, CDec(MonthlyPayrollDeduction.MonthlyPayroll.SSSalary) * CDec(MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate)),
                               .GrossSalary = If(MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate Is Nothing Or MonthlyPayrollDeduction.MonthlyPayroll.GrossSalary Is Nothing, 0, CDec(MonthlyPayrollDeduction.MonthlyPayroll.GrossSalary) * CDec(MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate)),
                               .BothShares = .EmployeeShareAmount + .EmployerShareAmount,
                               .LocalCurrencyFormat = lastCurrencyFormat,
                               .AlternateLanguageCode = AlternateForeignCurrencyCode,
                               .DeductionCode = MonthlyPayrollDeduction.DeductionCode,
                               .DeductionName = If(MonthlyPayrollDeduction.DeductionCode Is Nothing, Nothing, MonthlyPayrollDeduction.Deduction.DeductionName),
                                .DeductionNameAlternate = If(MonthlyPayrollDeduction.DeductionCode Is Nothing, Nothing, MonthlyPayrollDeduction.Deduction.DeductionNameAlternate),
                                .CalculatedAmount = If(MonthlyPayrollDeduction.CalculatedAmount Is Nothing, 0D, MonthlyPayrollDeduction.CalculatedAmount),
                               .TotalAmount = If(MonthlyPayrollDeduction.TotalAmount Is Nothing, 0D, MonthlyPayrollDeduction.TotalAmount)
                            }).ToList()

        ' Only rows that fit one of the three cases below are kept. A previous-month row for an
        ' employee who still has the deduction this month is dropped, so a continuing member
        ' appears once.
        Dim SSMembersList As New List(Of Views.BuiltIn.Payroll.SSMembersList)
        For Each employee In Data
            ' For example, employee 101 with the deduction in both months appears as current, 102
            ' with it only this month appears as new, and 103 with it only last month appears as
            ' terminated.
            If (employee.PayMonth = PayMonth) AndAlso (Result.Contains(employee.EmployeeNumber)) Then
                employee.RecordStatus = CurrentEmployeesText
                SSMembersList.Add(employee)
            ElseIf (employee.PayMonth = PayMonth) AndAlso (Not Result.Contains(employee.EmployeeNumber)) Then
                employee.RecordStatus = NewEmployeesRecordText
                SSMembersList.Add(employee)
            ElseIf (employee.PayMonth = LastPayMonth) AndAlso (Not Result2.Contains(employee.EmployeeNumber)) Then
                employee.RecordStatus = TerminatedEmployeesText
                SSMembersList.Add(employee)
            End If
        Next
        Return SSMembersList
    End Function
    ''' <summary>
    ''' This relies on ConsideredPayrollMonths having been filled by GetSSMembersListDataSource, so
    ''' it must run after that method.
    ''' </summary>
    Private Function GetEmployeeDataSource() As List(Of Views.BuiltIn.Payroll.Employee)
        Dim Employees = Me.HR.GetEmployees(ClusterCode, PropertyCode, True)

        ' It joins the period's monthly payrolls with all employees, occupations and grades,
        ' narrowed by the same filter view used for the deduction rows.
        Dim data = FunctionsModule.GetMonthlyPayrollBasicDetails(FunctionsModule.GetMonthlyPayrolls(Me.DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths), Employees, Me.ST.GetOccupations(ClusterCode, PropertyCode), Me.ST.GetGrades(ClusterCode, PropertyCode), GetFilterView(True)).ToList
        ' It fills the three admin unit levels on each employee row in place, which the admin unit
        ' grouping options depend on.
        FunctionsModule.ApplyThreeLevelAdminUnitView(Of Views.BuiltIn.Payroll.Employee)(Me.ST, ClusterCode, PropertyCode, data)

        Return data
    End Function
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.SocialSecurityMembersListReport)
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Any missing code or a pay month rejected by CheckPayMonth makes the filters invalid,
            ' and getDatasource then throws.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse (Not CheckPayMonth(PayMonth)) Then
                Return False
            End If
            Return True
        End Get
    End Property
    Public Sub New(ByVal [ConnectionString] As String, ByVal Source As SourceEnum)
        MyBase.New([ConnectionString], Source)
    End Sub
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' Nothing is returned, so this report has no processing method.
        Return Nothing
    End Function
    Public Overrides Sub RegisterDateOptions()
        ' Pay month is the only date choice, and a month outside the open period is accepted.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' The grouping choices are combined flags: the three admin unit levels plus employee.
        Me.RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Users can narrow the report by employee types and admin units.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub
    Public Overrides Sub RegisterOptions()
        RegisterDefualtOptions(FilterCriteiraObj)
        ' The Hijri dates option is added on top of the default options.
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub
    Public Overrides Sub RegisterOtherOptions()

    End Sub
    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        ' Sorting is offered by employee number and by employee name.
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
    Public Overrides Sub RegisterVariables()
        AddDisplayAlternateNamesVariable()
        AddEmployeeNamesModeVariable()
        AddSortByEmployeeNumberVariable()
        AddSortGroupByEmployeeNumberVariable()
        AddUseMultiCurrencyVariable()
        AddGroupByVariable()
        AddSummarizedVariable()
        AddDateAndTimeFormatVeriables()
        AddMasterCurrencyFormatVeriables()
        ' This flag tells the shared report layout to render the social security members variant.
        ReportVariables.Add("SSMemberList", True)
    End Sub
    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title includes the selected pay month.
            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.SocialSecurityMembersListReport, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property
    ''' <summary>
    ''' This mirrors GetSSMembersListDataSource for the designer. The previous month is added to
    ''' ConsideredPayrollMonths before either source is built, so both sources see both months.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomDatasource As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Base)
        Get
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ConsideredPayrollMonths.Add(GetPreviousPayMonth)
            Dim DataSources As New List(Of CustomReport.DataSource.Base.Base)
            ' Both custom sources are given the same filter view as the built-in path, so designer
            ' output matches the standard report rows.
            Dim SSMembersList As New SSMembersList(Me.DataContext, FilterCriteiraObj.CommonVeriables, Me.Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = GetFilterView(True)}
            Dim MonthlyPayrollBasicDetails As New MonthlyPayrollBasicDetails(Me.DataContext, FilterCriteiraObj.CommonVeriables, ConsideredPayrollMonths, Me.Lexicon) With {.FilterView = GetFilterView(True)}
            DataSources.Add(SSMembersList)
            DataSources.Add(MonthlyPayrollBasicDetails)
            Return DataSources
        End Get
    End Property
    Protected Overrides ReadOnly Property GetCustomRelationList As List(Of Relation)
        Get
            Dim RelationList As New List(Of Relation)
            ' Each members list row is linked to its employee payroll row through the monthly
            ' payroll key columns on both sides.
            RelationList.Add(New Relation With {.ParentName = "Employee", .ParentColumns = Relation.GetMonthlyPayrollKeyColumns, .ChildName = "SSMembersList", .ChildColumns = Relation.GetMonthlyPayrollKeyColumns})
            Return RelationList
        End Get
    End Property
    Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            ' The designer preview shows two records.
            Return 2
        End Get
    End Property
End Class
End Namespace
