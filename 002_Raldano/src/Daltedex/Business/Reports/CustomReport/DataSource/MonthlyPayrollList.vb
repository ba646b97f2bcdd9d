' Builds the deductions part of the monthly payroll list report as a query. Every employee-month
' row from the helper view is paired with every deduction. Each pair is then left-joined to the
' recorded monthly payroll deductions to pick up its amount. Two flags can drop rows: those whose
' employee has zero total deductions, and those whose deduction amount is missing or zero. The
' results are projected into the shared Payroll row type and tagged as deduction records. Cluster,
' property, considered months, filter view and data context come from members of the class rather
' than parameters.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Daltedex.Business.Reports.CustomReport
Imports Raldano.Daltedex.Business.Reports.Settings
Imports Raldano.Daltedex.Business.Reports.Views
Imports Raldano.Daltedex.Business.TK.TK
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports.CustomReport.DataSource
Partial Public Class MonthlyPayrollList
    Inherits Base.MonthlyPayroll

#Region "Payroll - Dedutions"

    ''' <summary>
    ''' Returns the composed query rather than a materialized list. With HideZeroColumns False, the
    ''' second Where test reduces to False &lt;&gt; True, so every row passes. With True, it reduces
    ''' to CBool(amount) &lt;&gt; False, which keeps only rows whose matched amount is non-zero;
    ''' unmatched rows count as 0 and are dropped. HideZeroRecords True keeps only employee-months
    ''' whose TotalDeductions is non-zero, and False keeps them all. With both flags False, every
    ''' employee-deduction pair is returned, including those with amount 0.
    ''' </summary>
    Public Function GetPayrollDedutionsDataSouce(ByVal HideZeroColumns As Boolean,
                                                ByVal HideZeroRecords As Boolean) As IQueryable(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Local Variables.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim RecordTypeCode As Integer = 10
        ' This label goes into every row's RecordTypeName, alongside the fixed code 10 in
        ' RecordTypeCode.
        Dim RecordTypeName As String = Lexicon.GetLexiconText("Deduction")
        ' Declared up front and filled further down. It is the full deduction list used to create
        ' one row per deduction per employee-month, whether or not the employee had that deduction
        ' in the month.
        Dim Deductions As IQueryable(Of Entities.Deduction)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Select Data Source.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        'Get Required data source.
        Dim MonthlyPayrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)
        Dim Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)
        Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)
        Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
        ' Each View row holds one employee for one pay month, with names, currency details and
        ' TotalDeductions, as the projections below read them. FilterView is also passed to the
        ' monthly deductions fetch below.
        Dim View = GetMonthlyPayrollListHelperView(MonthlyPayrolls,
                                                   Employees,
                                                   Occupations,
                                                   Grades,
                                                   FilterView)

        ' No condition links these deductions to any employee. Pairing with employees happens only
        ' through the cross join that follows.
        Deductions = ST.GetDeductions(ClusterCode, PropertyCode)

        ' These recorded amounts are matched on three keys together: employee number, pay month
        ' and deduction code. The Group Join with DefaultIfEmpty makes this a left join, so a pair
        ' with no recorded amount still yields a row with MonthlyDeduction as Nothing. A duplicate
        ' key triple would yield duplicate rows.
        Dim MonthlyPayrollDeductions = FunctionsModule.GetMonthlyPayrollDeductions(DataContext,
                                                                                   ClusterCode,
                                                                                   PropertyCode,
                                                                                   ConsideredPayrollMonths,
                                                                                   FilterView)


        ' A cross join with no condition pairs every View row with every deduction. For example, 3
        ' employee-month rows and 4 deductions give 12 candidate rows before the join and filters.
        ' TotalDeductions is carried along so the zero-record filter can test it.
        Dim Query = From Employee In View,
                        Deduction In Deductions
                    Select New With {.ClusterCode = Employee.ClusterCode,
                                     .PropertyCode = Employee.PropertyCode,
                                     .EmployeeShortName = Employee.EmployeeShortName,
                                     .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                     .EmployeeStandardName = Employee.EmployeeStandardName,
                                     .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                     .EmployeeFullName = Employee.EmployeeFullName,
                                     .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                     .EmployeeNumber = Employee.EmployeeNumber,
                                     .PayMonth = Employee.PayMonth,
                                     .EmployeeUnitID = Employee.EmployeeUnitID,
                                     .CurrencyCode = Employee.CurrencyCode,
                                     .CurrencyName = Employee.CurrencyName,
                                     .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                     .CurrencyDecimals = Employee.CurrencyDecimals,
                                     .CurrencyFormat = Employee.CurrencyFormat,
                                     .DetailCode = Deduction.DeductionCode,
                                     .DetailName = Deduction.DeductionName,
                                     .DetailNameAlternate = Deduction.DeductionNameAlternate,
                                     .TotalDeductions = Employee.TotalDeductions
                                     }

        'Left Join.
        Dim RequiredEmployeeDeductions = From EmployeeDeduction In Query
                                         Group Join MonthlyDeduction In MonthlyPayrollDeductions
                                         On EmployeeDeduction.EmployeeNumber Equals MonthlyDeduction.EmployeeNumber And
                                            EmployeeDeduction.PayMonth Equals MonthlyDeduction.PayMonth And
                                            EmployeeDeduction.DetailCode Equals MonthlyDeduction.DeductionCode
                                         Into MonthlyDeductionGroup = Group
                                         From MonthlyDeduction In MonthlyDeductionGroup.DefaultIfEmpty
                                         Where If(HideZeroRecords, EmployeeDeduction.TotalDeductions <> Decimal.Zero, True) And
                                               If(HideZeroColumns = False, False, CBool(If(MonthlyDeduction.TotalAmount.HasValue, MonthlyDeduction.TotalAmount, 0))) <>
                                               If(HideZeroColumns = False, True, False)


        'Select the Required Data.
        Dim MonthlyPayroll = From EmployeeDeduction In RequiredEmployeeDeductions
                             Select New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll With
                                    {
                                      .ClusterCode = EmployeeDeduction.EmployeeDeduction.ClusterCode,
                                      .PropertyCode = EmployeeDeduction.EmployeeDeduction.PropertyCode,
                                      .EmployeeNumber = EmployeeDeduction.EmployeeDeduction.EmployeeNumber,
                                      .EmployeeUnitID = EmployeeDeduction.EmployeeDeduction.EmployeeUnitID,
                                      .EmployeeShortName = EmployeeDeduction.EmployeeDeduction.EmployeeShortName,
                                      .EmployeeShortNameAlternate = EmployeeDeduction.EmployeeDeduction.EmployeeShortNameAlternate,
                                      .EmployeeStandardName = EmployeeDeduction.EmployeeDeduction.EmployeeStandardName,
                                      .EmployeeStandardNameAlternate = EmployeeDeduction.EmployeeDeduction.EmployeeStandardNameAlternate,
                                      .EmployeeFullName = EmployeeDeduction.EmployeeDeduction.EmployeeFullName,
                                      .EmployeeFullNameAlternate = EmployeeDeduction.EmployeeDeduction.EmployeeFullNameAlternate,
                                      .RecordTypeCode = RecordTypeCode,
                                      .RecordTypeName = RecordTypeName,
                                      .DetailCode = EmployeeDeduction.EmployeeDeduction.DetailCode,
                                      .DetailName = EmployeeDeduction.EmployeeDeduction.DetailName,
                                      .DetailNameAlternate = EmployeeDeduction.EmployeeDeduction.DetailNameAlternate,
                                      .CurrencyCode = EmployeeDeduction.EmployeeDeduction.CurrencyCode,
                                      .CurrencyName = EmployeeDeduction.EmployeeDeduction.CurrencyName,
                                      .CurrencyNameAlternate = EmployeeDeduction.EmployeeDeduction.CurrencyNameAlternate,
                                      .CurrencyDecimals = EmployeeDeduction.EmployeeDeduction.CurrencyDecimals,
                                      .Amount = If(EmployeeDeduction.MonthlyDeduction IsNot Nothing AndAlso
                                                   EmployeeDeduction.MonthlyDeduction.TotalAmount.HasValue,
                                                   EmployeeDeduction.MonthlyDeduction.TotalAmount.Value, 0),
                                      .PayMonth = EmployeeDeduction.EmployeeDeduction.PayMonth
                                   }
        ' When a row has no matching recorded deduction, or its TotalAmount has no value, the If
        ' in the projection sets Amount to 0. So with HideZeroColumns False, each employee-month
        ' still lists every deduction. The currency and name fields all come from the View side of
        ' the pair, never from the recorded deduction.
        Return MonthlyPayroll

    End Function

#End Region

End Class
End Namespace
