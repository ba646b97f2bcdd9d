Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Xunit

''' <summary>
''' Bayan payroll through the PR service on the SQLite stand-in: employee 000002 earns 1000 a
''' month, with a housing allowance of 200 and a deduction of 50.
''' </summary>
Public Class PRTests

    Private ReadOnly ConnStr As String = TestData.NewConnectionString()

    Public Sub New()
        TestData.SeedProperty(ConnStr)
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedPayrollSetup(ConnStr)
        TestData.Add(ConnStr, New Allowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AllowanceCode = "HA", .AllowanceName = "Housing", .Taxable = True, .IncludedInSocialSecurity = True},
                     New Deduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DeductionCode = "CL", .DeductionName = "Club", .Recurring = True, .ActiveRecurring = True},
                     New EmployeeAllowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .AllowanceCode = "HA", .AllowanceAmount = 200D, .StartDate = #1/1/2024#},
                     New EmployeeDeduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .DeductionCode = "CL", .DeductionAmount = 50D, .StartDate = #1/1/2024#})
    End Sub

    Private Function Calculate() As MonthlyPayroll
        Dim Service As New PR(ConnStr)
        Service.PrepareForPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month)
        Service.StartPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month, New List(Of String) From {"000002"}, Nothing, Nothing, True, False)
        Service.UpdatePayrollMonthCalculationData(TestData.Cluster, TestData.Prop, TestData.Month, 1)
        Using Cxt As New BayanEntities(ConnStr)
            Return Cxt.MonthlyPayrolls.Include("MonthlyPayrollAllowances").Include("MonthlyPayrollDeductions").Single(Function(P) P.EmployeeNumber = "000002" AndAlso P.PayMonth = TestData.Month)
        End Using
    End Function

    <Fact>
    Public Sub MonthlyPayrollAddsTheAllowanceAndTakesTheDeduction()
        Dim Payroll As MonthlyPayroll = Calculate()

        Assert.True(Payroll.Calculated)
        Assert.Equal(200D, Payroll.MonthlyPayrollAllowances.Single(Function(A) A.AllowanceCode = "HA").TotalAmount)
        Assert.Equal(50D, Payroll.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "CL").TotalAmount)
        Assert.Equal(1150D, Payroll.NetSalary)
        Assert.Equal(1200D, Payroll.GrossSalary)
    End Sub

    ''' <summary>
    ''' Monthly (not incremental) income tax: the month's taxable income is the basic salary and the
    ''' non-recurring allowances, so the recurring housing allowance stays out of it.
    ''' </summary>
    <Fact>
    Public Sub IncomeTaxIsTakenOnTheMonthsTaxableIncomeAboveTheFreeSlice()
        TestData.SeedIncomeTax(ConnStr)

        Dim Payroll As MonthlyPayroll = Calculate()

        Assert.Equal(1000D, Payroll.TaxableIncome)
        Assert.Equal(50D, Payroll.IncomeTax)
        Assert.Equal(50D, Payroll.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "TX").TotalAmount)
        Assert.Equal(1100D, Payroll.NetSalary)
    End Sub

    <Fact>
    Public Sub SocialSecuritySharesAreTakenOnTheSalaryWithItsAllowancesAndReturned()
        TestData.SeedSocialSecurity(ConnStr)

        Dim Payroll As MonthlyPayroll = Calculate()

        Dim Share As MonthlyPayrollDeduction = Payroll.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "SS")
        Assert.Equal({84D, 168D}, {Share.TotalAmount.Value, Share.EmployerShareAmount.Value})
        Assert.Equal(84D, Payroll.MonthlyPayrollAllowances.Single(Function(A) A.AllowanceCode = "RS").TotalAmount)
        Assert.Equal(1150D, Payroll.NetSalary)
        Using Cxt As New BayanEntities(ConnStr)
            Assert.Equal(1200D, Cxt.Employees.Single().SSSalary)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheMonthPostsItAndOpensTheNext()
        Calculate()
        Call New PR(ConnStr).StartMonthClosure(TestData.Cluster, TestData.Prop, TestData.Month, False, 1)

        Using Cxt As New BayanEntities(ConnStr)
            Assert.True(Cxt.PayrollMonths.Single(Function(M) M.PayMonth = TestData.Month).Posted)
            Dim NextMonth = Cxt.PayrollMonths.Single(Function(M) M.PayMonth = "02/2024")
            Assert.Equal({#2/1/2024#, #2/29/2024#}, {NextMonth.FirstDate, NextMonth.LastDate})
            Assert.Equal(29, Cxt.TKDailySheets.Count(Function(S) S.TKDate >= #2/1/2024#))
        End Using
        Assert.Equal("02/2024", New PR(ConnStr).GetCurrentPayrollMonth(TestData.Cluster, TestData.Prop).PayMonth)
    End Sub

    <Fact>
    Public Sub AMonthNotCalculatedCannotBeClosed()
        Assert.Throws(Of Raldano.Bayan.Entities.Extensions.PayrollMonthNotCalculatedException)(Sub() Call New PR(ConnStr).StartMonthClosure(TestData.Cluster, TestData.Prop, TestData.Month, False, 1))
    End Sub

    <Fact>
    Public Sub PayrollIsNotCalculatedWhileASignificantDeductionInUseIsUnmapped()
        TestData.Add(ConnStr, New SignificantDeduction With {.ClusterCode = TestData.Cluster, .DeductionKey = "TAX", .DeductionDescription = "Income tax"})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of IncomeTaxSetup)().Single().UseIncomeTax = True
            Cxt.SaveChanges()
        End Using

        Assert.Throws(Of Raldano.Bayan.Entities.Extensions.UnMappedSignificantData)(Sub() Call New PR(ConnStr).PrepareForPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month))
    End Sub

End Class
