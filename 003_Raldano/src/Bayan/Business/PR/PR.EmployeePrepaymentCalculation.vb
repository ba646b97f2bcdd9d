' Builds payroll prepayment data for one cluster and property. One method fills a
' calculation-details object with allowance, salary, deduction and vacation rows. Another lists
' prepayment records for the employees a user can see in a payroll month, and widens the filter
' when that month is still open. The third creates a prepayment: it validates the vacation list,
' takes the next prepayment ID, and derives the vacation span and expected return date from
' timekeeping checks. It then writes every vacation under that ID before writing the prepayment
' record itself.
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views


Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits Base.BusinessManagerBase
    Implements Interfaces.PR.IPR

#Region "Public Methods"

#Region "EmployeePrepayment"

    ''' <summary>
    ''' Fills a new CalculationDetails with allowance, salary, deduction and vacation parts set from
    ''' literal values, and merges matching vacation rows before returning it.
    ''' </summary>
    Public Function GetEmployeePrepaymentCalculationDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal PayrollMonth As String) As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails Implements Interfaces.PR.IPR.GetEmployeePrepaymentCalculationDetails

        Dim CalculationDetails As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails = New Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails

        Dim AllowanceDetailsList As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.AllowanceDetails) = New List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.AllowanceDetails)

        ' One variable is reused for every allowance, and each block assigns a fresh instance
        ' before setting fields, so entries already added to the list keep their own values.
        Dim item1 As Entities.Extensions.Views.Payroll.Calculation.Employee.AllowanceDetails = New Entities.Extensions.Views.Payroll.Calculation.Employee.AllowanceDetails
        item1.AllowanceCode = "BON"
        item1.AllowanceName = "Indemnity Bonus"
        item1.AllowanceNameAlternate = "Indemnity Bonus"
        item1.CalculatedAmount = 0
        item1.CalculatedDays = 0
        item1.ForMonth = "01/2014"
        item1.NonRecurringAmount = 10
        item1.OriginalRecurringAmount = 0
        item1.RecurringDays = 0

        AllowanceDetailsList.Add(item1)

        item1 = New Entities.Extensions.Views.Payroll.Calculation.Employee.AllowanceDetails
        item1.AllowanceCode = "BQT"
        item1.AllowanceName = "Banquet Overtime"
        item1.AllowanceNameAlternate = "Banquet Overtime"
        item1.CalculatedAmount = 10
        item1.CalculatedDays = 3
        item1.ForMonth = "01/2014"
        item1.NonRecurringAmount = 0
        item1.OriginalRecurringAmount = 100
        item1.RecurringDays = 2

        AllowanceDetailsList.Add(item1)

        item1 = New Entities.Extensions.Views.Payroll.Calculation.Employee.AllowanceDetails
        item1.AllowanceCode = "BSD"
        item1.AllowanceName = "Last Month Salary"
        item1.AllowanceNameAlternate = "Last Month Salary"
        item1.CalculatedAmount = 0
        item1.CalculatedDays = 0
        item1.ForMonth = "01/2014"
        item1.NonRecurringAmount = 100
        item1.OriginalRecurringAmount = 0
        item1.RecurringDays = 0

        AllowanceDetailsList.Add(item1)

        item1 = New Entities.Extensions.Views.Payroll.Calculation.Employee.AllowanceDetails
        item1.AllowanceCode = "GRT"
        item1.AllowanceName = "Return GOSI"
        item1.AllowanceNameAlternate = "Return GOSI"
        item1.CalculatedAmount = 20
        item1.CalculatedDays = 3
        item1.ForMonth = "01/2014"
        item1.NonRecurringAmount = 0
        item1.OriginalRecurringAmount = 20
        item1.RecurringDays = 1

        AllowanceDetailsList.Add(item1)

        ' Allowance rows are passed through in insertion order without grouping, unlike the
        ' vacation rows further down.
        CalculationDetails.AllowanceDetailsList = AllowanceDetailsList

        ' Salary figures form a single object, not a list, so the result carries exactly one
        ' SalaryDetails.
        Dim SalaryDetails As Entities.Extensions.Views.Payroll.Calculation.Employee.SalaryDetails = New Entities.Extensions.Views.Payroll.Calculation.Employee.SalaryDetails
        SalaryDetails.DueDays = 10
        SalaryDetails.DueSalary = 100
        SalaryDetails.DueVacationDays = 3
        SalaryDetails.DueVacationDaysCost = 40
        SalaryDetails.PaidDays = 10
        SalaryDetails.PaidVacationDays = 3
        SalaryDetails.PaidVacationDaysCost = 2
        SalaryDetails.TotalDays = 4
        SalaryDetails.UnpaidVacationDays = 4
        SalaryDetails.WorkingDays = 30

        CalculationDetails.SalaryDetails = SalaryDetails

        Dim DeductionDetailsList As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.DeductionDetails) = New List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.DeductionDetails)

        ' As with the allowances, Ditem1 gets a new instance before each block so the earlier
        ' deduction rows in the list are not altered.
        Dim Ditem1 As Entities.Extensions.Views.Payroll.Calculation.Employee.DeductionDetails = New Entities.Extensions.Views.Payroll.Calculation.Employee.DeductionDetails
        Ditem1.CalculatedAmount = 100
        Ditem1.CalculatedDays = 10
        Ditem1.DeductionCode = "ADV"
        Ditem1.DeductionName = "Salary advance"
        Ditem1.DeductionNameAlternate = "سلفة راتب"
        Ditem1.ForMonth = "01/2014"
        Ditem1.NonRecurringAmount = 0
        Ditem1.RecurringDays = 2

        DeductionDetailsList.Add(Ditem1)

        Ditem1 = New Entities.Extensions.Views.Payroll.Calculation.Employee.DeductionDetails
        Ditem1.CalculatedAmount = 0
        Ditem1.CalculatedDays = 0
        Ditem1.DeductionCode = "ART"
        Ditem1.DeductionName = "AIR Ticket Sector"
        Ditem1.DeductionNameAlternate = "AIR Ticket Sector"
        Ditem1.ForMonth = "01/2014"
        Ditem1.NonRecurringAmount = 100
        Ditem1.RecurringDays = 0

        DeductionDetailsList.Add(Ditem1)

        Ditem1 = New Entities.Extensions.Views.Payroll.Calculation.Employee.DeductionDetails
        Ditem1.CalculatedAmount = 0
        Ditem1.CalculatedDays = 0
        Ditem1.DeductionCode = "BLN"
        Ditem1.DeductionName = "Bank Loan"
        Ditem1.DeductionNameAlternate = "Bank Loan"
        Ditem1.ForMonth = "01/2014"
        Ditem1.NonRecurringAmount = 200
        Ditem1.RecurringDays = 0

        DeductionDetailsList.Add(Ditem1)

        ' Deductions, like allowances, are attached ungrouped and in the order they were added.
        CalculationDetails.DeductionDetailsList = DeductionDetailsList

        Dim VacationDetailsList As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails) = New List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails)

        Dim vitem1 As Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails = New Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails
        vitem1.VacationTypeCode = "G"
        vitem1.VacationTypeName = "Marriage"
        vitem1.VacationTypeNameAlternate = "زواج"
        vitem1.VacationDays = 2
        vitem1.VacationAmount = 100
        vitem1.ForMonth = "01/2014"

        Dim vitem2 As Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails = New Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails
        vitem2.VacationTypeCode = "P"
        vitem2.VacationTypeName = "Ramadan"
        vitem2.VacationTypeNameAlternate = "رمضان"
        vitem2.VacationDays = 3
        vitem2.VacationAmount = 50
        vitem2.ForMonth = "02/2014"

        Dim vitem3 As Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails = New Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails
        vitem3.VacationTypeCode = "C"
        vitem3.VacationTypeName = "Work Accident---"
        vitem3.VacationTypeNameAlternate = "اصابة عمل"
        vitem3.VacationDays = 4
        vitem3.VacationAmount = 150
        vitem3.ForMonth = "01/2014"

        Dim vitem4 As Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails = New Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails
        vitem4.VacationTypeCode = "C"
        vitem4.VacationTypeName = "Work Accident---"
        vitem4.VacationTypeNameAlternate = "اصابة عمل"
        vitem4.VacationDays = 3
        vitem4.VacationAmount = 150
        vitem4.ForMonth = "01/2014"

        ' The third and fourth rows share type code, both names and month string, so the grouping
        ' below collapses them into one row.
        VacationDetailsList.Add(vitem1)
        VacationDetailsList.Add(vitem2)
        VacationDetailsList.Add(vitem3)
        VacationDetailsList.Add(vitem4)
        ' Groups vacation rows by type code, name, alternate name and month, and sums days and
        ' amounts per group; for the two matching rows, 4 + 3 gives 7 days and 150 + 150 gives
        ' 300. Rows with the same code but a different month or name stay separate, so the four
        ' inputs become three rows, ordered by the first appearance of each key.
        Dim ListAfterGRouping = (From Gvd In VacationDetailsList
                         Group By Gvd.VacationTypeCode, Gvd.VacationTypeName, Gvd.VacationTypeNameAlternate, Gvd.ForMonth Into VD = Group).Select(Function(GVD) New Entities.Extensions.Views.Payroll.Calculation.Employee.VacationDetails With {.ForMonth = GVD.ForMonth, .VacationTypeCode = GVD.VacationTypeCode, .VacationTypeName = GVD.VacationTypeName, .VacationTypeNameAlternate = GVD.VacationTypeNameAlternate, .VacationDays = GVD.VD.Sum(Function(ve) ve.VacationDays), .VacationAmount = GVD.VD.Sum(Function(vd) vd.VacationAmount)})

        ' ToList runs the grouping once; the query on its own is deferred and would be
        ' re-evaluated on every enumeration.
        VacationDetailsList = ListAfterGRouping.ToList

        CalculationDetails.VacationDetailsList = VacationDetailsList


        Return CalculationDetails

    End Function

    Public Function GetEmployeePrepaymentsViewByPayrollMonth(ByVal ClusterCode As String,
                                                             ByVal PropertyCode As String,
                                                             ByVal PayrollMonth As String,
                                                             ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.MainDetails) Implements Interfaces.PR.IPR.GetEmployeePrepaymentsViewByPayrollMonth
        Dim EmployeePrepaymentsViewList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.MainDetails)

        Dim EmployeePrepaymentPrs As DBContext.EmployeePrepaymentPrst = New DBContext.EmployeePrepaymentPrst(DataContext)
        Dim EmployeePrepaymentList As List(Of Entities.EmployeePrepayment) = New List(Of Entities.EmployeePrepayment)()
        ' Limits results to employees linked to the user; if none are returned, every Contains
        ' check fails and the method returns an empty list.
        Dim UserEmployeesNumber As List(Of String) = (From Emp In GetHR.GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, False) Select Emp.EmployeeNumber).ToList

        ' A closed month matches only prepayments whose PayMonth equals the requested month.
        If PayrollMonthIsClosed(ClusterCode, PropertyCode, PayrollMonth) Then
            EmployeePrepaymentList = (From Ep In EmployeePrepaymentPrs.GetAll Where Ep.ClusterCode = ClusterCode AndAlso
                                                                                Ep.PropertyCode = PropertyCode AndAlso
                                                                                Ep.PayMonth = PayrollMonth AndAlso
                                                                                UserEmployeesNumber.Contains(Ep.EmployeeNumber)).ToList
        Else
            ' An open month also picks up prepayments whose PayMonth is null or empty, in addition
            ' to those already set to the requested month.
            EmployeePrepaymentList = (From EP In EmployeePrepaymentPrs.GetAll Where EP.ClusterCode = ClusterCode AndAlso
                                                                               EP.PropertyCode = PropertyCode AndAlso
                                                                               (EP.PayMonth = PayrollMonth OrElse String.IsNullOrEmpty(EP.PayMonth)) AndAlso
                                                                               UserEmployeesNumber.Contains(EP.EmployeeNumber)).ToList
        End If

        EmployeePrepaymentsViewList = New List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.MainDetails)

        ' Each matching entity is mapped through ConvertEmployeePrepaymenEntityToMainDetails,
        ' keeping the order of the filtered query.
        EmployeePrepaymentsViewList = (From ep In EmployeePrepaymentList Select ConvertEmployeePrepaymenEntityToMainDetails(ep)).ToList


        Return EmployeePrepaymentsViewList

    End Function



    ''' <summary>
    ''' Creates one prepayment header for an employee from a list of vacation periods, and stores
    ''' each period as a vacation linked to the new prepayment ID.
    ''' </summary>
    Public Sub InsertEmployeePrepayment(ByVal ClusterCode As String,
                                        ByVal PropertyCode As String,
                                        ByVal EmployeeNumber As String,
                                        ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation),
                                        ByVal UserID As Integer) Implements Interfaces.PR.IPR.InsertEmployeePrepayment

        ' Validation runs before any lookups or writes; Min and Max below need at least one
        ' vacation, because Max over the non-nullable end dates throws on an empty list.
        ValidateInsertPrepaymentVacations(PrepaymentVacationsList)
        Dim DbEmployeePrepaymentPrs As DBContext.EmployeePrepaymentPrst = New DBContext.EmployeePrepaymentPrst(DataContext)
        Dim EmployeePrepayment As Entities.EmployeePrepayment = New Entities.EmployeePrepayment
        ' The ID is taken once and reused for the header and for every vacation row, so all of
        ' them stay linked to the same prepayment.
        Dim NextPrepaymentID As Integer = GetNextEmployeePrepaymentID()
        With EmployeePrepayment
            .ClusterCode = ClusterCode
            .PropertyCode = PropertyCode
            .EmployeeNumber = EmployeeNumber

            .PrepaymentID = NextPrepaymentID
            ' New prepayments start as not calculated.
            .Calculated = False
            ' The span covers the earliest start and the latest end across all vacations, even
            ' when the periods are not contiguous.
            .VacationStartDate = PrepaymentVacationsList.Min(Function(pvl) pvl.StartDate)
            .VacationEndDate = PrepaymentVacationsList.Max(Function(pvl) pvl.EndDate)
            ' The return date starts as the day after the latest end date.
            Dim ExpectedReturnDate As DateTime = PrepaymentVacationsList.Max(Function(pvl) pvl.EndDate).AddDays(1)

            ' Advances one day at a time while that day is either a scheduled off day for the
            ' employee or a public holiday. For example, if the day after the end is off and the
            ' next one is a holiday, the return date moves two days to the first day that is
            ' neither.
            While GetTK.EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, ExpectedReturnDate) OrElse GetTK.PublicHolidayExists(ClusterCode, PropertyCode, ExpectedReturnDate)
                ExpectedReturnDate = ExpectedReturnDate.AddDays(1)
            End While
            .ExpectedReturnDate = ExpectedReturnDate

        End With
        ' Header validation runs only after every field, including the adjusted return date, is
        ' set, and before any vacation or header is written.
        ValidateInsertEmployeePrepayment(EmployeePrepayment)

        'Insert the vacations 

        For Each pvl As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation In PrepaymentVacationsList
            ' Each vacation is written through the HR manager with the shared prepayment ID, one
            ' call per list entry and in list order.
            GetHR.InsertEmployeePrepaymentVacation(ClusterCode,
                                                   PropertyCode,
                                                   EmployeeNumber,
                                                   pvl.VacationTypeCode,
                                                   pvl.StartDate,
                                                   pvl.EndDate,
                                                   pvl.VacationDays,
                                                   "",
                                                   NextPrepaymentID,
                                                   UserID,
                                                   False)
        Next

        ' The header is written last, after all of its vacations have been inserted.
        DbEmployeePrepaymentPrs.Insert(EmployeePrepayment, True)
    End Sub

#End Region


#End Region


End Class
End Namespace
