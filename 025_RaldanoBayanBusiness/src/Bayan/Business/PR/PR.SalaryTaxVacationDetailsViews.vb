' Bayan PR helpers for the salary, tax and vacation detail views of a payroll calculation, which the other
' Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation.Employee
Imports Raldano.Bayan.Interfaces.PR

Namespace Bayan.Business.PR

    Partial Public Class PR

    ''' <summary>
    ''' Returns a SalaryDetails for one employee and pay month. When there is no monthly payroll,
    ''' every field falls back to 0 through the null-conditional operator.
    ''' </summary>
    Private Function GetSalaryDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As SalaryDetails
        Dim EmployeeMonthlyPayroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        Dim UnitDayCost As Decimal
        Dim CurrencyDecimals As Integer
        If EmployeeMonthlyPayroll IsNot Nothing Then
            ' Costs are rounded to the currency's decimals, or to whole units when no currency is
            ' set.
            CurrencyDecimals = If(EmployeeMonthlyPayroll.Currency IsNot Nothing, EmployeeMonthlyPayroll.Currency.CurrencyDecimals, 0)
            ' The day cost stays 0 when the month has no payroll days, so the division never runs
            ' on zero and every vacation cost then comes out as 0. Example: a basic salary of 3000
            ' over 30 payroll days gives a day cost of 100.
            If EmployeeMonthlyPayroll.MonthPayrollDays > 0 Then
                UnitDayCost = EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault / EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault
            End If
        End If
        ' Each vacation cost is the day cost times those days, rounded to the currency decimals,
        ' so 4 paid vacation days at 100 cost 400. The working-days cost reads
        ' .PaidVacationDaysCost, which is set earlier in this initializer. For example, an actual
        ' basic salary of 2600 minus 400 gives 2200. A null payroll or null actual salary gives 0.
        Return New SalaryDetails With
        {
            .DueDays = If(EmployeeMonthlyPayroll?.DueDays, 0),
            .DueSalary = If(EmployeeMonthlyPayroll?.DueSalary, 0),
            .DueVacationDays = If(EmployeeMonthlyPayroll?.DueVacationDays, 0),
            .DueVacationDaysCost = If(EmployeeMonthlyPayroll?.DueVacationDays IsNot Nothing, Math.Round(UnitDayCost * EmployeeMonthlyPayroll.DueVacationDays.Value, CurrencyDecimals), 0),
            .PaidDays = If(EmployeeMonthlyPayroll?.PaidDays, 0),
            .PaidVacationDays = If(EmployeeMonthlyPayroll?.PaidVacationDays, 0),
            .PaidVacationDaysCost = If(EmployeeMonthlyPayroll?.PaidVacationDays IsNot Nothing, Math.Round(UnitDayCost * EmployeeMonthlyPayroll.PaidVacationDays.Value, CurrencyDecimals), 0),
            .TotalDays = If(EmployeeMonthlyPayroll?.TotalDays, 0),
            .UnpaidVacationDays = If(EmployeeMonthlyPayroll?.UnpaidVacationDays, 0),
            .UnpaidVacationDaysCost = If(EmployeeMonthlyPayroll?.UnpaidVacationDays IsNot Nothing, Math.Round(UnitDayCost * EmployeeMonthlyPayroll.UnpaidVacationDays.Value, CurrencyDecimals), 0),
            .WorkingDays = If(EmployeeMonthlyPayroll?.WorkingDays, 0),
            .WorkingDaysCost = If(EmployeeMonthlyPayroll?.ActualBasicSalary - .PaidVacationDaysCost, 0)
        }
    End Function
    ''' <summary>
    ''' Maps each tax calculation row of the month to a TaxDetails in query order. Null exemption
    ''' and taxable amounts become 0.
    ''' </summary>
    Private Function GetTaxDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As List(Of TaxDetails)
        Dim EmployeeMonthlyPayrollTaxCalculation = GetEmployeeMonthlyPayrollTaxCalculation(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        Dim result = From T In EmployeeMonthlyPayrollTaxCalculation
                     Select New TaxDetails With
           {
            .ExemptionAmount = If(T.ExemptionAmount, 0),
            .RecordDescription = T.RecordDescription,
            .TaxableIncome = If(T.TaxableIncome, 0)
           }
        Return result.ToList
    End Function
    Private Function GetVacationDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As List(Of VacationDetails)
        ' The payroll month is only passed on to the HR call that gives the employee's vacation
        ' window.
        Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

        Dim EmpVacationList As New List(Of EmployeeVacation)
        ' Only debit vacations (Credit False) with AdjustmentFlag "N" and a paid vacation type are
        ' candidates.
        Dim VacationList = (From V In GetHR().GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)
                            Where V.Credit = False _
                            AndAlso V.AdjustmentFlag = "N" _
                            AndAlso V.VacationType.Paid).AsEnumerable
        For Each V In VacationList
            Dim PvStart As DateTime
            Dim PvEnd As DateTime
            ' The window is filled through the ByRef start and end arguments. It is fetched once
            ' per vacation.
            GetHR().GetEmployeeMonthVacationPeriod(V.Employee, PayrollMonth, PvStart, PvEnd)

            ' A vacation is kept only if it starts inside the window and is either open-ended or
            ' ends by the window's end. A vacation that starts before the window or runs past its
            ' end is dropped.
            If V.StartDate >= PvStart _
            AndAlso V.StartDate <= PvEnd _
            AndAlso (V.EndDate Is Nothing OrElse V.EndDate <= PvEnd) Then
                EmpVacationList.Add(V)
            End If
        Next
        ' The kept vacations are grouped and combined with the month's due days by
        ' CreateVacationDetailsView.
        Return CreateVacationDetailsView(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, EmpVacationList)
    End Function

    Private Function CreateVacationDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, EmployeeVacations As IEnumerable(Of EmployeeVacation)) As List(Of VacationDetails)
        Dim EmployeeMonthlyPayroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        ' Vacations with the same type name, start date and end date, compared as "dd/MM/yyyy"
        ' text with an open end as empty text, merge into one row with their days summed. Every
        ' row carries the monthly payroll's due days, or 0 when there is none.
        Dim Vacations = From E In EmployeeVacations
                        Group E By VacationName = E.VacationType.VacationName,
                                   StartDate = E.StartDate.ToString("dd/MM/yyyy"),
                                   EndDate = If(E.EndDate.HasValue, E.EndDate.Value.ToString("dd/MM/yyyy"), String.Empty)
                        Into Group
                        Let VacationDays = Group.Sum(Function(G) G.VacationDays)
                        Let DueDays = CInt(If(EmployeeMonthlyPayroll?.DueDays, 0))
                        Select New VacationDetails With
           {
            .VacationName = VacationName,
            .StartDate = StartDate,
            .EndDate = EndDate,
            .PayMonth = PayMonth,
            .VacationDays = VacationDays,
            .DueDays = DueDays
           }
        Return Vacations.ToList
    End Function

    End Class

End Namespace
