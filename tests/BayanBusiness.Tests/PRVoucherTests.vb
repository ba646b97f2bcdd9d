Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Xunit

''' <summary>
''' The company-wide overtime sheet (PR.OvertimeRatesAndLoanPayments) and the payroll voucher report of re-shared costs (PR.MonthlyPayrollReports)
''' through the PR service on the SQLite stand-in; cluster C1 belongs to the company CO of one grouping.
''' </summary>
Public Class PRVoucherTests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own connection string and
    ''' a freshly seeded database from the constructor.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    ''' <summary>
    ''' A random grouping, so the empty-sheet check below can use another random Guid that matches
    ''' no company.
    ''' </summary>
    Private ReadOnly Grouping As Guid = Guid.NewGuid()

    Public Sub New()
        TestData.SeedProperty(ConnStr)
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.Add(ConnStr, New Company With {.CompanyCode = "CO", .CompanyName = "Company", .CompanyGrouping = Grouping})
        Using Cxt As New BayanEntities(ConnStr)
            ' Single throws unless the seeding above left exactly one Cluster row. Linking that
            ' cluster to CO ties the seeded property to Grouping, which is the value the sheet is
            ' later asked for.
            Cxt.Set(Of Cluster)().Single().CompanyCode = "CO"
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Every field is fixed except the document number and the compensation method. OTSalary is set
    ''' directly to 30, the figure the sheet test expects back.
    ''' </summary>
    Private Function Overtime(DocumentNumber As String, CompensationMethodID As Integer) As Overtime
        Return New Overtime With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .PayMonth = TestData.Month,
                                  .OTDate = #1/10/2024#, .DocumentNumber = DocumentNumber, .OTTypeCode = "N", .OTRate = 1.5D, .OTHours = 3D, .PayRate = 10D,
                                  .CompansationMethodID = CompensationMethodID, .OTSalary = 30D}
    End Function

    <Fact>
    Public Sub OvertimeSheetWithCalculatedRateListsTheGroupingsOvertimeOfTheMonth()
        ' The two rows differ only in compensation method (2 for D1, 3 for D2). Only D1 is
        ' expected on the sheet, so the method decides which rows are listed.
        TestData.Add(ConnStr, Overtime("D1", 2), Overtime("D2", 3))

        Dim Sheet = New PR(ConnStr).GetOvertimewithcalculatedRate(Grouping, TestData.Month)

        Dim Row = Assert.Single(Sheet)
        ' UnitName is not set on the overtime row, so "Unit" has to come from the seeded data the
        ' service joins in.
        Assert.Equal({"D1", "000002", "Unit"}, {Row.DocumentNumber, Row.EmployeeNumber, Row.UnitName})
        Assert.Equal(30D, Row.OTSalary)
        ' A grouping no company belongs to gives an empty sheet, not an error.
        Assert.Empty(New PR(ConnStr).GetOvertimewithcalculatedRate(Guid.NewGuid(), TestData.Month))
    End Sub

    ''' <summary>
    ''' Employee 000003's payroll is charged to property P2, so only his voucher line is re-shared; the
    ''' lines carry the T-codes that take their value from no source.
    ''' </summary>
    <Fact>
    Public Sub ResharingReportListsTheVoucherLinesOfPayrollsChargedToAnotherUnit()
        TestData.SeedEmployee(ConnStr, "000003")
        ' T1 has a TCodeSourceID, while T2 has none but carries default fund F1. The single T-code
        ' expected on the line below is T2.
        TestData.Add(ConnStr,
            New BOAccount With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AccountNumber = "6100", .AccountName = "Salaries"},
            New BOTCodeSetup With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .TCode = "T1", .TCodeSourceID = 1},
            New BOTCodeSetup With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .TCode = "T2", .DefaultFund = "F1"})
        ' Both employees get the same payroll and a 1000 debit on account 6100. The only
        ' difference is that 000003's payroll unit property is P2 rather than the seeded property.
        For Each Number In {"000002", "000003"}
            TestData.Add(ConnStr,
                New MonthlyPayroll With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .PayMonth = TestData.Month, .EmployeeNumber = Number,
                                         .UnitID = 1, .EmployeeTypeCode = "E", .CurrencyCode = "USD",
                                         .PayrollUnitPropertyCode = If(Number = "000003", "P2", TestData.Prop), .PayrollUnitID = 1},
                New BOVoucherDetail With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .PayMonth = TestData.Month, .VoucherTypeCode = "P",
                                          .RecordNumber = CInt(Number), .EmployeeNumber = Number, .AccountNumber = "6100", .DBAmount = 1000D,
                                          .CurrencyCode = "USD", .FinancialGroupCode = "11"})
        Next

        ' ToList runs the query once, so the assertions below all read the same materialized
        ' lines.
        Dim Lines = New PR(ConnStr).MonthlyPayrollReportResharingTemp(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, True, False).ToList()

        Dim Line = Assert.Single(Lines)
        ' CurrencyName "Dollar" is not set here for USD, so it comes from seeded data. AccountName
        ' comes from the BOAccount added above.
        Assert.Equal({"000003", "Salaries", "Dollar"}, {Line.EmployeeMainDetails.EmployeeBasicDetails.EmployeeNumber, Line.Account.AccountName, Line.CurrencyName})
        Assert.Equal(1000D, Line.DBAmount)
        Dim TCode = Assert.Single(Line.Account.TCodeValues)
        Assert.Equal({"T2", "F1"}, {TCode.TCodeName, TCode.DefaultFund})
    End Sub

End Class
