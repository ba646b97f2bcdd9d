' Builds the data sets for a custom payslip report: one row per employee and pay month, plus
' allowance and accrued-vacation-balance lists. Callers should check ValidFilters before
' getDatasource, which throws when the filters fail. GetPaySlipDS joins the monthly payroll rows
' with pay months, bank transfers, bank branches, career terminations, three-level admin units and
' currencies. Most lookup lists sit behind read-only properties that query once and then reuse the
' cached result. The remaining overrides set the report's title, layout, variables and filter
' options.
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.Reports
    Partial Public Class PaySlipCustomReport
        Inherits DaltedexReportBase

        Private InternalVariable As Object
        Private _BeginDate As Date?
        Private _EndDate As Date?

        ''' <summary>
        ''' Returns a new list holding one view name, the PayslipView type name, on every read.
        ''' </summary>
        Public Overrides ReadOnly Property MainViews As System.Collections.Generic.List(Of String)
            Get
                Dim Views As New List(Of String)
                Views.Add(GetType(PayslipView).Name)
                Return Views
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub
        Public Overrides ReadOnly Property ShowPayMonthsInBetween As Boolean
            Get
                Return True
            End Get
        End Property

        Private _PayrollMonthQry As List(Of PayrollMonth)

        ''' <summary>
        ''' Pay months for the current cluster and property whose FirstDate falls between BeginDate
        ''' and EndDate, both ends inclusive.
        ''' </summary>
        Public ReadOnly Property PayrollMonthQry As List(Of PayrollMonth)
            Get
                ' The cache is rebuilt when it is empty as well as when it is Nothing, so a range
                ' with no matching months is filtered again on every read.
                If _PayrollMonthQry Is Nothing OrElse _PayrollMonthQry.Count = 0 Then
                    _PayrollMonthQry = PayRollMonthList.Where(Function(PM) PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And PM.FirstDate >= BeginDate And PM.FirstDate <= EndDate).ToList
                End If
                Return _PayrollMonthQry
            End Get
        End Property
        Private _MonthlyPayRollQry As List(Of MonthlyPayroll)
        Private _PayRollMonthDS As List(Of PayrollMonth)

        ''' <summary>
        ''' All pay months for the cluster and property. The list is loaded once and kept even if
        ''' empty, because only Nothing triggers a reload.
        ''' </summary>
        Public ReadOnly Property PayRollMonthList As List(Of PayrollMonth)
            Get
                If _PayRollMonthDS Is Nothing Then
                    _PayRollMonthDS = Helper.GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode)
                End If
                Return _PayRollMonthDS
            End Get
        End Property

        Private _MonthlyPayrollBankTransfareDS As List(Of MonthlyPayrollBankTransfer)

        ''' <summary>
        ''' Bank transfer rows loaded through the Helper with FilterView applied, turned into a list
        ''' on first read and reused after that.
        ''' </summary>
        Public ReadOnly Property MonthlyPayRollBankTransfareList As List(Of MonthlyPayrollBankTransfer)
            Get
                If _MonthlyPayrollBankTransfareDS Is Nothing Then
                    Dim q = Helper.GetMonthlyPayRollBankTransfareDS(DataContext, ClusterCode, PropertyCode, FilterView)
                    _MonthlyPayrollBankTransfareDS = q.ToList
                End If
                Return _MonthlyPayrollBankTransfareDS
            End Get
        End Property


        Private _FilterView As System.Linq.IQueryable(Of FilterView)

        ''' <summary>
        ''' Caches the query object returned by GetFilterView(True). The bank transfer list above
        ''' reads this property, so the first transfer load also builds it.
        ''' </summary>
        Public ReadOnly Property FilterView As System.Linq.IQueryable(Of FilterView)
            Get
                If _FilterView Is Nothing Then
                    _FilterView = GetFilterView(True)
                End If
                Return _FilterView
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        ''' <summary>
        ''' Fails with ReportException before any data is read when the filters are invalid.
        ''' Otherwise it returns the data sets in a fixed order, with payslips at index 0 and
        ''' vacation balances at index 4. Reordering the Add calls changes which index each set has.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

            If (ValidFilters = False) Then
                Throw New Raldano.Daltedex.Entities.Extensions.ReportException()
            End If
            Dim lst As New List(Of System.Collections.IEnumerable)
            lst.Add(GetPaySlipDS())
            lst.Add(GetEmployeeVacationsDS())
            lst.Add(GetEmployeeAllownacesDS())
            lst.Add(GetEmployeeDeductionsDS())
            lst.Add(GetEmployeeVacationBalancesDS())
            Return lst
        End Function
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' OrElse stops at the first failure, so CheckPayMonth runs only when the cluster,
                ' property and session codes are all non-empty. Both the From and the To pay month
                ' must pass.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse CheckPayMonth(FromPayMonth) = False OrElse CheckPayMonth(ToPayMonth) = False Then
                    Return False
                End If
                Return True
            End Get

        End Property

        ''' <summary>
        ''' Builds the payslip rows in two passes. The first pass selects and calculates the payroll
        ''' figures. The second adds admin-unit and currency details, and only rows that find a
        ''' match there survive.
        ''' </summary>
        Private Function GetPaySlipDS() As List(Of PayslipView)
            ' The career termination list and the currency view are taken before the query is
            ' built. CreatePayMonthList also runs before any of the queries below are enumerated.
            Dim CareerTerminations = CareerTerminationWithMaxDate
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            Dim myContex1t = Helper.GetCurrencyView(DataContext, DisplayAlternateNames)
            Dim pq = (From MP In MonthlyPayRollQry
                     Join PM In PayRollMonthList On MP.ClusterCode Equals PM.ClusterCode And MP.PropertyCode Equals PM.PropertyCode And MP.PayMonth Equals PM.PayMonth
                     Group Join BT In MonthlyPayRollBankTransfareList
                     On MP.ClusterCode Equals BT.ClusterCode And MP.PropertyCode Equals BT.PropertyCode And MP.PayMonth Equals BT.PayMonth And MP.EmployeeNumber Equals BT.EmployeeNumber And MP.BankBranchCode Equals BT.BankBranchCode Into BTgroup = Group
                     From T In BTgroup.DefaultIfEmpty
                     Group Join BB In BankBranchesList On MP.ClusterCode Equals BB.ClusterCode And MP.PropertyCode Equals BB.PropertyCode And MP.BankBranchCode Equals BB.BankBranchCode Into BBgroup = Group
                     From B In BBgroup.DefaultIfEmpty
                     Group Join CT In CareerTerminations
                          On MP.ClusterCode Equals CT.ClusterCode And MP.PropertyCode Equals CT.PropertyCode And MP.EmployeeNumber Equals CT.EmployeeNumber Into CTGroup = Group
                     From CAT In CTGroup.DefaultIfEmpty
                     Where PM.FirstDate >= BeginDate And PM.FirstDate <= EndDate And MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And Not ((MP.EmployeeTypeCode IsNot Nothing AndAlso (MP.EmployeeType.PaymentDurationCode = "D" Or MP.EmployeeType.PaymentDurationCode = "H")) AndAlso ((If(MP.GrossSalary, 0) + If(MP.TotalDeductions, 0)) = 0))
            Select New PayslipView() With {.ClusterCode = MP.ClusterCode, _
                                      .PropertyCode = MP.PropertyCode, _
                                      .EmployeeNumber = MP.EmployeeNumber, _
                                      .EmployeeName = If(EmployeeNamesMode = EmployeeNamesModeEnum.Full, MP.Employee.EmployeeFullName, If(EmployeeNamesMode = EmployeeNamesModeEnum.Short, MP.Employee.EmployeeShortName, MP.Employee.EmployeeStandardName)), _
                                       .EmployeeNameAlternate = If(EmployeeNamesMode = EmployeeNamesModeEnum.Full, MP.Employee.EmployeeFullNameAlternate, If(EmployeeNamesMode = EmployeeNamesModeEnum.Short, MP.Employee.EmployeeShortNameAlternate, MP.Employee.EmployeeStandardNameAlternate)), _
                                       .NationalNumber = MP.Employee.NationalNumber, _
                                       .SSNumber = MP.Employee.SSNumber, _
                                       .StartDate = MP.Employee.StartDate, _
                                       .CurrencyCode = MP.CurrencyCode, _
                                       .EmployeeTypeName = If(MP.EmployeeType Is Nothing, Nothing, If(Not DisplayAlternateNames, MP.EmployeeType.EmployeeTypeName, MP.EmployeeType.EmployeeTypeNameAlternate)), _
                                       .MovementDate = If(CAT Is Nothing, Nothing, CAT.MovementDate), _
                                       .PayMonth = MP.PayMonth, _
                                       .BankAccountNumber = If(T Is Nothing, Nothing, T.BankAccountNumber), _
                                       .BasicSalary = If(MP.BasicSalary, 0), _
                                       .BankBranchName = If(B Is Nothing, Nothing, If(Not DisplayAlternateNames, B.BankBranchName, B.BankBranchNameAlternate)), _
                                       .BankName = If(B Is Nothing, Nothing, If(Not DisplayAlternateNames, B.Bank.BankName, B.Bank.BankNameAlternate)), _
                                       .TotalDays = If(MP.TotalDays, 0), _
                                       .ActualBasicSalary = If(MP.ActualBasicSalary, 0), _
                                       .PaidVacationDays = If(MP.PaidVacationDays, 0), _
                                       .UnpaidVacationDays = If(MP.UnpaidVacationDays, 0), _
                                       .PaidVacationDaysAmount = .PaidVacationDays * (If((MP.BasicSalary), 0) / If((MP.MonthPayrollDays), PM.MonthPayrollDays)), _
                                       .UnpaidVacationDaysAmount = .UnpaidVacationDays * (If((MP.BasicSalary), 0) / If((MP.MonthPayrollDays), PM.MonthPayrollDays)), _
                                       .DueDays = If(MP.DueDays, 0), _
                                       .WorkingDays = If(MP.WorkingDays, 0), _
                                       .GrossSalary = If(MP.GrossSalary, 0), _
                                       .NetSalary = If(MP.NetSalary, 0), _
                                       .DueSalary = If(MP.DueSalary, 0), _
                                       .DueVacationDays = If(MP.DueVacationDays, 0), _
                                       .Terminated = If(MP.Terminated, False), _
                                       .DueVacationAmount = .DueVacationDays * (.BasicSalary / If((MP.MonthPayrollDays), PM.MonthPayrollDays)), _
                                       .EmployeeStateCode = MP.Employee.EmployeeStateCode,
                                       .Posted = PM.Posted,
                                       .SCRate = If(PM.SCRate, 0),
                                       .MonthPayRollDays = If(MP.MonthPayrollDays, PM.MonthPayrollDays),
                                       .Notes = MP.Notes}
           )


            ' Inner joins with the admin-unit rows and with the currency view drop any payslip
            ' that lacks a unit match for its employee and month, or a currency match.
            ' EmployeeName comes from the admin-unit row, replacing the name chosen by
            ' EmployeeNamesMode. The alternate name is still taken from the first pass. The
            ' first-pass query is enumerated only here, when ToList runs.
            Dim pq2 = (From MP In pq Join E In MonthlyPayRollInThreeLevelAdminUnits On
                      MP.ClusterCode Equals E.ClusterCode And MP.PropertyCode Equals E.PropertyCode And MP.EmployeeNumber Equals E.EmployeeNumber And MP.PayMonth Equals E.PayMonth
                      Join C In myContex1t On MP.CurrencyCode Equals C.CurrencyCode
                       Select New PayslipView() With {.ClusterCode = MP.ClusterCode,
                                           .PropertyCode = MP.PropertyCode,
                                           .EmployeeNumber = MP.EmployeeNumber,
                                           .UnitCode = E.UnitCode,
                                           .UnitName = E.UnitName,
                                           .RecordOrder = E.RecordOrder,
                                           .Level1UnitCode = E.Level1UnitCode,
                                           .Level1UnitName = E.Level1UnitName,
                                           .Level1RecordOrder = E.Level1RecordOrder,
                                           .Level2UnitCode = E.Level2UnitCode,
                                           .Level2UnitName = E.Level2UnitName,
                                           .Level2RecordOrder = E.Level2RecordOrder,
                                           .Level3UnitCode = E.Level3UnitCode,
                                           .Level3UnitName = E.Level3UnitName,
                                           .Level3RecordOrder = E.Level3RecordOrder,
                                           .EmployeeName = E.EmployeeName,
                                            .EmployeeTypeName = MP.EmployeeTypeName,
                                             .EmployeeNameAlternate = MP.EmployeeNameAlternate,
                                            .NationalNumber = MP.NationalNumber,
                                           .BasicSalary = MP.BasicSalary,
                                           .SSNumber = MP.SSNumber,
                                           .StartDate = MP.StartDate,
                                           .CurrencyCode = MP.CurrencyCode,
                                           .MovementDate = MP.MovementDate,
                                           .PayMonth = MP.PayMonth,
                                           .BankAccountNumber = MP.BankAccountNumber,
                                           .BankBranchName = MP.BankBranchName,
                                           .BankName = MP.BankName,
                                           .TotalDays = MP.TotalDays,
                                           .ActualBasicSalary = MP.ActualBasicSalary,
                                           .PaidVacationDays = MP.PaidVacationDays,
                                           .UnpaidVacationDays = MP.UnpaidVacationDays,
                                           .PaidVacationDaysAmount = MP.PaidVacationDaysAmount,
                                           .DueVacationDays = MP.DueVacationDays,
                                           .UnpaidVacationDaysAmount = MP.UnpaidVacationDaysAmount,
                                         .DueSalary = MP.DueSalary,
                                           .DueDays = MP.DueDays,
                                           .DueVacationAmount = MP.DueVacationAmount,
                                           .WorkingDays = MP.WorkingDays,
                                           .GrossSalary = MP.GrossSalary,
                                           .NetSalary = MP.NetSalary,
                                           .CurrencyName = C.CurrencyName,
                                          .CurrencyFormat = C.CurrencyFormat,
                                           .Terminated = MP.Terminated,
                                           .EmployeeStateCode = MP.EmployeeStateCode,
                                           .Posted = MP.Posted,
                                           .SCRate = MP.SCRate,
                                           .MonthPayRollDays = MP.MonthPayRollDays,
                                           .Notes = MP.Notes}).ToList
            Return pq2

        End Function

        ''' <summary>
        ''' Joining with PayrollMonthQry keeps only allowances in pay months inside the date range.
        ''' In-kind allowances are left out. The other fields are copied one to one.
        ''' </summary>
        Private Function GetEmployeeAllownacesDS() As List(Of EmployeeAllowancesView)
            Dim lst = (From EA In MonthlyPayRollAllowancesList Join PM In PayrollMonthQry
               On EA.ClusterCode Equals PM.ClusterCode And EA.PropertyCode Equals PM.PropertyCode And EA.PayMonth Equals PM.PayMonth
               Where EA.ClusterCode = ClusterCode And EA.PropertyCode = PropertyCode And Not EA.InKind
                       Select New EmployeeAllowancesView() With {.ClusterCode = EA.ClusterCode,
                .PropertyCode = EA.PropertyCode,
                .EmployeeNumber = EA.EmployeeNumber,
                .AllowancesCode = EA.AllowancesCode,
                .AllowanceName = EA.AllowanceName,
                .PayMonth = EA.PayMonth,
                .TotalAmount = EA.TotalAmount,
                .AllowanceAmount = EA.AllowanceAmount,
                .AllowanceDays = EA.AllowanceDays,
                .CalculatedAllowanceDays = EA.CalculatedAllowanceDays,
                                                             .CalculatedAmount = EA.CalculatedAmount, .OriginalAmount = EA.OriginalAmount}).ToList
            Return lst
        End Function
        ''' <summary>
        ''' Closing balances per employee, pay month and vacation type. The join with the vacation
        ''' types keeps only accrued types, and the join with PayrollMonthQry keeps only pay months
        ''' inside the date range.
        ''' </summary>
        Private Function GetEmployeeVacationBalancesDS() As List(Of VacationEOMBalancesView)
            Dim VacTypePrst As New VacationTypePrst(DataContext)
            Dim vacquery = (From MV In MonthlyPayRollVacationsList Join VT In VacTypePrst.GetAll
                                 On MV.ClusterCode Equals VT.ClusterCode And MV.PropertyCode Equals VT.PropertyCode And MV.VacationTypeCode Equals VT.VacationTypeCode
                                 Join PM In PayrollMonthQry On MV.ClusterCode Equals PM.ClusterCode And MV.PropertyCode Equals PM.PropertyCode And MV.PayMonth Equals PM.PayMonth
                                 Where MV.ClusterCode = ClusterCode And MV.PropertyCode = PropertyCode And VT.Accrued
                                 Select New VacationEOMBalancesView() With {.ClusterCode = MV.ClusterCode,
                                                                            .PropertyCode = MV.PropertyCode,
                                                                            .EmployeeNumber = MV.EmployeeNumber,
                                                                            .PayMonth = MV.PayMonth,
                                                                            .CloseBalance = MV.CloseBalance,
                                                                            .VacationTypeCode = MV.VacationTypeCode,
                                                                            .VacationTypeName = MV.VacationTypeName}
            ).ToList
            Return vacquery

        End Function

        Private _CareerTerminationWithMaxDate As List(Of CareerTerminationView)
        ''' <summary>
        ''' Loaded once through GetCareerTerminationWithMaxMovementDate. GetPaySlipDS left-joins it
        ''' to supply MovementDate.
        ''' </summary>
        Public ReadOnly Property CareerTerminationWithMaxDate As List(Of CareerTerminationView)
            Get
                If _CareerTerminationWithMaxDate Is Nothing Then
                    _CareerTerminationWithMaxDate = GetCareerTerminationWithMaxMovementDate()
                End If
                Return _CareerTerminationWithMaxDate
            End Get
        End Property
        Private _EmployeeVacationsDS As List(Of EmployeeVacationsView)
        Private _BankBranchesDS As List(Of BankBranch)

        ''' <summary>
        ''' Like the other cached lists here, this one is filled on first read and never refreshed.
        ''' It reflects the ClusterCode and PropertyCode in effect at that moment.
        ''' </summary>
        Public ReadOnly Property BankBranchesList As List(Of BankBranch)
            Get
                If _BankBranchesDS Is Nothing Then
                    _BankBranchesDS = GetBankBranchDS()
                End If
                Return _BankBranchesDS
            End Get
        End Property

        Private _MonthlyAllowancesDS As List(Of EmployeeAllowancesView)

        ''' <summary>
        ''' Allowance rows loaded once. GetEmployeeAllownacesDS then narrows them to the date range
        ''' and to cash allowances.
        ''' </summary>
        Public ReadOnly Property MonthlyPayRollAllowancesList As List(Of EmployeeAllowancesView)
            Get
                If _MonthlyAllowancesDS Is Nothing Then
                    _MonthlyAllowancesDS = GetMonthlyPayRollAllowancesDS()
                End If
                Return _MonthlyAllowancesDS
            End Get
        End Property
        Private _MonthlyPayRollVacationDS As List(Of MonthlyPayRollVacationView)

        ''' <summary>
        ''' Monthly vacation rows loaded once. GetEmployeeVacationBalancesDS narrows them to accrued
        ''' types and to the date range.
        ''' </summary>
        Public ReadOnly Property MonthlyPayRollVacationsList As List(Of MonthlyPayRollVacationView)
            Get
                If _MonthlyPayRollVacationDS Is Nothing Then
                    _MonthlyPayRollVacationDS = GetMonthlyPayRollVacationDS()
                End If
                Return _MonthlyPayRollVacationDS
            End Get
        End Property

        ''' <summary>
        ''' Reads every bank branch through BankBranchPrst and keeps those of the current cluster
        ''' and property. The result is a list, so the payslip query's left join runs over it in
        ''' memory.
        ''' </summary>
        Private Function GetBankBranchDS() As List(Of BankBranch)
            Dim BBPrst As New BankBranchPrst(DataContext)
            Return (From BB In BBPrst.GetAll Where BB.ClusterCode = ClusterCode And BB.PropertyCode = PropertyCode).ToList
        End Function

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' Looks up the title text by the enum member's name. Formatting with "{0}" returns
                ' that text unchanged, or an empty string if the lookup gives Nothing.
                Return String.Format("{0}", Lexicon.GetLexiconText(ReportEnum.PaySlipReport.ToString))
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                ' The second subtitle shows the document status. The first subtitle is left blank.
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

        ''' <summary>
        ''' Master page values are read from FilterCriteiraObj.CommonVeriables, not from this
        ''' report's own properties. ReportLogo and MultiCurrency become report variables.
        ''' </summary>
        Public Overrides Sub RegisterVariables()
            Dim MP = Helper.GetMasterPageVariables(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, FilterCriteiraObj.CommonVeriables.PropertyCode, FilterCriteiraObj.CommonVeriables.UserID, FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
            ReportVariables.Add("ReportLogo", MP.ReportLogoVariable)
            ReportVariables.Add("MultiCurrency", UseMultiCurrency)
        End Sub

        Public Overrides ReadOnly Property ApplyLexicon As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' Loads the definition for the custom payslip layout, which is a separate enum member
            ' from the PaySlipReport key used for the title.
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.PaySlipReport_Custom)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Both the From and To pay months default to the current payroll month, so an untouched
        ''' filter covers a single month. When no current month exists, both defaults are Nothing.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
            Dim PM = PR.GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim DefaultPayMonth As String = Nothing
            If PM IsNot Nothing Then DefaultPayMonth = PM.PayMonth
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonthFrom, DefaultPayMonth, Nothing))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonthTo, DefaultPayMonth, Nothing))
        End Sub

        ''' <summary>
        ''' This report registers no grouping, option, sort-group or sorting choices. These
        ''' overrides are left empty on purpose.
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The flags are combined with Or, so the user can select both employees and employee
            ' types.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
        End Sub
        Public Overrides Sub RegisterOtherOptions()
            ' Adds the employee status filter. Each row's EmployeeStateCode is carried through to
            ' the payslip view.
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()

            ' The only print option offered is printing in colors.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.PrintInColors)

        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub
        Public Overrides Sub RegisterSortingOptions()

        End Sub
    End Class
End Namespace
