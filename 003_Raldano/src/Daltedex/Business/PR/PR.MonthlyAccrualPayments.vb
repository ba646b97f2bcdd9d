' Maintains monthly payroll accrual payment records, each keyed by cluster, property, pay month,
' vacation type and employee number, and builds display rows from them. Update and delete first
' look up one record through the shared query helpers and throw EntityNotExistException when it is
' missing. They then keep the linked vacation record in step before saving. Other helpers list the
' monthly employees eligible for a vacation type, return entitlement days, and work out accrued
' days from either a closed month's stored balance or the live balance.
Option Strict On
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Transactions
Imports Raldano.Daltedex.Persistence.DBContext.Payroll
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity
Imports Raldano.Core
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Interfaces.TK

Namespace Daltedex.Business.PR
  Partial Public Class PR
    Inherits Raldano.Daltedex.Base.BusinessManagerBase
    Implements IPR

#Region "Monthly Payroll Accrual Payment"

    Public Sub UpdateMonthlyPayrollAccuralPayment(ClusterCode As String, PropertyCode As String, PayMonth As String, VacationTypeCode As String, EmployeeNumber As String, PaidDays As Decimal, PayRate As Decimal, Amount As Decimal, Commit As Boolean) Implements IPR.UpdateMonthlyPayrollAccuralPayment

      ' The lookup filters on all five key parts; if it finds nothing, nothing is changed and the
      ' exception is raised.
      Dim MonthlyPayrollAccrualPayment As MonthlyPayrollAccrualPayment = GetMonthlyPayrollAccuralPayment(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, VacationTypeCode)
      If MonthlyPayrollAccrualPayment Is Nothing Then
        Throw New EntityNotExistException
      End If

      ' The new values are assigned before validation runs, so the validator checks the amounts
      ' the caller sent rather than the stored ones.
      MonthlyPayrollAccrualPayment.PayRate = PayRate
      MonthlyPayrollAccrualPayment.PaidDays = PaidDays
      MonthlyPayrollAccrualPayment.PaymentSalary = Amount

      ValidateUpdateMonthlyPayrollAccuralPayment(MonthlyPayrollAccrualPayment, Amount)

      ' PaidDays is converted with VB's CType, which rounds halves to even (2.5 becomes 2, 3.5
      ' becomes 4). The vacation change is requested without its own commit. Only the final Update
      ' receives the caller's Commit flag.
      UpdateVacationFromAccrualPayment(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, CType(PaidDays, Integer), VacationTypeCode, False)

      Dim Prst As New MonthlyPayrollAccrualPaymentPrst(DataContext)
      Prst.Update(MonthlyPayrollAccrualPayment, Commit)

    End Sub

    Public Sub DeleteMonthlyPayrollAccuralPayment(ClusterCode As String, PropertyCode As String, PayMonth As String, VacationTypeCode As String, EmployeeNumber As String, Commit As Boolean) Implements IPR.DeleteMonthlyPayrollAccuralPayment

      ' Both the payment row and the matching vacation record are removed with commit off. They
      ' are then saved together by a single SaveChanges call when Commit is True.
      Dim MonthlyPayrollAccrualPayment As MonthlyPayrollAccrualPayment = GetMonthlyPayrollAccuralPayment(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, VacationTypeCode)
      If MonthlyPayrollAccrualPayment IsNot Nothing Then
        DeleteMonthlyPayrollAccuralPayment(MonthlyPayrollAccrualPayment, False)
        DeleteVacationFromAccrualPayment(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, VacationTypeCode, False)
        If Commit Then
          SaveChanges(True)
        End If
      Else
        Throw New EntityNotExistException
      End If

    End Sub

    ''' <summary>
    ''' Returns a deferred query filtered on everything except the employee number. Callers can
    ''' narrow it further before it runs, and the filter is translated to the database together with
    ''' their additions.
    ''' </summary>
    Private Function GetMonthlyPayrollAccuralPayments(ClusterCode As String, PropertyCode As String, PayMonth As String, VacationTypeCode As String) As IQueryable(Of MonthlyPayrollAccrualPayment)

      Dim Prst As New MonthlyPayrollAccrualPaymentPrst(DataContext)
      Dim Qry As IQueryable(Of MonthlyPayrollAccrualPayment) =
                                                Prst.GetAll().
                                                      Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.PayMonth = PayMonth AndAlso A.VacationTypeCode = VacationTypeCode)

      Return Qry

    End Function

    ''' <summary>
    ''' Builds on the month-wide query by adding the employee filter.
    ''' </summary>
    Private Function GetMonthlyPayrollAccuralPayment(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, VacationTypeCode As String) As MonthlyPayrollAccrualPayment

      Dim Qry As IQueryable(Of MonthlyPayrollAccrualPayment) =
                                                GetMonthlyPayrollAccuralPayments(ClusterCode, PropertyCode, PayMonth, VacationTypeCode).
                                                      Where(Function(A) A.EmployeeNumber = EmployeeNumber)

      ' SingleOrDefault returns Nothing when no row matches and throws when more than one row
      ' shares the key.
      Return Qry.SingleOrDefault

    End Function

    ''' <summary>
    ''' The closed flag, current payroll month and month-days mode are read once and copied into
    ''' every row, so all rows share the same context values.
    ''' </summary>
    Private Function CreateMonthlyPayrollAccuralPaymentView(ClusterCode As String, PropertyCode As String, PayMonth As String, AccuralPaymentsQry As IQueryable(Of MonthlyPayrollAccrualPayment)) As List(Of AccuralPayment)

      Dim PayrollMonthIsClosed As Boolean = Me.PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth)
      Dim CurrentPayrollMonth As String = GetCurrentPayrollMonth(ClusterCode, PropertyCode).PayMonth
      Dim ST As IST = GetST()
      Dim MonthDaysMode As String = ST.GetMainSetup(ClusterCode, PropertyCode).MonthDaysMode.MonthDaysModeCode

      ' AsEnumerable makes the projection run in memory, so each row reads its VacationType,
      ' AccrualType and PaymentType names from the loaded entities. EmployeeName is left empty
      ' here. A null PaidDays or PayRate becomes 0.
      Dim AccuralPaymentsView As IEnumerable(Of AccuralPayment) =
                                                          From P In AccuralPaymentsQry.AsEnumerable
                                                          Select New AccuralPayment With {.PropertyCode = PropertyCode,
                                                                                          .ClusterCode = ClusterCode,
                                                                                          .PayrollMonthIsClosed = PayrollMonthIsClosed,
                                                                                          .CurrentPayrollMonth = CurrentPayrollMonth,
                                                                                          .EmployeeNumber = P.EmployeeNumber,
                                                                                          .EmployeeName = "",
                                                                                          .VacationTypeCode = P.VacationTypeCode,
                                                                                          .VacationTypeName = P.VacationType.Name,
                                                                                          .BankAccountNumber = P.BankAccountNumber,
                                                                                          .AccrualType = P.AccrualType.Name,
                                                                                          .PaymentType = P.PaymentType.Name,
                                                                                          .MonthDaysCode = MonthDaysMode,
                                                                                          .WorkingDays = P.WorkingDays,
                                                                                          .PaidDays = P.PaidDays.GetValueOrDefault,
                                                                                          .PayRate = P.PayRate.GetValueOrDefault,
                                                                                          .PaymentSalary = P.PaymentSalary
                                                                                          }


      Return AccuralPaymentsView.ToList

    End Function

    ''' <summary>
    ''' Produces one blank row per eligible employee, holding only the employee number with an empty
    ''' name. These rows act as starting values for a month that has no stored payments yet.
    ''' </summary>
    Private Function CreateAccuralPaymentViewWithDefaultValue(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, VacationTypeCode As String) As List(Of AccuralPayment)

      Dim VacationType As VacationType
      Dim MonthDaysMode As String
      Dim PayrollMonth As PayrollMonth
      Dim ST = GetST()
      VacationType = ST.GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
      MonthDaysMode = ST.GetMainSetup(ClusterCode, PropertyCode).MonthDaysMode.MonthDaysModeCode
      PayrollMonth = ST.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

      ' An employee qualifies only with payment duration code "M" and the vacation type listed in
      ' its comma-separated codes. The employee must also not be flagged as not hired, retired or
      ' resigned. The split matches whole items exactly: with code "SK", the list "AN,SK" matches,
      ' but "AN, SK" yields " SK" and does not.
      Dim AccuralPaymentsView As IEnumerable(Of AccuralPayment) =
                                                          (From H In GetHR().GetEmployees(ClusterCode, PropertyCode, True).AsEnumerable
                                                          Where (H.PaymentDurationCode = "M") AndAlso
                                                          (H.VacationTypeCodes IsNot Nothing AndAlso H.VacationTypeCodes.Split(","c).Contains(VacationTypeCode)) AndAlso
                                                          (H.Employeestate.NotHired = False AndAlso (H.Employeestate.Retirement = False AndAlso H.Employeestate.Resignation = False))
                                                          Select EmpNumber = H.EmployeeNumber, H.FullName).
                                                                Select(Function(A) New AccuralPayment With {
                                                                                                                          .EmployeeNumber = A.EmpNumber,
                                                                                                                          .EmployeeName = ""
                                                                                                                          })

      Return AccuralPaymentsView.ToList

    End Function

    ''' <summary>
    ''' Returns 0 when the employee has no entitlement record for the vacation type, so callers
    ''' never receive Nothing.
    ''' </summary>
    Public Function GetEmployeeVacationEntitlementDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As Decimal
      Dim Obj = GetHR.GetEmployeeVacationEntitlement(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode)
      If (Obj Is Nothing) Then
        Return 0
      End If
      Return Obj.EntitlementDays
    End Function

    ''' <summary>
    ''' A closed payroll month uses the stored vacation close balance, or 0 if none exists. An open
    ''' month uses the employee's live current balance instead.
    ''' </summary>
    Private Function GetAccruedDays(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, VacationTypeCode As String, EmployeestateCode As String, TerminationDate? As DateTime) As Decimal

      Dim HR As IHR = GetHR()
      Dim PayrollMonthIsClosed As Boolean = Me.PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth)
      Dim Vaction As MonthlyPayrollVacation
      Dim MonthlyActualAccrual, EmployeeCurrentBalance As Decimal
      If PayrollMonthIsClosed Then
        Vaction = GetEmployeeMonthlyPayrollVacation(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, VacationTypeCode)
        If Vaction IsNot Nothing Then
          Return CDec(Vaction.CloseBalance)
        Else
          Return 0
        End If
      Else
        EmployeeCurrentBalance = HR.GetEmployeeVacationCurrentBalance(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode)
        ' The month's actual auto-credit is fetched on every open-month call but is only added for
        ' employees terminated within or before this month.
        MonthlyActualAccrual = HR.GetEmployeeActualMonthlyAutoCreditByPayrollMonth(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, VacationTypeCode)
        ' A Nothing TerminationDate makes the nullable comparison Nothing, and If treats that as
        ' False, so the balance alone is returned. Example for a terminated employee: a balance of
        ' 12.345 plus an accrual of 1.25 gives 13.595, which rounds away from zero to 13.60.
        If EmployeestateCode = "T" AndAlso (TerminationDate <= GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).LastDate) Then
          Return Math.Round(EmployeeCurrentBalance + MonthlyActualAccrual, 2, MidpointRounding.AwayFromZero)
        Else
          Return Math.Round(EmployeeCurrentBalance, 2, MidpointRounding.AwayFromZero)
        End If

      End If

    End Function

    ''' <summary>
    ''' Insert validation runs in a fixed order: first the duplicate-key check for this employee
    ''' within the month and vacation type, then the monthly-only employee type check, and last the
    ''' shared field validation.
    ''' </summary>
    Private Sub ValidateInsertMonthlyPayrollAccuralPayment(MonthlyPayrollAccuralPayment As MonthlyPayrollAccrualPayment, Amount As Decimal)
      If GetMonthlyPayrollAccuralPayments(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.PayMonth, MonthlyPayrollAccuralPayment.VacationTypeCode).Count(Function(x) x.EmployeeNumber = MonthlyPayrollAccuralPayment.EmployeeNumber) > 0 Then
        ' The exception carries the EmployeeNumber property name, taken from the lambda, so the
        ' duplicate can be traced to that field.
        Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyPayrollAccrualPayment, String)(Function(T) T.EmployeeNumber))
      End If
      Dim Employee As Employee = GetHR().GetEmployee(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.EmployeeNumber)
      ' This check reads the code through the employee's EmployeeType, while the eligibility list
      ' above reads PaymentDurationCode directly on the employee record.
      If Employee.EmployeeType.PaymentDurationCode <> "M" Then
        Throw New EmployeePaymentDurationMustBeMonthlyException
      End If
      ValidateMonthlyPayrollAccuralPayment(MonthlyPayrollAccuralPayment, Amount)
    End Sub

    ''' <summary>
    ''' Update skips the duplicate and employee type checks because the record already exists under
    ''' its key. Only the shared validation applies.
    ''' </summary>
    Private Sub ValidateUpdateMonthlyPayrollAccuralPayment(MonthlyPayrollAccuralPayment As MonthlyPayrollAccrualPayment, Amount As Decimal)
      ValidateMonthlyPayrollAccuralPayment(MonthlyPayrollAccuralPayment, Amount)
    End Sub

#End Region

  End Class
End Namespace
