' Builds the allowance rows of the monthly payroll list report as a queryable data source. The
' method loads payroll months, employees, grades and occupations for the current ClusterCode and
' PropertyCode, and shapes them into employee-month rows. It then pairs those rows with every
' allowance, so each employee-month gets one line per allowance. Recorded allowance amounts are
' left-joined onto that grid, rows are filtered by allowance type and the two hide options, and
' each remaining row is projected into the report's Payroll view. DataContext,
' ConsideredPayrollMonths and FilterView must be set on the instance before the call.
#Region "Imports"

Imports Raldano.Daltedex.Business.Reports.Views
Imports Raldano.Daltedex.EntityFramework

Imports System.Data.Entity

#End Region

Namespace Daltedex.Business.Reports.CustomReport.DataSource
    Partial Public Class MonthlyPayrollList
        Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' AllowanceType picks all, cash-only or in-kind allowances. HideZeroColumns drops lines
        ''' whose own amount is zero. HideZeroRecords drops lines whose employee has a zero total
        ''' for the chosen type.
        ''' </summary>
        Public Function GetPayrollAllowancesDataSource _
            ( _
                ByVal AllowanceType As AllowanceType, _
                ByVal HideZeroColumns As Boolean, _
                ByVal HideZeroRecords As Boolean _
            ) As _
            IQueryable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)

            ' Every returned row carries this record type code and the translated "Allowance"
            ' label in RecordTypeCode and RecordTypeName.
            Dim RecordType As Integer = 7
            Dim LexicalAllowance As String = Lexicon.GetLexiconText("Allowance")

            Dim PayMonths = _
                FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)

            Dim Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)
            Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)

            ' Yields one row per employee and payroll month, carrying names, currency and that
            ' month's cash and in-kind allowance totals, which HideZeroRecords later tests.
            Dim EmployeesPayrolls = GetMonthlyPayrollListHelperView(PayMonths, Employees, Occupations, Grades, FilterView)

            Dim Allowances = ST.GetAllowances(ClusterCode, PropertyCode)
            ' Recorded allowance amounts, matched below by employee number, pay month and
            ' allowance code, and narrowed by the same FilterView as the employee rows.
            Dim PayrollAllowances = FunctionsModule.GetMonthlyPayrollAllowances(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView)

            ' Cross join with no condition: 3 employee-month rows and 4 allowances give 12 rows,
            ' so every allowance appears for every employee-month whether paid or not.
            Dim EmployeeAllowances = _
                (From Employee As MonthlyPayrollListHelperView In EmployeesPayrolls,
                        Allowance In Allowances
                Select New With {
                    .ClusterCode = Employee.ClusterCode,
                    .PropertyCode = Employee.PropertyCode,
                    .EmployeeNumber = Employee.EmployeeNumber,
                    .PayMonth = Employee.PayMonth,
                    .EmployeeUnitID = Employee.EmployeeUnitID,
                    .EmployeeShortName = Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                    .CurrencyCode = Employee.CurrencyCode,
                    .CurrencyName = Employee.CurrencyName,
                    .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                    .CurrencyDecimals = Employee.CurrencyDecimals,
                    .CurrencyFormat = Employee.CurrencyFormat,
                    .DetailCode = Allowance.AllowanceCode,
                    .DetailName = Allowance.AllowanceName,
                    .DetailNameAlternate = Allowance.AllowanceNameAlternate,
                    .InKind = Allowance.Inkind,
                    .TotalAllowances = Employee.TotalAllowances,
                    .TotalInKindAllowances = Employee.TotalInkindAllowances
                })

            ' Group Join with DefaultIfEmpty is a left outer join on all three keys, so grid rows
            ' with no recorded allowance survive and get Amount 0. A null TotalAmount counts as 0
            ' for HideZeroColumns. VB's And binds tighter than Or, so each type test pairs with
            ' its own InKind check. For HideZeroRecords the total compared follows the type: with
            ' TotalAllowances 500 and TotalInKindAllowances 0, an InKind request drops the row,
            ' while Cash or All keeps it because the total is 500.
            Dim TempResult = _
                (From EmployeeAllowance In EmployeeAllowances
                Group Join MonthlyAllowance In PayrollAllowances _
                    On EmployeeAllowance.EmployeeNumber Equals MonthlyAllowance.EmployeeNumber And
                        EmployeeAllowance.PayMonth Equals MonthlyAllowance.PayMonth And
                        EmployeeAllowance.DetailCode Equals MonthlyAllowance.AllowanceCode _
                    Into MonthlyAllowanceGroup = Group
                From MonthlyAllowance In MonthlyAllowanceGroup.DefaultIfEmpty()
                Where _
                    (HideZeroColumns = False OrElse
                        CDec(If(MonthlyAllowance.TotalAmount.HasValue, MonthlyAllowance.TotalAmount, 0)) <> 0) AndAlso
                    (CInt(AllowanceType) = AllowanceType.All Or
                        CInt(AllowanceType) = AllowanceType.InKind And EmployeeAllowance.InKind Or
                        CInt(AllowanceType) = AllowanceType.Cash And Not EmployeeAllowance.InKind) And
                    (Not HideZeroRecords Or
                        HideZeroRecords And CInt(AllowanceType) = AllowanceType.All And EmployeeAllowance.TotalInKindAllowances + EmployeeAllowance.TotalAllowances <> 0 Or
                        HideZeroRecords And CInt(AllowanceType) = AllowanceType.Cash And EmployeeAllowance.TotalAllowances <> 0 Or
                        HideZeroRecords And CInt(AllowanceType) = AllowanceType.InKind And EmployeeAllowance.TotalInKindAllowances <> 0)
                Select New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With
                {
                    .ClusterCode = EmployeeAllowance.ClusterCode,
                    .PropertyCode = EmployeeAllowance.PropertyCode,
                    .EmployeeNumber = EmployeeAllowance.EmployeeNumber,
                    .EmployeeUnitID = EmployeeAllowance.EmployeeUnitID,
                    .EmployeeShortName = EmployeeAllowance.EmployeeShortName,
                    .EmployeeShortNameAlternate = EmployeeAllowance.EmployeeShortNameAlternate,
                    .EmployeeStandardName = EmployeeAllowance.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = EmployeeAllowance.EmployeeStandardNameAlternate,
                    .EmployeeFullName = EmployeeAllowance.EmployeeFullName,
                    .EmployeeFullNameAlternate = EmployeeAllowance.EmployeeFullNameAlternate,
                    .RecordTypeCode = RecordType,
                    .RecordTypeName = LexicalAllowance,
                    .CurrencyCode = EmployeeAllowance.CurrencyCode,
                    .CurrencyName = EmployeeAllowance.CurrencyName,
                    .CurrencyNameAlternate = EmployeeAllowance.CurrencyNameAlternate,
                    .CurrencyDecimals = EmployeeAllowance.CurrencyDecimals,
                    .DetailCode = EmployeeAllowance.DetailCode,
                    .DetailName = EmployeeAllowance.DetailName,
                    .DetailNameAlternate = EmployeeAllowance.DetailNameAlternate,
                    .Amount = If(
                        MonthlyAllowance IsNot Nothing AndAlso
                            MonthlyAllowance.TotalAmount.HasValue,
                        MonthlyAllowance.TotalAmount.Value,
                        0D),
                    .PayMonth = EmployeeAllowance.PayMonth
                })

            ' The query is returned without being enumerated, so the join and filters run only
            ' when the caller reads it.
            Return TempResult
        End Function

    End Class

End Namespace
