' Reads and updates an employee's vacation entitlements, and computes, reads back and stores the
' monthly automatic vacation credit for a payroll month. The credit figure itself comes from
' GetEmployeeMonthlyAutoCreditByPayMonth. The two callers here gather what it needs: setup flags,
' the previous payroll month and the payroll month keyed "01/" plus the year.
' CalculateEmployeeMonthlyAutoCreditByPayMonth stores each nonzero credit as an EmployeeVacation
' row with AdjustmentFlag "C". GetEmployeeActualMonthlyAutoCreditByPayrollMonth reads such a row
' back by pay month and vacation type.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Extensions

Namespace Bayan.Business.HR

    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

#Region "Employee Vacation Entitlement"

        ''' <summary>
        ''' Returns a deferred query, not results, so filtering runs only when the caller enumerates
        ''' it. Each item is an anonymous projection that adds both vacation type names through the
        ''' VacationType navigation.
        ''' </summary>
        Public Function GetEmployeeVacationEntitlements(ByVal pmClusterCode As String, ByVal pmPropertyCode As String, ByVal pmEmployeeNumber As String) As IQueryable(Of Object) Implements IHR.GetEmployeeVacationEntitlements

            Dim EmployeeVacationEntitlements As IQueryable(Of EmployeeVacationEntitlement)
            Dim Query As IQueryable(Of Object)
            ' GetAll yields an unfiltered queryable; the Where below narrows it to one employee
            ' before anything is fetched.
            EmployeeVacationEntitlements = New DBContext.EmployeeVacationEntitlementPrst(DataContext).GetAll

            Query = (From V In EmployeeVacationEntitlements
                     Where V.ClusterCode = pmClusterCode AndAlso
                     V.PropertyCode = pmPropertyCode AndAlso
                     V.EmployeeNumber = pmEmployeeNumber
                     Select V.ClusterCode, V.PropertyCode, V.EmployeeNumber, V.VacationTypeCode, VacationTypeName = V.VacationType.VacationTypeName, VacationTypeNameAlternate = V.VacationType.VacationTypeNameAlternate, V.EntitlementDays, V.Fixed)

            Return Query
        End Function

        ''' <summary>
        ''' Validation runs before the persistence object is created, so an invalid entitlement
        ''' fails before Update is reached; Commit is passed straight through to Update.
        ''' </summary>
        Public Sub UpdateEmployeeVacationEntitlement(ByVal EmployeeVacationEntitlement As EmployeeVacationEntitlement, ByVal Commit As Boolean) Implements IHR.UpdateEmployeeVacationEntitlement

            ValidateEmployeeVacationEntitlement(Constants.TransTypeEnum.Update, EmployeeVacationEntitlement)
            Dim Prst As New DBContext.EmployeeVacationEntitlementPrst(DataContext)
            Prst.Update(EmployeeVacationEntitlement, Commit)
        End Sub

#End Region

#Region "Employee Vacation"

        ''' <summary>
        ''' Loads the three setup records and both reference payroll months, then hands everything
        ''' to the shared calculator without storing anything.
        ''' </summary>
        Public Function GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal PayrollMonth As PayrollMonth) As Decimal Implements IHR.GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth

            Dim MainSetup As MainSetup = GetST().GetMainSetup(ClusterCode, PropertyCode)
            Dim HRSetup As HRSetup = GetST().GetHRSetup(ClusterCode, PropertyCode)
            Dim PayrollSetup As PayrollSetup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
            ' The previous payroll month is looked up from this month's FirstDate rather than from
            ' its PayMonth text.
            Dim PreviousPayrollMonth As PayrollMonth = GetST().GetPreviousPayrollMonthByFirstDate((ClusterCode), (PropertyCode), (PayrollMonth.FirstDate))
            ' Takes four characters from index 3 of PayMonth, so a value like "07/2024" yields the
            ' key "01/2024". A PayMonth shorter than seven characters makes Substring throw.
            Dim YearEndPayrollMonth As PayrollMonth = GetST().GetPayrollMonth(ClusterCode, PropertyCode, "01/" + PayrollMonth.PayMonth.Substring(3, 4))

            ' The parenthesised arguments are passed as expressions, so the callee cannot change
            ' these local variables even if its parameters are ByRef.
            Dim MonthlyAutoCredit As Decimal = GetEmployeeMonthlyAutoCreditByPayMonth((ClusterCode), (PropertyCode), (EmployeeNumber), (VacationTypeCode), (PayrollMonth), (MainSetup.MonthDaysModeCode), (MainSetup.AccruedVacationOnOffDaysPaid), (HRSetup.ServiceYearsByCorporateStartDate), (PayrollSetup.AllowFutureTerminationCalculation), PreviousPayrollMonth, YearEndPayrollMonth)
            Return MonthlyAutoCredit
        End Function

        ''' <summary>
        ''' Returns the credit already stored for the month, not a recalculated one, and gives 0
        ''' when no row exists.
        ''' </summary>
        Public Function GetEmployeeActualMonthlyAutoCreditByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String, ByVal VacationTypeCode As String) As Decimal Implements IHR.GetEmployeeActualMonthlyAutoCreditByPayrollMonth

            Dim EmployeeVacations As IQueryable(Of EmployeeVacation)

            EmployeeVacations = New DBContext.EmployeeVacationPrst(DataContext).GetAll

            ' AdjustmentFlag "C" is the same flag CalculateEmployeeMonthlyAutoCreditByPayMonth
            ' writes on its inserted rows.
            EmployeeVacations = (From V In EmployeeVacations
                                Where V.ClusterCode = ClusterCode AndAlso
                                V.PropertyCode = PropertyCode AndAlso
                                V.EmployeeNumber = EmployeeNumber AndAlso
                                V.PayMonth = PayMonth AndAlso
                                V.AdjustmentFlag = "C" AndAlso
                                V.VacationTypeCode = VacationTypeCode)

            ' SingleOrDefault throws if more than one row matches, so this relies on one stored
            ' credit per employee, pay month and vacation type.
            Dim EmployeeVacation As EmployeeVacation = EmployeeVacations.SingleOrDefault()
            If EmployeeVacation IsNot Nothing Then
                ' Rounds to two places with midpoints away from zero, e.g. 2.125 becomes 2.13 and
                ' -2.125 becomes -2.13.
                Return Math.Round(EmployeeVacation.VacationDays, 2, MidpointRounding.AwayFromZero)
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Deletes the month's earlier credits first, without committing, so a rerun replaces them
        ''' instead of adding a second "C" row that would break the SingleOrDefault read.
        ''' </summary>
        Public Sub CalculateEmployeeMonthlyAutoCreditByPayMonth(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean) Implements IHR.CalculateEmployeeMonthlyAutoCreditByPayMonth



            'Delete Employee Monthly Auto credit directly linked to the current payrollmonth.
            DeleteEmployeeMonthlyAutoCreditByPayrollMonth(Employee, PayrollMonth, False)

            Dim ST As Raldano.Bayan.Interfaces.ST.IST = GetST()
            ' Only vacation types flagged MonthlyAutoCredit get a credit; the query is enumerated
            ' by the loop below.
            Dim MaxCreditVacationTypes = (From v As VacationType In ST.GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode) Where v.MonthlyAutoCredit = True)
            Dim VacationType As VacationType
            Dim AutoCr As Decimal
            ' The accrual, service-year and future-termination flags are read through this
            ' Property's setup navigations, while MonthDaysModeCode comes from the separately
            ' fetched MainSetup.
            Dim Property1 As [Property] = ST.GetProperty(Employee.ClusterCode, Employee.PropertyCode)
            Dim PreviousPayrollMonth = ST.GetPreviousPayrollMonthByFirstDate(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.FirstDate)
            ' Unlike the single-type method, the year for this key comes from FirstDate.Year, not
            ' from the PayMonth text.
            Dim YearEndPayrollMonth = ST.GetPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, "01/" + PayrollMonth.FirstDate.Year.ToString)
            Dim MainSetup = ST.GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)
            Dim EmployeeVacation As New EmployeeVacation

            For Each VacationType In MaxCreditVacationTypes
                AutoCr = GetEmployeeMonthlyAutoCreditByPayMonth(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationType.VacationTypeCode, PayrollMonth, MainSetup.MonthDaysModeCode, Property1.MainSetup.AccruedVacationOnOffDaysPaid, Property1.HRSetup.ServiceYearsByCorporateStartDate, Property1.PayrollSetup.AllowFutureTerminationCalculation, PreviousPayrollMonth, YearEndPayrollMonth)
                ' A fresh instance per vacation type keeps each inserted row a separate object.
                EmployeeVacation = New EmployeeVacation
                ' Zero credits are skipped, but negative ones are still stored.
                If AutoCr <> 0 Then
                    EmployeeVacation.ClusterCode = Employee.ClusterCode
                    EmployeeVacation.PropertyCode = Employee.PropertyCode
                    EmployeeVacation.EmployeeNumber = Employee.EmployeeNumber
                    EmployeeVacation.VacationTypeCode = VacationType.VacationTypeCode
                    EmployeeVacation.AdjustmentFlag = "C"
                    ' The credit is dated at the payroll month's end date and tagged with its
                    ' PayMonth, which the reader method filters on.
                    EmployeeVacation.StartDate = PayrollMonth.EndDate
                    EmployeeVacation.VacationDays = AutoCr
                    EmployeeVacation.VacationDescription = New AnonymousTypes.SystemLexicon("MonthlyAutoCredit").LexiconValue
                    EmployeeVacation.Credit = True
                    EmployeeVacation.AddedBySystem = True
                    EmployeeVacation.AddedByTK = False
                    EmployeeVacation.PayMonth = PayrollMonth.PayMonth
                    InsertEmployeeVacation(Employee, EmployeeVacation, Nothing, False, False, False)
                End If
            Next

            ' The earlier delete and all inserts, each made with commit off, are saved together
            ' here under the caller's Commit flag.
            SaveChanges(Commit)

        End Sub

#End Region

    End Class

End Namespace
