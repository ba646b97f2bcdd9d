Imports Xunit
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Extensions.WFRequests

' Daltedex: the computed amounts of the payroll sheet, loan and calculation views, and the page
' each workflow request type opens.
Public Class DaltedexViewsTests

    <Fact>
    Public Sub LaborRegularPayPaysOffHoursAtTheHourlyRateAndTotalAddsStoredExtraPay()
        Dim row As New Sheets.Labor With {.HourlyRate = 12.5D, .RegularHours = 160, .OffHours = 8, .ExtraHourRate = 20, .ExtraHours = 3, .ExtraPay = 100}
        ' RegularPay = 12.5 × (160 + 8) = 2100, so off hours are paid at the hourly rate.
        Assert.Equal(2100D, row.RegularPay)
        ' TotalPay = 2100 + ExtraPay 100 = 2200; ExtraHourRate × ExtraHours (60) is not added.
        Assert.Equal(2200D, row.TotalPay)
    End Sub

    <Fact>
    Public Sub CasualMonthlySalaryPaysOffDaysAndTotalAddsServiceChargeAmount()
        Dim row As New Sheets.Casual With {.DailyRate = 150, .RegularDays = 20, .OffDays = 4, .ServiceChargeDailyRate = 9, .ServiceChargeAmount = 75}
        ' MonthlyBasicSalary = 150 × (20 + 4) = 3600.
        Assert.Equal(3600D, row.MonthlyBasicSalary)
        ' 3600 + ServiceChargeAmount 75 = 3675; ServiceChargeDailyRate 9 does not enter either
        ' result.
        Assert.Equal(3675D, row.TotalAmount)
    End Sub

    <Fact>
    Public Sub OvertimeAmountIsPayRateTimesHoursOnly()
        Dim row As New Sheets.Overtime With {.PayRate = 12.5D, .OTHours = 4, .OTRate = 1.5D, .OTSalary = 999}
        ' 12.5 × 4 = 50; neither OTRate 1.5 nor OTSalary 999 changes the amount.
        Assert.Equal(50D, row.OTAmount)
    End Sub

    <Fact>
    Public Sub LoanRemainingAmountIsNotClampedWhenOverpaid()
        Assert.Equal(750D, New Transactions.Loan With {.LoanAmount = 1000, .PaidAmount = 250}.RemainingAmount)
        ' 1000 − 1050 gives −50, so an overpaid loan shows a negative remainder.
        Assert.Equal(-50D, New Transactions.Loan With {.LoanAmount = 1000, .PaidAmount = 1050}.RemainingAmount)
    End Sub

    <Fact>
    Public Sub CalculationAllowanceTotalIsNonRecurringPlusCalculated()
        Dim row As New Calculation.Employee.AllowanceDetails With {.NonRecurringAmount = 150, .CalculatedAmount = 800, .OriginalRecurringAmount = 1000}
        ' 150 + 800 = 950; OriginalRecurringAmount 1000 is not part of the total.
        Assert.Equal(950D, row.TotalAmount)
    End Sub

    <Fact>
    Public Sub RequestPagesFollowTheTypeNumberAndUnknownTypesGetTheCustomPages()
        Assert.Equal("/Forms/Workflow/LoanRequest.aspx", Request.GetRequestPath("7"))
        Assert.Equal("/Forms/Workflow/LoanRequestSummary.aspx", Request.GetRequestSummaryPath("7"))
        ' Type "100", like a Nothing type on the next line, gets the custom request pages.
        Assert.Equal("/Forms/Workflow/CustomeRequest.aspx", Request.GetRequestPath("100"))
        Assert.Equal("/Forms/Workflow/CustomeRequestSummary.aspx", Request.GetRequestSummaryPath(Nothing))
    End Sub

    <Fact>
    Public Sub PersonalInformationsRequestReadsBackEachDependantFieldAndNoDocuments()
        ' Both documents are Nothing before the request is written out.
        Dim Sent As New ChangePersonalInformationsRequest With {.ChangeType = "DEP", .OfficialDocument = Nothing, .DependantOfficialDocument = Nothing}
        Sent.EmployeeDependants.Add(New EmployeeDependants With {.DependantTypeCode = "S", .DependantName = "Lina", .DependantNameAlternate = "Lina H.",
                                                                 .BirthPlace = "Beirut", .NationalNumber = "00714"})
        Dim Read As New ChangePersonalInformationsRequest
        ' FillDetails reads the XML that GetXML wrote into a new, empty request, so the dependant
        ' must survive the round trip.
        Read.FillDetails(Sent.GetXML())

        Dim Dependant As EmployeeDependants = Read.EmployeeDependants.Single()
        Assert.Equal({"Lina", "Lina H.", "Beirut", "00714"}, {Dependant.DependantName, Dependant.DependantNameAlternate, Dependant.BirthPlace, Dependant.NationalNumber})
        ' Reading the property does not throw, so after reading, the request holds document
        ' objects even though none were sent; their dates are Nothing.
        Assert.Null(Read.OfficialDocument.ExpiryDate)
        Assert.Null(Read.DependantOfficialDocument.IssueDate)
    End Sub

End Class
