Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Xunit

''' <summary>
''' Monthly income tax on a bonus entered for the month: a non-recurring allowance is part of the
''' month's taxable income (PR.TaxableIncomeAndExemptions reads the line's amount as MonthlyAmount), unless its allowance is
''' taxed at a fixed percent (read as the line's FixedIncomeTax): that line's tax (its FixedValue) is
''' added to the tax on the slices.
''' </summary>
Public Class PRTaxableAllowanceTests

    ''' <summary>
    ''' Each test seeds one employee with payroll and income tax setup and adds a taxable bonus and
    ''' a second non-recurring allowance. It writes both as that employee's allowance lines for the
    ''' month, runs the calculation, and reads back taxable income and income tax. In the first test
    ''' the fixed-percent line stays out of taxable income, and its own tax is added: 1000 + 500
    ''' gives 1500, taxed 100 on the slices, plus 5% of 300 = 15, for 115.
    ''' </summary>
    <Fact>
    Public Sub NonRecurringAllowanceOfTheMonthIsTaxedWithTheSalary()
        Dim ConnStr As String = TestData.NewConnectionString()
        TestData.SeedProperty(ConnStr)
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedPayrollSetup(ConnStr)
        TestData.SeedIncomeTax(ConnStr)
        TestData.Add(ConnStr, New Allowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AllowanceCode = "BN", .AllowanceName = "Bonus", .Recurring = False, .Taxable = True},
                     New Allowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AllowanceCode = "FX", .AllowanceName = "Commission", .Recurring = False, .Taxable = True, .FixedIncomeTax = True, .FixedIncomeTaxPercent = 5D})
        ' The month is prepared before its allowance lines are written, so the calculation that
        ' follows reads lines entered into an already prepared month.
        Call New PR(ConnStr).PrepareForPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month)
        For Each Line In {New With {.Code = "BN", .Amount = 500D}, New With {.Code = "FX", .Amount = 300D}}
            TestData.Add(ConnStr, New MonthlyPayrollAllowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .PayMonth = TestData.Month, .ForMonth = TestData.Month,
                                                                    .EmployeeNumber = "000002", .AllowanceCode = Line.Code, .AllowanceAmount = Line.Amount})
        Next

        ' Only employee 000002 is calculated; the result is then read through a new context, so it
        ' reflects what the calculation saved.
        Call New PR(ConnStr).StartPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month, New List(Of String) From {"000002"}, Nothing, Nothing, True, False)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Payroll As MonthlyPayroll = Cxt.MonthlyPayrolls.Single(Function(P) P.EmployeeNumber = "000002" AndAlso P.PayMonth = TestData.Month)
            ' Both values are nullable decimals, read with Value; comparing them as one array
            ' reports both when either is off.
            Assert.Equal({1500D, 115D}, {Payroll.TaxableIncome.Value, Payroll.IncomeTax.Value})
        End Using
    End Sub

    ''' <summary>
    ''' A non-taxable allowance of the month stays out of its taxable income: 1000 + the taxable
    ''' bonus of 500, taxed 100 on the slices.
    ''' </summary>
    <Fact>
    Public Sub NonTaxableAllowanceOfTheMonthIsNotTaxed()
        Dim ConnStr As String = TestData.NewConnectionString()
        TestData.SeedProperty(ConnStr)
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedPayrollSetup(ConnStr)
        TestData.SeedIncomeTax(ConnStr)
        TestData.Add(ConnStr, New Allowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AllowanceCode = "BN", .AllowanceName = "Bonus", .Recurring = False, .Taxable = True},
                     New Allowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AllowanceCode = "TR", .AllowanceName = "Transport", .Recurring = False, .Taxable = False})
        Call New PR(ConnStr).PrepareForPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month)
        ' The transport line of 300 is written exactly like the bonus, so only its allowance's
        ' Taxable flag keeps it out of the 1500.
        For Each Line In {New With {.Code = "BN", .Amount = 500D}, New With {.Code = "TR", .Amount = 300D}}
            TestData.Add(ConnStr, New MonthlyPayrollAllowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .PayMonth = TestData.Month, .ForMonth = TestData.Month,
                                                                    .EmployeeNumber = "000002", .AllowanceCode = Line.Code, .AllowanceAmount = Line.Amount})
        Next

        Call New PR(ConnStr).StartPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month, New List(Of String) From {"000002"}, Nothing, Nothing, True, False)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Payroll As MonthlyPayroll = Cxt.MonthlyPayrolls.Single(Function(P) P.EmployeeNumber = "000002" AndAlso P.PayMonth = TestData.Month)
            Assert.Equal({1500D, 100D}, {Payroll.TaxableIncome.Value, Payroll.IncomeTax.Value})
        End Using
    End Sub

End Class
