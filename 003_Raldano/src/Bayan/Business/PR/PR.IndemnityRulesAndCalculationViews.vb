' Computes indemnity figures and builds the payroll-calculation views for the PR business manager.
' GetIndemnityVacationDays takes the vacation days counted against an indemnity allowance over a
' span and subtracts the entitlement that accrues over that span, one calendar year at a time.
' GetIndemnityRulesByOccupation turns indemnity rules into a DataTable with one row per
' service-years tier, and occupation-specific rules take precedence over generic ones. The
' calculation methods build employee, service-charge and per-employee detail views.
' RequestPayrollCalculation does not calculate anything; it saves a payroll log with one entry per
' requested employee.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports System.Data.Entity
Imports System.Transactions
Imports System.Data.SqlClient

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits Raldano.Bayan.Base.BusinessManagerBase

#Region " Methods "


#Region " Indemnity Details "

        ''' <summary>
        ''' The result is the allowance-affecting vacation days, minus DaysPerYear prorated over
        ''' each calendar-year slice of the span, plus the employee's previous unpaid days when
        ''' requested. For example, take a span from 1 July to 30 June of the next year with 30
        ''' DaysPerYear. The first slice is 184/365 × 30 ≈ 15.12 and the second is 181/365 × 30 ≈
        ''' 14.88, so 30 days are subtracted.
        ''' </summary>
        Private Function GetIndemnityVacationDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, IndemnityAllowanceCode As String, StartDate As Date, EndDate As Date, IncludePreviousUnpaidDays As Boolean) As Decimal

            Dim DifferenceYears As Integer = EndDate.Year - StartDate.Year
            Dim DifferenceDays As Decimal = 0
            Dim DaysPerYear As Decimal = 0
            Dim VacationDays As Decimal = GetEmployeeVacationDaysAffectingAllowance(Employee, PayrollMonth, StartDate, EndDate, IndemnityAllowanceCode, Nothing, "4", False, False)

            ' Only vacation types linked to this allowance contribute, and types flagged
            ' ExceedingEntitlementOnly are left out. Auto-credited types use the employee's own
            ' entitlement, while all other types use the type's default annual days.
            For Each vacationType In GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).Where(Function(x) x.AllowanceVacationTypes.Any(Function(y) y.AllowanceCode = IndemnityAllowanceCode And y.ExceedingEntitlementOnly <> True))
                If (vacationType.MonthlyAutoCredit Or vacationType.AutoCredit) Then
                    DaysPerYear = DaysPerYear + GetEmployeeVacationEntitlementDays(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, vacationType.VacationTypeCode)
                Else
                    DaysPerYear += vacationType.DefaultAnnualDays
                End If
            Next

            Dim CurrentStartDate As Date = StartDate
            Dim CurrentEndDate As Date = EndDate

            ' The loop runs DifferenceYears + 1 times, once for each calendar year the span
            ' touches. The first slice starts at StartDate and the last slice ends at EndDate.
            For i = 0 To DifferenceYears
                DifferenceDays = 0

                If i = 0 Then
                    CurrentStartDate = StartDate
                Else
                    ' Each later slice starts the day after the previous slice ended, which is
                    ' always 1 January because every earlier slice ends on 31 December.
                    CurrentStartDate = DateAdd(DateInterval.Day, 1, CurrentEndDate)
                End If
                If i = DifferenceYears Then
                    CurrentEndDate = EndDate
                Else
                    CurrentEndDate = New Date(CurrentStartDate.Year, 12, 31)
                End If
                ' A complete calendar year counts as exactly one year, so a 366-day leap year
                ' accrues no more than DaysPerYear.
                If CurrentStartDate.Day = 1 And CurrentStartDate.Month = 1 And CurrentEndDate.Day = 31 And CurrentEndDate.Month = 12 Then
                    DifferenceDays = 1
                Else
                    ' A partial year is measured in inclusive days and always divided by 365, even
                    ' in a leap year.
                    DifferenceDays = (DateDiff(DateInterval.Day, CurrentStartDate, CurrentEndDate) + 1) / 365
                End If
                DifferenceDays = DifferenceDays * DaysPerYear
                VacationDays = VacationDays - DifferenceDays
            Next

            ' Previous unpaid days are added after proration, so they are never scaled. A null
            ' value adds 0.
            If IncludePreviousUnpaidDays Then
                VacationDays += Employee.IndemnityPreviousUnpaidDays.GetValueOrDefault
            End If
            Return VacationDays

        End Function

        ''' <summary>
        ''' Within each pass, the rule with the lowest RuleNumber wins for a given ServiceYears
        ''' value. When AccrualIndemnity is set, the accrual days are used instead of the regular
        ''' days per year.
        ''' </summary>
        Private Function GetIndemnityRulesByOccupation(IndemnityRules As IQueryable(Of Entities.IndemnityRule), OccupationCode As String, AccrualIndemnity As Boolean) As DataTable

            Dim dt As New DataTable
            dt.Columns.Add("ServiceYears", GetType(Decimal))
            dt.Columns.Add("IndemnityDaysPerYear", GetType(Integer))
            dt.Columns.Add("VoluntaryTerminationFactor", GetType(Decimal))
            dt.Columns.Add("Foreigner", GetType(Boolean))

            For Each I As Entities.IndemnityRule In (From IR In IndemnityRules Where IR.OccupationCode = OccupationCode Order By IR.RuleNumber)
                ' The row filter serves only as an existence check, so that each ServiceYears
                ' value gets at most one row.
                dt.DefaultView.RowFilter = "ServiceYears=" & I.ServiceYears
                If dt.DefaultView.Count = 0 Then
                    Dim Row As DataRow = dt.NewRow
                    Row("ServiceYears") = I.ServiceYears
                    If AccrualIndemnity = True Then
                        Row("IndemnityDaysPerYear") = I.IndemnityAccrualDaysPerYear
                    Else
                        Row("IndemnityDaysPerYear") = I.IndemnityDaysPerYear
                    End If
                    Row("VoluntaryTerminationFactor") = I.VoluntaryTerminationFactor
                    Row("Foreigner") = I.Foreigner
                    dt.Rows.Add(Row)
                End If
            Next

            ' Generic rules, those with no occupation, only fill service-years tiers that the
            ' occupation-specific pass left empty.
            For Each I As Entities.IndemnityRule In (From IR In IndemnityRules Where IR.OccupationCode Is Nothing Order By IR.RuleNumber)
                dt.DefaultView.RowFilter = "ServiceYears=" & I.ServiceYears
                If dt.DefaultView.Count = 0 Then
                    Dim Row As DataRow = dt.NewRow
                    Row("ServiceYears") = I.ServiceYears
                    If AccrualIndemnity = True Then
                        Row("IndemnityDaysPerYear") = I.IndemnityAccrualDaysPerYear
                    Else
                        Row("IndemnityDaysPerYear") = I.IndemnityDaysPerYear
                    End If
                    Row("VoluntaryTerminationFactor") = I.VoluntaryTerminationFactor
                    Row("Foreigner") = I.Foreigner
                    dt.Rows.Add(Row)
                End If
            Next

            ' The filter must be cleared before ToTable, or only the rows matching the last filter
            ' would be copied. The result is a new table sorted by ascending ServiceYears.
            dt.DefaultView.RowFilter = ""
            dt.DefaultView.Sort = "ServiceYears ASC"
            dt = dt.DefaultView.ToTable

            Return dt

        End Function

#End Region

#Region " Calculation "

        Public Function GetPayrollCalculationEmployeesView(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer) As List(Of Views.Payroll.Calculation.Employee.MainDetails) Implements Interfaces.PR.IPR.GetPayrollCalculationEmployeesView

            Return CreatePayrollCalculationEmployeesView(GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth, UserID).Select(Function(E) E), ClusterCode, PropertyCode, PayMonth)

        End Function

        ''' <summary>
        ''' The view is limited to employees in the given admin unit or any of its child units.
        ''' </summary>
        Public Function GetPayrollCalculationEmployeesViewByAdminUnit(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer, UnitID As Integer) As List(Of Views.Payroll.Calculation.Employee.MainDetails) Implements Interfaces.PR.IPR.GetPayrollCalculationEmployeesViewByAdminUnit

            Dim AdminUnit As Entities.AdminUnit = GetST().GetAdminUnit(ClusterCode, PropertyCode, UnitID)
            Dim ChildAdminUnits As List(Of Integer) = GetST.GetChildAdminUnits(AdminUnit).Select(Function(X) X.ID).ToList
            ' The unit itself is added so that employees assigned directly to it are kept. A
            ' duplicate entry would not change the Contains filter.
            ChildAdminUnits.Add(UnitID)

            Return CreatePayrollCalculationEmployeesView(GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth, UserID).Where(Function(E) ChildAdminUnits.Contains(E.UnitID)), ClusterCode, PropertyCode, PayMonth)

        End Function

        Public Function GetPayrollCalculationServiceChargeDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String) As Views.Payroll.Calculation.Month.ServiceChargeDetails Implements Interfaces.PR.IPR.GetPayrollCalculationServiceChargeDetailsView

            Dim V As New Views.Payroll.Calculation.Month.ServiceChargeDetails
            Dim PayrollMonth As Entities.PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            V.ClusterCode = ClusterCode
            V.PropertyCode = PropertyCode
            V.PayMonth = PayMonth
            ' Both the count and the points total come from GetEmployeesWithServiceChargePoints,
            ' which is called separately for each.
            V.EmployeesWithServiceChargePointsCount = GetEmployeesWithServiceChargePoints(ClusterCode, PropertyCode, PayMonth).Count
            ' A month with no service-charge amount reports 0.
            V.ServiceChargeAmount = PayrollMonth.SCAmount.GetValueOrDefault
            V.TotalServiceChargePoints = GetEmployeesWithServiceChargePoints(ClusterCode, PropertyCode, PayMonth).Select(Function(E) E.SCPoints).Sum

            Return V

        End Function

        Public Function GetEmployeePayrollCalculationDetails(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Views.Payroll.Calculation.Employee.CalculationDetails Implements Interfaces.PR.IPR.GetEmployeePayrollCalculationDetails

            Dim D As New Views.Payroll.Calculation.Employee.CalculationDetails

            D.CashAllowancesList = GetAllowanceDetailsView(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, AllowanceTypes.Cash)
            D.InkindAllowancesList = GetAllowanceDetailsView(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, AllowanceTypes.Inkind)
            D.DeductionDetailsList = GetDeductionDetailsView(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            D.SalaryDetails = GetSalaryDetailsView(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            D.VacationDetailsList = GetVacationDetailsView(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            D.TaxDetailsList = GetTaxDetailsView(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            ' Main details reuse the list builder on the single matching employee. FirstOrDefault
            ' yields Nothing if the employee number is not found.
            D.MainDetails = CreatePayrollCalculationEmployeesView(GetHR().GetEmployees(ClusterCode, PropertyCode, False).Where(Function(x) x.EmployeeNumber = EmployeeNumber), ClusterCode, PropertyCode, PayMonth).FirstOrDefault

            Return D

        End Function

        ''' <summary>
        ''' The request is recorded as a payroll log rather than calculated here. The two
        ''' social-security flags are stored on the log header.
        ''' </summary>
        Public Sub RequestPayrollCalculation(ClusterCode As String, PropertyCode As String, PayMonth As String, RequestedByEmployeeNumber As String, ByVal EmployeesList As List(Of String), CalculateSocialSecuritySalary As Boolean, CalculateSocialSecuritySalaryForNewHires As Boolean) Implements Interfaces.PR.IPR.RequestPayrollCalculation


            Dim PayrollLog As New Entities.PayrollLog
            Dim PayrollLogEmployee As Entities.PayrollLogEmployee

            PayrollLog.ClusterCode = ClusterCode
            PayrollLog.PropertyCode = PropertyCode
            PayrollLog.PayMonth = PayMonth
            PayrollLog.EmployeeNumber = RequestedByEmployeeNumber
            PayrollLog.CalculateSocialSecuritySalary = CalculateSocialSecuritySalary
            PayrollLog.CalculateSocialSecuritySalaryForNewHires = CalculateSocialSecuritySalaryForNewHires
            ' The header is added first. Employee entries are then attached to its
            ' PayrollLogEmployees collection and persisted together by the final SaveChanges.
            InsertPayrollLog(PayrollLog, False)

            ' An empty list still saves a log header with no employee entries.
            For Each EmployeeNumber As String In EmployeesList
                PayrollLogEmployee = New Entities.PayrollLogEmployee
                PayrollLogEmployee.ClusterCode = ClusterCode
                PayrollLogEmployee.PropertyCode = PropertyCode
                PayrollLogEmployee.EmployeeNumber = EmployeeNumber
                ' Every employee entry starts with StateID 1.
                PayrollLogEmployee.StateID = 1
                ' Each entry is validated against the pay month before it is attached to the log.
                ValidateInsertPayrollLogEmployee(PayrollLogEmployee, PayMonth)
                PayrollLog.PayrollLogEmployees.Add(PayrollLogEmployee)
            Next
            SaveChanges(True)

        End Sub

#End Region

#End Region

    End Class
End Namespace
