' Builds the row list for the monthly payroll list report from three sources: deductions, cash
' allowances and all salaries. Two values are computed lazily and cached per instance: the decimal
' count and the filter view. The data source method reads the filter options, builds the pay month
' list and fetches the three lists. It then either concatenates them or, in YTD mode, first
' reduces each list to one row per distinct key. The combined list is finally passed to
' ApplyThreeLevelAdminUnitView with ST, ClusterCode and PropertyCode.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Extensions

Namespace Bayan.Business.Reports
Partial Public Class MonthlyPayRollListReport
    Inherits MonthlyPayrollBase
    ''' <summary>
    ''' Nullable so that Nothing means "not yet computed", which lets a real value of 0 still be
    ''' cached.
    ''' </summary>
    Private _NumberOfDecimals As Integer?
    Private _FilterView As IQueryable(Of FilterView)
    Public ReadOnly Property NumberOfDecimals As Integer
        Get
            ' Because the check uses HasValue, GetNumberOfDecimals runs at most once per instance,
            ' even when it returns 0.
            If Not _NumberOfDecimals.HasValue Then
                _NumberOfDecimals = GetNumberOfDecimals(FilterCriteiraObj, Lexicon.GetLexiconText("NumberOfDecimals"))
            End If
            Return _NumberOfDecimals
        End Get
    End Property

    Public Overrides ReadOnly Property ReportID As Global.Raldano.Bayan.Entities.Extensions.Constants.ReportType
        Get
            Return Global.Raldano.Bayan.Entities.Extensions.Constants.ReportType.MonthlyPayrollList
        End Get
    End Property

    Private ReadOnly Property FilterView As IQueryable(Of FilterView)
        Get
            ' GetFilterView(True) is called only on first access, and the query is then reused.
            If _FilterView Is Nothing Then _FilterView = GetFilterView(True)
            Return _FilterView
        End Get
    End Property


    Private Function GetMonthlyPayRollListDataSource() As List(Of Views.BuiltIn.Payroll.MonthlyPayrollList.Payroll)
        Dim EmployeeStatus As List(Of String) = Helper.GetEmployeeStatus(FilterCriteiraObj)
        Dim IsShowHideZeroColumns As Boolean = Helper.GetShowHideZeroColumns(FilterCriteiraObj)
        Dim IsHideZeroRecords As Boolean = Helper.getHideZeroRecords(FilterCriteiraObj)
        ' Runs before the three data fetches below.
        CreatePayMonthList(PeriodEnum.ByPayMonth)

        ' Hiding zero columns forces zero records to be hidden as well. For example, with columns
        ' on and records off, True is passed for both flags.
        If IsShowHideZeroColumns Then
            IsHideZeroRecords = True
        End If

        Dim DeductionSourceList = GetPayrollDedutionsDataSouce(IsShowHideZeroColumns, IsHideZeroRecords).ToList()
        Dim allowanceTypeSourceList = GetPayrollAllowancesDataSource(AllowanceType.Cash, IsShowHideZeroColumns, IsHideZeroRecords).ToList()
        ' The first argument is a Boolean: 2 decimals gives True and 0 gives False. CInt on a
        ' Boolean yields -1 for True and 0 for False, so the flag is passed as -1 or 0.
        Dim allAllowanceSourceList = GetMonthlyPayRollAllSalariesDataSource(NumberOfDecimals <> 0, GetReportView(FilterCriteiraObj), CInt(IsShowHideZeroColumns), IsHideZeroRecords)
        Dim DataSource As New List(Of Views.BuiltIn.Payroll.MonthlyPayrollList.Payroll)

        ' Outside YTD mode, rows are kept unchanged in the order deductions, cash allowances,
        ' salaries.
        If Not YTD Then
            DataSource.AddRange(DeductionSourceList)
            DataSource.AddRange(allowanceTypeSourceList)
            DataSource.AddRange(allAllowanceSourceList)
        Else

            ' Groups on the employee, address, period and display fields and keeps only the first
            ' row of each group. Any field outside the key comes from that first row and is not
            ' summed. Month and PayMonth are part of the key, so rows from different months stay
            ' separate.
            Dim ytdMonthlyDedutionOnlyWithTotal = (From x In DeductionSourceList Group x By
              x.ADUnitName, x.AddressAr, x.AddressEn, x.ArabicYear, x.ClusterCode, x.ClusterName, x.CurrencyAr, x.CurrencyEn, x.Day, x.EmployeeCode, x.FlexBuildingNumber,
              x.FlexDistrictName, x.FlexNationalAddress,
              x.FlexPostalCode, x.FlexShortAddress, x.FlexStreet, x.IsFlexAddremployee, x.Month, x.Name, x.NationalNumber, x.NumberOfDecimals, x.PayMonth, x.PositionCode,
              x.PositionLocation,
              x.PropertyCode, x.PropertyName, x.ShowCashAllowance, x.ShowNetSalary, x.ShowZeroAllowance, x.Year, x.YearlyCurrentDate, x.TrackingTrace, x.EmployeeSalaryFromDedTable,
              x.ClusterNameAr, x.PropertyNameAr,
              x.ADUnitNameAr, x.Region, x.RegionAr Into deductionGroupBy = Group Select deductionGroupBy.First).ToList()

            DataSource.AddRange(ytdMonthlyDedutionOnlyWithTotal)
            'Deduction

            Dim ytdMonthlyCashShowZeroAllowance = (From x In allowanceTypeSourceList Group x By
              x.ADUnitName, x.AddressAr, x.AddressEn, x.ArabicYear, x.ClusterCode, x.ClusterName, x.CurrencyAr, x.CurrencyEn, x.Day, x.EmployeeCode, x.FlexBuildingNumber,
              x.FlexDistrictName, x.FlexNationalAddress,
              x.FlexPostalCode, x.FlexShortAddress, x.FlexStreet, x.IsFlexAddremployee, x.Month, x.Name, x.NationalNumber, x.NumberOfDecimals, x.PayMonth, x.PositionCode,
              x.PositionLocation,
              x.PropertyCode, x.PropertyName, x.ShowCashAllowance, x.ShowNetSalary, x.ShowZeroAllowance, x.Year, x.YearlyCurrentDate, x.TrackingTrace, x.EmployeeSalaryFromDedTable,
              x.ClusterNameAr, x.PropertyNameAr,
              x.ADUnitNameAr, x.Region, x.RegionAr Into cashAllowanceGroupBy = Group Select cashAllowanceGroupBy.First).ToList()

            ' Appended after the deductions, keeping the same section order as the non-YTD branch.
            DataSource.AddRange(ytdMonthlyCashShowZeroAllowance)
            'CashAllowance

            Dim ytdMonthlyAllAllowanceOnlyWithTotal = (From x In allAllowanceSourceList Group x By
              x.ADUnitName, x.AddressAr, x.AddressEn, x.ArabicYear, x.ClusterCode, x.ClusterName, x.CurrencyAr, x.CurrencyEn, x.Day, x.EmployeeCode, x.FlexBuildingNumber,
              x.FlexDistrictName, x.FlexNationalAddress,
              x.FlexPostalCode, x.FlexShortAddress, x.FlexStreet, x.IsFlexAddremployee, x.Month, x.Name, x.NationalNumber, x.NumberOfDecimals, x.PayMonth, x.PositionCode,
              x.PositionLocation,
              x.PropertyCode, x.PropertyName, x.ShowCashAllowance, x.ShowNetSalary, x.ShowZeroAllowance, x.Year, x.YearlyCurrentDate, x.TrackingTrace, x.EmployeeSalaryFromDedTable,
              x.ClusterNameAr, x.PropertyNameAr,
              x.ADUnitNameAr, x.Region, x.RegionAr Into allAllowanceGroupBy = Group Select allAllowanceGroupBy.First).ToList()
            DataSource.AddRange(ytdMonthlyAllAllowanceOnlyWithTotal)

        End If

        ' Runs only after all three sections have been appended, so every row in the list reaches
        ' this call.
        FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, DataSource)

        Return DataSource
    End Function

End Class
End Namespace
