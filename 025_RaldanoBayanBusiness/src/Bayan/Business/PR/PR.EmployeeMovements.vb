' Bayan PR helpers for the employee movements of a payroll month and the vacation current balances, which the
' other Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Transactions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.Enumerations
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Business.PR

    Partial Public Class PR

    ''' <summary>
    ''' Applies each listed employee's movements for the pay month, then saves once. The month's
    ''' payroll rows are loaded into memory a single time and matched by employee number. Each
    ''' employee is processed with Commit False, so nothing is saved per employee, and the final
    ''' SaveChanges(Commit) writes them all together. When no payroll row matches, MonthlyPayroll is
    ''' Nothing, and a movement that sets a payroll field then raises, surfacing as a
    ''' PayrollCalculationException from ApplyEmployeeMovements.
    ''' </summary>
    Private Sub ApplyEmployeesMovements(PayrollMonth As PayrollMonth, Employees As List(Of Employee), Commit As Boolean)
        Dim MonthlyPayrolls As List(Of MonthlyPayroll) = GetMonthlyPayrolls(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth).ToList()
        Dim MonthlyPayroll As MonthlyPayroll = Nothing

        For Each Employee As Employee In Employees
            MonthlyPayroll = (From mp In MonthlyPayrolls Where mp.EmployeeNumber = Employee.EmployeeNumber).FirstOrDefault()
            ApplyEmployeeMovements(Employee, MonthlyPayroll, PayrollMonth, False)
        Next

        SaveChanges(Commit)
    End Sub
    ''' <summary>
    ''' Hands the balance calculation to HR with the same Commit flag and rewraps any error as a
    ''' PayrollCalculationException, using the inner exception's message when present, else the
    ''' outer one.
    ''' </summary>
    Private Sub CalculateEmployeeVacationCurrentBalances(Employee As Employee, PayrollMonth As PayrollMonth, Commit As Boolean)
        Try
            GetHR.CalculateEmployeeVacationCurrentBalances(Employee, PayrollMonth, Commit)
        Catch ex As Exception
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeVacationCurrentBalances").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' The month's entries of one vacation type that are neither added (credits "D"), taken ("N",
    ''' "L") nor paid ("P"): user and month-days adjustments, auto and yearly credits, closures.
    ''' CloseBalance subtracts Adjustment, so a debit entry counts its days and a credit entry
    ''' counts them negated.
    ''' </summary>
    Public Function GetAdjustmentEmployeeVacations(EmployeeVacations As List(Of EmployeeVacation)) As Decimal
        ' Example: among the entries left after the filters, a debit of 2 days and a credit of 3
        ' days give 2 + (-3) = -1; an empty list sums to 0.
        Return (From item As EmployeeVacation In EmployeeVacations
                Where Not (AddedVacationFilter1(item) OrElse AddedVacationFilter2(item) OrElse AddedVacationFilter3(item) OrElse
                           TakenVacationFilter1(item) OrElse TakenVacationFilter2(item) OrElse PaidVacationFilter(item))
                Select If(item.Credit, -item.VacationDays, item.VacationDays)).Sum()
    End Function
    ''' <summary>
    ''' SingleOrDefault returns Nothing when no employee matches the cluster, property and number,
    ''' and throws if more than one does.
    ''' </summary>
    Private Function GetEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Employee
        Dim result = (From employee As Employee In New EmployeePrst(DataContext).GetAll()
                      Where employee.ClusterCode = ClusterCode AndAlso employee.PropertyCode = PropertyCode AndAlso
                            employee.EmployeeNumber = EmployeeNumber).SingleOrDefault()

        GetEmployee = result
    End Function
    ''' <summary>
    ''' Keeps only entries of the given vacation type whose MovementDate lies within the period,
    ''' with both ends inclusive, so an entry dated on PeriodEndDate is included; the filter runs
    ''' over Employee.EmployeeVacations.
    ''' </summary>
    Private Function GetEmployeeVacationsWithinPeriod(Employee As Employee, PeriodStartDate As Date, PeriodEndDate As Date, VacationTypeCode As String) As List(Of EmployeeVacation)
        Dim result = From v As EmployeeVacation In Employee.EmployeeVacations
                     Where (v.VacationTypeCode = VacationTypeCode) And (v.MovementDate >= PeriodStartDate) And (v.MovementDate <= PeriodEndDate)
                     Select v

        GetEmployeeVacationsWithinPeriod = result.ToList()
    End Function
    ''' <summary>Accrual payments ("P"): vacation days paid out.</summary>
    Private Function PaidVacationFilter(ByVal EmployeeVacation As EmployeeVacation) As Boolean
        Return Not EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "P"
    End Function

    ''' <summary>
    ''' Sums the days of non-credit "P" entries; credits and other flags are left out, and an empty
    ''' list gives 0.
    ''' </summary>
    Public Function GetPaidEmployeeVacations(EmployeeVacations As List(Of EmployeeVacation)) As Decimal
        Return GetTotalVacationDays(EmployeeVacations.Where(AddressOf PaidVacationFilter).ToList())
    End Function
    ''' <summary>
    ''' A plain sum with no sign handling, so credit and debit entries both add their days as
    ''' positive; an empty list gives 0.
    ''' </summary>
    Private Function GetTotalVacationDays(VacationsList As List(Of EmployeeVacation)) As Decimal
        GetTotalVacationDays = (From item As EmployeeVacation In VacationsList Select item.VacationDays).Sum()
    End Function

    ''' <summary>
    ''' Replays one employee's movements dated in the pay month onto HR data and onto the payroll
    ''' row. Each movement's details are walked in turn and dispatched on MovementTypeID. HR updates
    ''' are made with Commit False and left for the caller's SaveChanges. Unit, occupation, grade
    ''' and employee type are also copied straight onto MonthlyPayroll. Detail types not listed are
    ''' skipped. The employee is re-read through HR into EmpData, which most updates use; allowance
    ''' and marital state changes use the Employee passed in.
    ''' </summary>
    Private Sub ApplyEmployeeMovements(Employee As Employee, MonthlyPayroll As MonthlyPayroll, PayrollMonth As PayrollMonth, Commit As Boolean)
        Try
            Dim EmpData As Employee = GetHR().GetEmployee(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
            Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovementsByPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth)

            ' ToList reads the movements fully before the loop, so the HR updates inside do not
            ' run while the query is still being enumerated.
            For Each movement As EmployeeMovement In EmployeeMovements.ToList()
                For Each Detail As EmployeeMovementDetail In movement.EmployeeMovementDetails.ToList()
                    ' A movement with several details runs one case per detail, so a grade change
                    ' and a service charge change in the same movement are both applied.
                    Select Case Detail.MovementTypeID
                        Case MovementTypeEnum.AdminUnitChange
                            GetHR().UpdateEmployeeUnitDetails(EmpData, movement.EmployeeMovementUnit.StartDate, movement.EmployeeMovementUnit.NewUnitID, PayrollMonth, False)
                            MonthlyPayroll.UnitID = movement.EmployeeMovementUnit.NewUnitID

                        Case MovementTypeEnum.OccupationChange
                            GetHR().UpdateEmployeeOccupationDetails(EmpData, movement.EmployeeMovementOccupation.StartDate, movement.EmployeeMovementOccupation.NewOccupationCode, PayrollMonth, False)
                            MonthlyPayroll.OccupationCode = movement.EmployeeMovementOccupation.NewOccupationCode

                        Case MovementTypeEnum.GradeChange
                            GetHR().UpdateEmployeeGradeDetails(EmpData, movement.EmployeeMovementGrade.StartDate, movement.EmployeeMovementGrade.NewGradeCode, movement.EmployeeMovementGrade.OldGradeCode, movement.EmployeeMovementGrade.NewSCPoints, movement.EmployeeMovementGrade.NewEligibleForOvertime, movement.EmployeeMovementGrade.NewOvertimeCompensationMethodID, PayrollMonth, False)
                            MonthlyPayroll.GradeCode = movement.EmployeeMovementGrade.NewGradeCode

                        ' Only the payroll row's employee type is set here; no HR update is called
                        ' for this detail type.
                        Case MovementTypeEnum.EmployeeTypeChange
                            ' By default, employement type may change by grade movment 
                            ' from CO to PE for special handling.

                            MonthlyPayroll.EmployeeTypeCode = movement.EmployeeMovementEmployeeType.NewEmployeeTypeCode

                        Case MovementTypeEnum.AllowanceChange
                            ' Every allowance row on the movement is applied, each with its own
                            ' start date.
                            For Each AllowanceDetail As EmployeeMovementAllowance In movement.EmployeeMovementAllowances
                                ' Apply changes on employee data - not commited yet
                                GetHR().UpdateEmployeeAllowancesDetails(AllowanceDetail, Employee.EmployeeNumber, AllowanceDetail.StartDate, PayrollMonth, False)
                            Next

                        Case MovementTypeEnum.ContractMaritalStateChange

                            GetHR().UpdateEmployeeMaritalStateDetails(Employee, movement.EmployeeMovementContractMaritalState.StartDate, movement.EmployeeMovementContractMaritalState.NewContractMaritalStateCode, PayrollMonth, False)


                        Case MovementTypeEnum.TicketEntitlementChange
                            'Apply employee ticket
                            If movement.EmployeeMovementTicketEntitlement IsNot Nothing Then
                                GetHR().UpdateEmployeeTicketDetails(EmpData, movement.EmployeeMovementTicketEntitlement.StartDate, movement.EmployeeMovementTicketEntitlement.NewTicketEntitlement, movement.EmployeeMovementTicketEntitlement.NewMonthsPerTicketEntitlement, movement.EmployeeMovementTicketEntitlement.NewTicketSectorCode, movement.EmployeeMovementTicketEntitlement.NewTicketClassCode, PayrollMonth, False)
                            End If

                            'Apply dependant ticket
                            For Each DependantTicket As EmployeeMovementDependantTicketEntitlement In movement.EmployeeMovementDependantTicketEntitlements
                                ' Apply changes on employee dependant ticket entitlement - not commited yet
                                GetHR().UpdateEmployeeDependantTicketDetails(DependantTicket, DependantTicket.StartDate, PayrollMonth, False)
                            Next

                        Case MovementTypeEnum.BonusEligibilityChange ' MonthlyPayroll is commited so we don't need to set it.
                            ' Apply employee bonus eligibility - not commited yet.
                            GetHR().UpdateEmployeeBonusEligibilitiesDetails(EmpData, movement.EmployeeMovementBonusEligibility.StartDate, movement.EmployeeMovementBonusEligibility.NewEligibleForBonus, PayrollMonth, False)

                        Case MovementTypeEnum.ServiceChargeChange ' MonthlyPayroll is commited so we don't need to set it.
                            ' Apply service charge details - not commited yet
                            GetHR().UpdateEmployeeServiceChargeDetails(EmpData, movement.EmployeeMovementServiceCharge.StartDate, movement.EmployeeMovementServiceCharge.NewSCPoints, movement.EmployeeMovementServiceCharge.NewSCAmount, movement.EmployeeMovementServiceCharge.NewFixedSCAmount, PayrollMonth, False)

                        Case MovementTypeEnum.OvertimeEligibilityChange ' MonthlyPayroll is commited so we don't need to set it.
                            ' Apply employee overtime eligibility - not commited yet
                            GetHR().UpdateEmployeeOvertimeEligibiltyDetails(EmpData, movement.EmployeeMovementOvertimeEligibility.StartDate, movement.EmployeeMovementOvertimeEligibility.NewEligibleForOvertime, movement.EmployeeMovementOvertimeEligibility.NewOvertimeCompensationMethodID, PayrollMonth, False)

                    End Select

                Next
            Next
        Catch ex As Exception
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("ApplyEmployeeMovements").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a query over HR's movements for the employee, keeping those dated from
    ''' PayrollMonth.StartDate to PayrollMonth.EndDate inclusive; it runs only when enumerated, here
    ''' by the ToList in ApplyEmployeeMovements.
    ''' </summary>
    Private Function GetEmployeeMovementsByPayrollMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayrollMonth As PayrollMonth) As IQueryable(Of EmployeeMovement)
        Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetHR.GetEmployeeMovements(ClusterCode, PropertyCode, EmployeeNumber)
        GetEmployeeMovementsByPayrollMonth = (From movement As EmployeeMovement In EmployeeMovements
                                              Where movement.MovementDate >= PayrollMonth.StartDate AndAlso movement.MovementDate <= PayrollMonth.EndDate)
    End Function

    End Class

End Namespace
