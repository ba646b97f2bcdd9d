' Computes an employee's monthly income tax exemptions from payroll lines and property setup, and
' builds the display text for each exemption record. Allowance exemptions run in three steps:
' select the payroll allowances whose tax rule matches the setup's included allowance rule, sum
' them per key, then cap each sum. The cap comes from an employee-level override, or else from
' allowance limits and dependants limits. Deduction exemptions use the same selection and summing,
' with no cap step. Salary exemptions split taxable income across ordered bracket rules, and each
' exemption comes back as a dictionary of comma-joined keys mapped to amounts.
Option Strict On

Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Daltedex.Entities.Extensions.Enums
Imports System.Data.SqlClient
Imports Raldano.Daltedex.Entities.Extensions.Query
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core.Framework.InfraStructure
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Persistence.DBContext.Reports
Imports Raldano.Core.Framework.Common
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.Views.Query

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Income Tax Calculation"

#Region "Allowances & Deductions Exemptions"

        ''' <summary>
        ''' Builds the label from lexicon entries. For allowance, deduction and income tax types,
        ''' the second element is prefixed to the generic exemption word. For dependants, the second
        ''' element is parsed as a number and matched to student or family. Any other type, or an
        ''' unmatched dependants value, returns an empty string. Those types need at least two
        ''' elements, and dependants needs a numeric second element.
        ''' </summary>
        Private Function GetExemptionRecordDescription(ExemptionTypeID As Integer, ExemptionInfo As String()) As String
            Dim ExemptionDescription As String = String.Empty
            Select Case ExemptionTypeID
                Case Enums.IncomeTaxExemptionType.Allowance, Enums.IncomeTaxExemptionType.Deduction, Enums.IncomeTaxExemptionType.IncomeTax
                    ExemptionDescription = ExemptionInfo(1) & " " & New AnonymousTypes.SystemLexicon("Exemption").LexiconValue
                Case Enums.IncomeTaxExemptionType.Salary
                    ExemptionDescription = New AnonymousTypes.SystemLexicon("SalaryExemptions").LexiconValue
                Case Enums.IncomeTaxExemptionType.Personal
                    ExemptionDescription = New AnonymousTypes.SystemLexicon("PersonalExemption").LexiconValue
                Case Enums.IncomeTaxExemptionType.Dependants
                    ' CDbl throws on a non-numeric element, and a value that is neither Student
                    ' nor Familiy leaves the description empty.
                    If CDbl(ExemptionInfo(1)) = IncomeTaxDependantsExemptionType.Student Then
                        ExemptionDescription = New AnonymousTypes.SystemLexicon("StudentExemption").LexiconValue
                    ElseIf CDbl(ExemptionInfo(1)) = IncomeTaxDependantsExemptionType.Familiy Then
                        ExemptionDescription = New AnonymousTypes.SystemLexicon("FamilyExemption").LexiconValue
                    End If
            End Select

            Return ExemptionDescription
        End Function

#Region "Employee Allowance Exemptions"

        ''' <summary>
        ''' Keys come from the inclusion query as "AllowanceCode,TaxRuleNumber", and each value is
        ''' the capped exemption for that summed allowance, not the paid total.
        ''' </summary>
        Private Function GetEmployeeAllowancesExemptions(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, IncomeTaxSetup As IncomeTaxSetup) As Dictionary(Of String, Decimal)
            Dim AllowancesExemptions = GetEmployeeAllowancesIncludedInIncomeTaxExemptions(EmployeeMonthlyPayroll, IncomeTaxSetup)
            Dim AllowanceInfo As String()
            Dim Result As Decimal
            Dim ExemptionRecords = New Dictionary(Of String, Decimal)

            For Each AllowanceExemption In AllowancesExemptions
                ' Element 0 is the allowance code, so an allowance code that itself contained a
                ' comma would split wrongly.
                AllowanceInfo = AllowanceExemption.Key.Split(CChar(","))
                'AllowanceExemption.Value : the total amount of the allowance
                Result = GetEmployeeAllowanceExemptionAmount(Employee, PayrollMonth, EmployeeMonthlyPayroll, IncomeTaxSetup, AllowanceInfo(0), AllowanceExemption.Value)

                ' Zero exemptions are dropped so that the result holds only records that reduce
                ' tax. Keys come from a dictionary, so Add cannot hit a duplicate.
                If Result = 0 Then
                    Continue For
                Else
                    ExemptionRecords.Add(AllowanceExemption.Key, Result)
                End If

            Next

            Return ExemptionRecords

        End Function

        ''' <summary>
        ''' Matches each payroll allowance line to the property's allowance setup by code, and keeps
        ''' lines whose setup TaxRuleNumber equals the setup's included allowance rule number. Every
        ''' payroll allowance code is expected to exist in that setup list, because the tax rule is
        ''' read from the lookup result directly.
        ''' </summary>
        Private Function GetEmployeeAllowancesIncludedInIncomeTaxExemptions(EmployeeMonthlyPayroll As MonthlyPayroll, IncomeTaxSetup As IncomeTaxSetup) As Dictionary(Of String, Decimal)
            Dim PayrollAllowances = GetST().GetAllowances(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode)

            Dim IncomeTaxAllowancesExemptions = From PayrollAllowance In EmployeeMonthlyPayroll.MonthlyPayrollAllowances
                                            Let Allowance = (From A In PayrollAllowances Where A.AllowanceCode = PayrollAllowance.AllowanceCode).FirstOrDefault()
                                            Let TaxRuleNumber = Allowance.TaxRuleNumber
                                            Where TaxRuleNumber = IncomeTaxSetup.Rule1409IncludedAllowanceRuleNumber
                                            Select New With {.Key = PayrollAllowance.AllowanceCode & "," & TaxRuleNumber, .Value = PayrollAllowance.Amount}

            ' Grouping merges repeated lines of the same allowance. For example, two lines of code
            ' A under rule R for 100 and 50 become one entry "A,R" worth 150.
            Return IncomeTaxAllowancesExemptions.GroupBy(Function(k) k.Key).
                ToDictionary(Function(k) k.Key, Function(v) v.Sum(Function(x) x.Value))
        End Function

        ''' <summary>
        ''' Precedence: a positive employee-specific TaxExemptionAmount is returned as-is, ignoring
        ''' every cap and even the paid total. Otherwise the allowance caps give the result, and a
        ''' dependants limit may lower it further.
        ''' </summary>
        Private Function GetEmployeeAllowanceExemptionAmount(Employee As Employee,
                                                   PayrollMonth As PayrollMonth,
                                                   EmployeeMonthlyPayroll As MonthlyPayroll,
                                                   IncomeTaxSetup As IncomeTaxSetup, AllowanceCode As String,
                                                   AllowanceTotalAmount As Decimal) As Decimal
            Dim EmployeeAllowance = (From A In Employee.EmployeeAllowances
                                    Where A.AllowanceCode = AllowanceCode).FirstOrDefault()

            ' A missing, zero or negative override falls through to the computed caps.
            If EmployeeAllowance IsNot Nothing AndAlso EmployeeAllowance.TaxExemptionAmount.HasValue AndAlso EmployeeAllowance.TaxExemptionAmount.Value > 0 Then
                Return EmployeeAllowance.TaxExemptionAmount.GetValueOrDefault
            End If

            'Max exemption Amount
            Dim Result = GetEmployeeAllowanceMaxTaxExemptionAmount(EmployeeMonthlyPayroll, AllowanceCode, AllowanceTotalAmount)

            'Exemption Amount For Dependent(Students, Family ...)
            Dim DependentsAllowance = GetEmployeePropertyAllowanceForDependants(Employee, PayrollMonth, AllowanceCode, "ALL")

            ' With no dependants allowance configured for this code, only the allowance caps
            ' apply.
            If DependentsAllowance Is Nothing Then
                Return Result
            End If

            'IncludedDependants contains comma delimited list of degrees should be exempted 
            Dim IncludedDependantsDegrees = If(DependentsAllowance.IncludedDependants, String.Empty).Split(New Char() {CChar(",")}, StringSplitOptions.RemoveEmptyEntries).Select(Function(a) CInt(a)).ToList()

            ' IncludedDependants is a comma-separated list of dependant degrees. A null value
            ' becomes an empty list, and a non-integer entry makes CInt throw.
            Dim DependentsExemptionAmount = GetAllowanceDependantsExemptionAmount(Employee, PayrollMonth, IncomeTaxSetup, AllowanceCode, IncludedDependantsDegrees)

            ' The dependants amount can only lower the result, and zero means no dependants limit.
            ' For example, caps 500 with dependants 300 gives 300, while dependants 800 keeps 500.
            If DependentsExemptionAmount <> 0 AndAlso DependentsExemptionAmount < Result Then
                Result = DependentsExemptionAmount
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Takes the smallest of the fixed cap, the percent cap and the paid total, adding caps
        ''' only when they are set. The percent is used as a direct multiplier on basic salary times
        ''' exchange rate, without dividing by 100. For example, cap 1000, percent 0.1, salary 5000,
        ''' rate 1 and total 700 give min(1000, 500, 700) = 500.
        ''' </summary>
        Private Function GetEmployeeAllowanceMaxTaxExemptionAmount(EmployeeMonthlypayroll As MonthlyPayroll, AllowanceCode As String, TotalAmount As Decimal) As Decimal
            Dim Allowance = GetST().GetAllowance(EmployeeMonthlypayroll.ClusterCode, EmployeeMonthlypayroll.PropertyCode, AllowanceCode)
            Dim MaximumTaxExemptionAmounts As New List(Of Decimal)

            If Allowance.MaximumTaxExemptionAmount IsNot Nothing Then
                MaximumTaxExemptionAmounts.Add(Allowance.MaximumTaxExemptionAmount.GetValueOrDefault)
            End If

            If Allowance.MaximumTaxExemptionPercent IsNot Nothing Then
                ' The product goes through Double, so the percent amount can carry binary rounding
                ' before CDec converts it back.
                Dim ExemptionPercentAmount = CDbl(CDbl(EmployeeMonthlypayroll.BasicSalary.GetValueOrDefault) * EmployeeMonthlypayroll.ExchangeRate.GetValueOrDefault * CDbl(Allowance.MaximumTaxExemptionPercent.GetValueOrDefault))
                MaximumTaxExemptionAmounts.Add(CDec(ExemptionPercentAmount))
            End If

            ' The paid total is always in the list, so Min never sees an empty list and the
            ' exemption never exceeds what was paid.
            MaximumTaxExemptionAmounts.Add(TotalAmount)

            Dim Result = MaximumTaxExemptionAmounts.Min()

            Return Result

        End Function

#Region "Employee Dependants"

        ''' <summary>
        ''' Looks up this allowance among the employee's property allowances as evaluated before
        ''' calculation, for the given mode and the employee's unit, occupation and grade. Returns
        ''' Nothing when the code is absent.
        ''' </summary>
        Private Function GetEmployeePropertyAllowanceForDependants(Employee As Employee, PayrollMonth As PayrollMonth, AllowanceCode As String, AllowanceMode As String) As EmployeeRecurringAllowance
            Dim PayrollSetup = GetST().GetPayrollSetup(Employee.ClusterCode, Employee.PropertyCode)
            Dim DependantsAllowances = GetEmployeePropertyAllowancesViewBeforeCalculation(Employee, PayrollMonth, AllowanceMode, PayrollSetup, CInt(Employee.UnitID), Employee.OccupationCode, Employee.GradeCode)

            Dim ExemptionAllowance = (From A In DependantsAllowances
                     Where A.AllowanceCode = AllowanceCode
                     Select A).FirstOrDefault()

            Return ExemptionAllowance

        End Function

        ''' <summary>
        ''' Returns a deferred query filtered by cluster and property. It runs against DataContext
        ''' only when enumerated.
        ''' </summary>
        Private Function GetIncomeTaxFamilyExemptions(ClusterCode As String, PropertyCode As String) As IQueryable(Of IncomeTaxFamilyExemption)
            Dim IncomeTaxExemptionPrst = New IncomeTaxFamilyExemptionPrst(DataContext)
            Dim IncomeTaxFamilyExemptions = IncomeTaxExemptionPrst.GetAll().
                                       Where(Function(Exemption) Exemption.ClusterCode = ClusterCode AndAlso Exemption.PropertyCode = PropertyCode)

            Return IncomeTaxFamilyExemptions
        End Function

#End Region 'End Employee Dependants Region

#End Region 'End Allowances Exemptions Region

        ''' <summary>
        ''' Keys are "DeductionCode,TaxRuleNumber" with amounts summed per key. Unlike allowances,
        ''' no cap or zero filtering is applied. The lookup expects every payroll deduction code to
        ''' exist in the property's deduction setup.
        ''' </summary>
        Private Function GetEmployeeDeductionsExemptions(EmployeeMonthlyPayroll As MonthlyPayroll, IncomeTaxSetup As IncomeTaxSetup) As Dictionary(Of String, Decimal)
            Dim PayrollDeductions = GetST().GetDeductions(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode)

            Dim IncomeTaxDeductionsExemptions = From PayrollDeduction In EmployeeMonthlyPayroll.MonthlyPayrollDeductions
                                            Let Deduction = (From A In PayrollDeductions Where A.DeductionCode = PayrollDeduction.DeductionCode).FirstOrDefault()
                                            Let TaxRuleNumber = Deduction.TaxRuleNumber
                                            Where TaxRuleNumber = IncomeTaxSetup.Rule1409IncludedDeductionRuleNumber
                                            Select New With {.Key = PayrollDeduction.DeductionCode & "," & TaxRuleNumber, .Value = PayrollDeduction.Amount}

            Dim IncomeTaxDeductionsExemptionsResults = IncomeTaxDeductionsExemptions.GroupBy(Function(k) k.Key).
                ToDictionary(Function(k) k.Key, Function(v) v.Sum(Function(x) x.Value))

            Return IncomeTaxDeductionsExemptionsResults

        End Function

#End Region

#Region "Employee Salary Exemption"

        ''' <summary>
        ''' Walks bracket rules in ascending RuleNumber, consuming taxable income bracket by
        ''' bracket. Each bracket exempts its ExemptionPercent of the portion it covers. When
        ''' incremental calculation is off, bracket sizes are treated as annual and divided by 12.
        ''' Income beyond the last bracket earns no exemption.
        ''' </summary>
        Private Function GetEmployeeSalaryExemptions(Employee As Employee, IncomeTaxSetup As IncomeTaxSetup, TaxableIncome As Decimal) As Dictionary(Of String, Decimal)
            Dim Flag = False
            Dim SalaryAmount, ExemptAmount As Decimal
            Dim DivideCount = If(IncomeTaxSetup.UseIncrementalCalculation, 1, 12)

            Dim RemainingAmount = TaxableIncome
            Dim SalaryRuleNumber As Integer
            Dim EmployeeexemptionRecords = New Dictionary(Of String, Decimal)

            Dim SalaryPolicyRules = (From X In GetIncomeTaxSalaryExemptions(Employee.ClusterCode, Employee.PropertyCode)
                                     Order By X.RuleNumber).ToList()

            Dim Exemptions = New Dictionary(Of Integer, Decimal)
            For Each ExemptionRecord In SalaryPolicyRules
                SalaryAmount = If(Exemptions.Count > 0, Exemptions.OrderByDescending(Function(k) k.Key).FirstOrDefault().Value, 0)

                ' For example, with brackets 12000 at 100% and 24000 at 50%, divided by 12, a
                ' taxable 2500 proceeds as follows. The first bracket consumes 1000 and exempts
                ' 1000, leaving 1500. The second holds the remaining 1500 and exempts 750, then
                ' stops.
                If RemainingAmount <= ExemptionRecord.SalaryAmount / DivideCount Then
                    ExemptAmount = RemainingAmount * (ExemptionRecord.ExemptionPercent / 100)
                    Flag = True
                Else
                    RemainingAmount -= ExemptionRecord.SalaryAmount / DivideCount
                    ExemptAmount = (ExemptionRecord.SalaryAmount / DivideCount) * (ExemptionRecord.ExemptionPercent / 100)
                End If

                ' Record keys are running positions 1, 2, 3 and so on, in bracket order, not the
                ' rules' own RuleNumber values.
                SalaryRuleNumber = If(Exemptions.Count > 0, Exemptions.Max(Function(k) k.Key), 0)

                Exemptions.Add(SalaryRuleNumber + 1, ExemptAmount)

                ' The loop stops at the first bracket that holds the rest of the income, so later
                ' brackets add nothing.
                If Flag Then
                    Exit For
                End If

            Next

            ' Each key becomes "Salary type, NoValue, position", so the example above yields two
            ' records worth 1000 and 750.
            Dim EmployeeSalaryExemptions = Exemptions.ToDictionary(Function(a) Enums.IncomeTaxExemptionType.Salary & "," & CStr(IncomeTaxExemptionDefault.NoValue) & "," & a.Key,
                                                                   Function(b) b.Value)

            Return EmployeeSalaryExemptions

        End Function

#End Region

#End Region

    End Class

End Namespace
