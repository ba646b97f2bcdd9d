Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports

''' <summary>
''' The year-to-date payroll figures of the annual income tax return (AR3): payroll, allowance, deduction
''' and loan totals per employee and year over the pay months a report considers ("MM/yyyy"; the year is
''' the last four characters). Employees limits the rows to the report's employees (Nothing: all).
''' </summary>
Friend Module AR3Data

    ''' <summary>
    ''' The one row shape that all four totals return; what Amount, Amount2, Count and Key hold
    ''' depends on the function that fills it. Fields a function leaves unset keep their defaults,
    ''' Nothing or zero.
    ''' </summary>
    Friend Class YearRow
        Public ClusterCode As String
        Public PropertyCode As String
        Public EmployeeNumber As String
        Public Year As String
        ''' <summary>
        ''' Set only by DeductionTotals, to the deduction code.
        ''' </summary>
        Public Key As String
        Public Amount As Double
        ''' <summary>
        ''' Income tax for PayrollTotals and in-kind allowances for AllowanceTotals; the other two
        ''' leave it unused.
        ''' </summary>
        Public Amount2 As Double
        ''' <summary>
        ''' Number of payroll rows in the group; only PayrollTotals sets it.
        ''' </summary>
        Public Count As Integer
    End Class

    ''' <summary>
    ''' Every total groups by this value, so pay months from two years give an employee two rows. A
    ''' value shorter than four characters, or Nothing, is returned unchanged and becomes its own
    ''' group.
    ''' </summary>
    Private Function YearOf(PayMonth As String) As String
        Return If(PayMonth Is Nothing OrElse PayMonth.Length < 4, PayMonth, PayMonth.Substring(PayMonth.Length - 4))
    End Function

    ''' <summary>
    ''' Nothing means no limit, so every employee passes; an empty collection lets no employee pass.
    ''' </summary>
    Private Function Covered(EmployeeNumber As String, Employees As ICollection(Of String)) As Boolean
        Return Employees Is Nothing OrElse Employees.Contains(EmployeeNumber)
    End Function

    ''' <summary>Basic salary and income tax totals and the number of paid months (Amount, Amount2, Count).</summary>
    Friend Function PayrollTotals(DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, Months As List(Of String), Employees As ICollection(Of String)) As List(Of YearRow)
        ' ToList brings the rows into memory before Covered and YearOf are applied, since LINQ to
        ' Entities cannot turn those ordinary functions into SQL. Only the cluster, property and
        ' month test runs in the database.
        Dim Payrolls = DataContext.Set(Of Entities.MonthlyPayroll)().Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And Months.Contains(P.PayMonth)).ToList()
        ' A missing amount counts as zero but its month is still counted: basic salaries of 800,
        ' none and 800 give Amount 1,600 and Count 3.
        Return (From P In Payrolls Where Covered(P.EmployeeNumber, Employees)
                Group P By P.EmployeeNumber, Year = YearOf(P.PayMonth) Into G = Group
                Select New YearRow With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, .Year = Year,
                                         .Amount = CDbl(G.Sum(Function(x) If(x.BasicSalary, 0))),
                                         .Amount2 = CDbl(G.Sum(Function(x) If(x.IncomeTax, 0))),
                                         .Count = G.Count()}).ToList()
    End Function

    ''' <summary>Cash (Amount) and in-kind (Amount2) allowance totals.</summary>
    Friend Function AllowanceTotals(DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, Months As List(Of String), Employees As ICollection(Of String)) As List(Of YearRow)
        ' Allowance lines of the considered months for the whole property; the employee filter is
        ' applied later in memory.
        Dim Lines = DataContext.Set(Of Entities.MonthlyPayrollAllowance)().Where(Function(A) A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode And Months.Contains(A.PayMonth)).ToList()
        ' Codes of the property's allowances flagged in kind; each line's code is matched against
        ' this list in memory.
        Dim InKind = DataContext.Set(Of Entities.Allowance)().Where(Function(A) A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode And A.Inkind).Select(Function(A) A.AllowanceCode).ToList()
        ' Each line lands in exactly one of the two sums, according to whether its code is in the
        ' in-kind list. Lines of 200 under a cash code and 50 under an in-kind code give Amount
        ' 200 and Amount2 50. Count is left at zero.
        Return (From A In Lines Where Covered(A.EmployeeNumber, Employees)
                Group A By A.EmployeeNumber, Year = YearOf(A.PayMonth) Into G = Group
                Select New YearRow With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, .Year = Year,
                                         .Amount = CDbl(G.Where(Function(x) Not InKind.Contains(x.AllowanceCode)).Sum(Function(x) If(x.TotalAmount, 0))),
                                         .Amount2 = CDbl(G.Where(Function(x) InKind.Contains(x.AllowanceCode)).Sum(Function(x) If(x.TotalAmount, 0)))}).ToList()
    End Function

    ''' <summary>One row per employee, year and deduction code; the code is the deduction's key (ADV, SSD, ...).</summary>
    Friend Function DeductionTotals(DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, Months As List(Of String), Employees As ICollection(Of String)) As List(Of YearRow)
        ' Deduction lines of the considered months, loaded into memory before grouping for the
        ' same reason as the payroll totals.
        Dim Lines = DataContext.Set(Of Entities.MonthlyPayrollDeduction)().Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And Months.Contains(D.PayMonth)).ToList()
        ' The deduction code is part of the group key, so one employee and year yields one row per
        ' code. An overall total for the employee needs these rows added up.
        Return (From D In Lines Where Covered(D.EmployeeNumber, Employees)
                Group D By D.EmployeeNumber, Year = YearOf(D.PayMonth), D.DeductionCode Into G = Group
                Select New YearRow With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, .Year = Year,
                                         .Key = DeductionCode, .Amount = CDbl(G.Sum(Function(x) If(x.TotalAmount, 0)))}).ToList()
    End Function

    ''' <summary>Loan installments deducted from payroll (cash payments left out), per employee and year.</summary>
    Friend Function LoanTotals(DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, Months As List(Of String), Employees As ICollection(Of String)) As List(Of YearRow)
        ' Payments are matched on PayrollMonth, and cash payments are left out in the database
        ' query itself.
        Dim Payments = DataContext.Set(Of Entities.LoanPayment)().Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And Months.Contains(P.PayrollMonth) And Not P.IsCashPayment).ToList()
        ' All loans of the property are loaded, because the employee of each payment is taken from
        ' its loan.
        Dim Loans = DataContext.Set(Of Entities.Loan)().Where(Function(L) L.ClusterCode = ClusterCode And L.PropertyCode = PropertyCode).ToList()
        ' The inner join drops any payment whose loan is not among the property's loans. The
        ' filter and the grouping both use the loan's employee number.
        Return (From P In Payments
                Join L In Loans On P.LoanID Equals L.LoanID
                Where Covered(L.EmployeeNumber, Employees)
                Group P By L.EmployeeNumber, Year = YearOf(P.PayrollMonth) Into G = Group
                Select New YearRow With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, .Year = Year,
                                         .Amount = CDbl(G.Sum(Function(x) x.PaymentAmount))}).ToList()
    End Function

End Module

Partial Public Class AR3Report

    ''' <summary>
    ''' Returns a list of the filter's employee numbers, which restricts every total. An empty
    ''' filter therefore yields no rows at all, rather than all employees.
    ''' </summary>
    Private Function CoveredEmployees() As List(Of String)
        Return FilterView.Select(Function(F) F.EmployeeNumber).ToList()
    End Function

    ''' <summary>Basic salary, income tax and paid months per employee and year of the considered pay months.</summary>
    Private Function GetAR3Payroll() As IQueryable(Of AR3Payroll)
        ' Amount becomes basic salary, Amount2 income tax and Count the month count. AsQueryable
        ' only wraps the in-memory list, so query operators applied later run in memory, not in
        ' the database.
        Return AR3Data.PayrollTotals(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, CoveredEmployees()).
            Select(Function(R) New AR3Payroll With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .Year = R.Year,
                                                   .EmployeeTotalBasicSalary = R.Amount, .EmployeeTotalIncomeTax = R.Amount2, .EmployeeTotalMonth = R.Count}).AsQueryable()
    End Function

    ''' <summary>Cash and in-kind allowance totals per employee and year.</summary>
    Private Function GetAR3Allowances() As IQueryable(Of AR3AllowancesView)
        ' Amount is the cash total (EmployeeTotalKindAllowances) and Amount2 the in-kind total.
        Return AR3Data.AllowanceTotals(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, CoveredEmployees()).
            Select(Function(R) New AR3AllowancesView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .Year = R.Year,
                                                          .EmployeeTotalKindAllowances = R.Amount, .EmployeeTotalInKindAllowances = R.Amount2}).AsQueryable()
    End Function

    ''' <summary>Deduction totals per employee, year and deduction code (the key GetAR3Deductions sums by).</summary>
    Private Function GetYTDDeductions() As IQueryable(Of YTDDeductionsView)
        ' The deduction code goes into both DeductionCode and DeductionKey.
        Return AR3Data.DeductionTotals(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, CoveredEmployees()).
            Select(Function(R) New YTDDeductionsView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .Year = R.Year,
                                                          .DeductionCode = R.Key, .DeductionKey = R.Key, .Amount = R.Amount}).AsQueryable()
    End Function

    ''' <summary>Loan installments deducted per employee and year.</summary>
    Private Function GetYTDLoanDeductions() As IQueryable(Of YTDLoansView)
        ' Only Amount is carried over, as LoanTotals fills nothing else.
        Return AR3Data.LoanTotals(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, CoveredEmployees()).
            Select(Function(R) New YTDLoansView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .Year = R.Year,
                                                     .Amount = R.Amount}).AsQueryable()
    End Function

End Class

End Namespace

Namespace Bayan.Business.Reports.CustomReport.DataSource

Partial Public Class AR3

    ''' <summary>
    ''' Unlike the AR3Report version, this one may return Nothing, which Covered treats as no limit.
    ''' </summary>
    Private Function CoveredEmployees() As List(Of String)
        ' With no filter, every employee of the property is included in the totals.
        If FilterView Is Nothing Then Return Nothing
        Return FilterView.Select(Function(F) F.EmployeeNumber).ToList()
    End Function

    ''' <summary>Basic salary, income tax and paid months per employee and year of the considered pay months.</summary>
    Private Function GetAR3Payroll() As IQueryable(Of AR3Payroll)
        ' Same mapping as the AR3Report version: basic salary, income tax and month count come
        ' from Amount, Amount2 and Count.
        Return AR3Data.PayrollTotals(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, CoveredEmployees()).
            Select(Function(R) New AR3Payroll With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .Year = R.Year,
                                                   .EmployeeTotalBasicSalary = R.Amount, .EmployeeTotalIncomeTax = R.Amount2, .EmployeeTotalMonth = R.Count}).AsQueryable()
    End Function

    ''' <summary>Cash and in-kind allowance totals per employee and year.</summary>
    Private Function GetAR3Allowances() As IQueryable(Of AR3AllowancesView)
        ' Cash comes from Amount and in-kind from Amount2, as in the AR3Report version.
        Return AR3Data.AllowanceTotals(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, CoveredEmployees()).
            Select(Function(R) New AR3AllowancesView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .Year = R.Year,
                                                          .EmployeeTotalKindAllowances = R.Amount, .EmployeeTotalInKindAllowances = R.Amount2}).AsQueryable()
    End Function

    ''' <summary>Deduction totals per employee, year and deduction code (the key GetAR3Deductions sums by).</summary>
    Private Function GetYTDDeductions() As IQueryable(Of YTDDeductionsView)
        ' As in the AR3Report version, the code fills both the code and the key fields.
        Return AR3Data.DeductionTotals(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, CoveredEmployees()).
            Select(Function(R) New YTDDeductionsView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .Year = R.Year,
                                                          .DeductionCode = R.Key, .DeductionKey = R.Key, .Amount = R.Amount}).AsQueryable()
    End Function

    ''' <summary>Loan installments deducted per employee and year.</summary>
    Private Function GetYTDLoanDeductions() As IQueryable(Of YTDLoansView)
        ' Loan totals per employee and year, with the same rule that a Nothing filter means all
        ' employees.
        Return AR3Data.LoanTotals(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, CoveredEmployees()).
            Select(Function(R) New YTDLoansView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .Year = R.Year,
                                                     .Amount = R.Amount}).AsQueryable()
    End Function

End Class

End Namespace
