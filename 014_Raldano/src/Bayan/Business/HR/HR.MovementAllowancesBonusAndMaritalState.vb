' Records and undoes an employee's movements for grade, allowances, bonus eligibility and contract
' marital state. Each insert first updates the employee's details through an Update*Details
' helper, passing False as its last argument, then adds the movement row and calls
' SaveChanges(Commit). Each delete reverses the employee-side change only when the movement's
' start date falls on or before the last date of the current payroll month, then removes the
' movement row. The Validate Insert/Update pairs delegate to one shared validator per movement
' kind. The previous-movement lookups read GetEmployeeMovements, skip the movement being checked
' and take the latest start date.
#Region " Imports... "

Imports System.Linq.Expressions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence
Imports Raldano.Core
Imports System.Data.Entity
Imports System.Transactions
Imports System.Data

#End Region

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase

#Region "EmployeeMovementGrades"

    ''' <summary>
    ''' Limits the search to the current work interval by keeping only grade movements that start on
    ''' or after Employee.StartDate. The movement passed in is left out by MovementID. Ordering is
    ''' by start date alone, so the result is the other movement with the latest start, whether that
    ''' date is before or after the given movement's date.
    ''' </summary>
    Private Function GetEmployeePreviousGradeMovementwithinCurrentWorkInterval(ByVal Employee As Employee, ByVal EmployeeMovementGrade As EmployeeMovementGrade) As EmployeeMovementGrade


        Dim Movement = From GradeMovement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                       Where GradeMovement.EmployeeMovementGrade IsNot Nothing AndAlso _
                       GradeMovement.EmployeeMovementGrade.MovementID <> EmployeeMovementGrade.MovementID AndAlso
                       GradeMovement.EmployeeMovementGrade.StartDate >= Employee.StartDate
                        Order By GradeMovement.EmployeeMovementGrade.StartDate Descending

        Dim PreviousGradeMovement As EmployeeMovement
        ' FirstOrDefault yields Nothing when no other grade movement exists in the interval. That
        ' case is turned into a Nothing result rather than dereferenced.
        PreviousGradeMovement = Movement.FirstOrDefault
        If PreviousGradeMovement IsNot Nothing Then Return PreviousGradeMovement.EmployeeMovementGrade
        Return Nothing
    End Function

#End Region

#Region "EmployeeMovementAllowances"

    ''' <summary>
    ''' The allowance details are updated before the movement is added, and both wait for the single
    ''' SaveChanges(Commit) at the end. A caller passing Commit False can therefore batch this with
    ''' other work.
    ''' </summary>
    Private Sub InsertEmployeeMovementAllowances(ByVal Employee As Entities.Employee, EmployeeMovementAllowance As Entities.EmployeeMovementAllowance, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)

        UpdateEmployeeAllowancesDetails(EmployeeMovementAllowance, Employee.EmployeeNumber, EmployeeMovementAllowance.StartDate, PayrollMonth, False)
        DataContext.EmployeeMovementAllowances.Add(EmployeeMovementAllowance)
        SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' Reverses an allowance movement. The current allowance row is fetched up front using the
    ''' movement's cluster, property, employee number and allowance code.
    ''' </summary>
    Private Sub DeleteEmployeeMovementAllowances(ByVal EmployeeMovementAllowance As Entities.EmployeeMovementAllowance, ByVal CurrentPayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)

        Dim EmployeeAllowance = Me.GetEmployeeAllowance(EmployeeMovementAllowance.ClusterCode, EmployeeMovementAllowance.PropertyCode, EmployeeMovementAllowance.EmployeeMovement.EmployeeNumber, EmployeeMovementAllowance.AllowanceCode)

        ' Only a movement dated up to the current payroll month's last date has been applied to
        ' the allowance. A future-dated movement is simply removed, leaving the allowance
        ' untouched.
        If EmployeeMovementAllowance.StartDate <= CurrentPayrollMonth.LastDate Then
            ' An old amount of 0 means the allowance did not exist before the movement, so the row
            ' is deleted. For example, old 0 and new 500 removes the allowance, while old 300 and
            ' new 500 resets it to 300. OldAllowanceAmount is nullable: a Nothing old amount makes
            ' this comparison not true, so it falls to the Else branch.
            If EmployeeMovementAllowance.OldAllowanceAmount = 0 Then
                DeleteEmployeeAllowance(EmployeeAllowance)
            Else
                EmployeeAllowance.AllowanceAmount = EmployeeMovementAllowance.OldAllowanceAmount
            End If
        End If
        DataContext.EmployeeMovementAllowances.Remove(EmployeeMovementAllowance)
        Me.SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' Calls the overload taking the whole movement collection and the payroll month, not the
    ''' single-movement overload further down.
    ''' </summary>
    Private Sub ValidateInsertEmployeeMovementAllowance(ByVal Employee As Employee, ByVal EmployeeMovementAllowances As ICollection(Of EmployeeMovementAllowance), ByVal CurrentPayrollMonth As Entities.PayrollMonth)

        ValidateEmployeeMovementAllowance(Employee, EmployeeMovementAllowances, CurrentPayrollMonth)

    End Sub

    Private Sub ValidateUpdateEmployeeMovementAllowance(ByVal Employee As Employee, ByVal EmployeeMovementAllowances As ICollection(Of EmployeeMovementAllowance), ByVal CurrentPayrollMonth As Entities.PayrollMonth)
        ValidateEmployeeMovementAllowance(Employee, EmployeeMovementAllowances, CurrentPayrollMonth)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and throw on the first missing field, naming that property.
    ''' StartDate is a DateTime, so comparing it with Nothing tests for the default value.
    ''' </summary>
    Private Sub ValidateRequiredField(ByVal EmployeeMovementAllowance As EmployeeMovementAllowance)


        If String.IsNullOrEmpty(EmployeeMovementAllowance.ClusterCode) Then _
                                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementAllowance, String)(Function(T As EmployeeMovementAllowance) T.ClusterCode))

        If String.IsNullOrEmpty(EmployeeMovementAllowance.PropertyCode) Then _
                        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementAllowance, String)(Function(T As EmployeeMovementAllowance) T.PropertyCode))

        If EmployeeMovementAllowance.StartDate = Nothing Then _
                        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementAllowance, DateTime)(Function(T As EmployeeMovementAllowance) T.StartDate))
        If String.IsNullOrEmpty(EmployeeMovementAllowance.AllowanceCode) Then _
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementAllowance, String)(Function(T As EmployeeMovementAllowance) T.AllowanceCode))
    End Sub

    ''' <summary>
    ''' Order matters. The no-change test comes first; when old and new are both Nothing, the
    ''' nullable comparison is not true, so the required-field test below reports the missing value
    ''' instead.
    ''' </summary>
    Private Sub ValidateEmployeeMovementAllowance(ByVal EmployeeMovementAllowance As EmployeeMovementAllowance)
        Dim EntityName As String = New Global.Raldano.Bayan.Entities.Extensions.AnonymousTypes.EntityType(GetType(EmployeeMovementAllowance).Name).EntityName

        If EmployeeMovementAllowance.OldAllowanceAmount = EmployeeMovementAllowance.NewAllowanceAmount Then _
                            Throw New Raldano.Bayan.Entities.Extensions.ThereisNoChangesException(EntityName, MainHelper.GetPropertyName(Of EmployeeMovementAllowance, Decimal?)(Function(x) x.NewAllowanceAmount))

        If EmployeeMovementAllowance.NewAllowanceAmount Is Nothing Then _
                        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementAllowance, Decimal?)(Function(T As EmployeeMovementAllowance) T.NewAllowanceAmount))

        ' Zero is accepted as a new amount; only negative values are rejected.
        If EmployeeMovementAllowance.NewAllowanceAmount < 0 Then _
                        Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeMovementAllowance, Decimal?)(Function(T As EmployeeMovementAllowance) T.NewAllowanceAmount))

        ' When an increase is given, the new amount must equal old plus increase, with a missing
        ' old amount counted as 0. For example, old 1000 with increase 200 requires new 1200, and
        ' new 1150 throws. An increase of 0 skips this check entirely.
        If EmployeeMovementAllowance.AllowanceIncreaseAmount <> 0 AndAlso EmployeeMovementAllowance.OldAllowanceAmount.GetValueOrDefault + EmployeeMovementAllowance.AllowanceIncreaseAmount <> EmployeeMovementAllowance.NewAllowanceAmount.GetValueOrDefault Then _
                        Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeMovementAllowance, Decimal?)(Function(T As EmployeeMovementAllowance) T.NewAllowanceAmount))

    End Sub

#End Region

#Region "EmployeeMovementBonusEligibilities"

    ''' <summary>
    ''' The employee's bonus flag is updated from NewEligibleForBonus using the movement's start
    ''' date and the payroll month before the movement row is added.
    ''' </summary>
    Private Sub InsertEmployeeMovementBonusEligibilities(ByVal Employee As Entities.Employee, EmployeeMovementBonusEligibilities As Entities.EmployeeMovementBonusEligibility, ByVal CurrentPayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)

        UpdateEmployeeBonusEligibilitiesDetails(Employee, EmployeeMovementBonusEligibilities.StartDate, EmployeeMovementBonusEligibilities.NewEligibleForBonus, CurrentPayrollMonth, False)

        DataContext.EmployeeMovementBonusEligibilities.Add(EmployeeMovementBonusEligibilities)

        SaveChanges(Commit)

    End Sub

    Private Sub DeleteEmployeeMovementBonusEligibilities(ByVal Employee As Entities.Employee, ByVal EmployeeMovementBonusEligibilities As Entities.EmployeeMovementBonusEligibility, ByVal CurrentPayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)

        ' Not (StartDate > LastDate) is the same rule as the allowance delete: the movement counts
        ' as applied when it starts on or before the month's last date.
        If Not (EmployeeMovementBonusEligibilities.StartDate > CurrentPayrollMonth.LastDate) Then

            ' Restores the flag the employee had before the movement. The update goes through
            ' EmployeePrst on the same DataContext with False, so it is written by the
            ' SaveChanges(Commit) below.
            Dim prst As New Raldano.Bayan.Persistence.DBContext.EmployeePrst(DataContext)
            Employee.EligibleForBonus = EmployeeMovementBonusEligibilities.OldEligibleForBonus
            prst.Update(Employee, False)
        End If

        DataContext.EmployeeMovementBonusEligibilities.Remove(EmployeeMovementBonusEligibilities)

        SaveChanges(Commit)

    End Sub


    Private Sub ValidateInsertEmployeeMovementBonusEligibility(ByVal Employee As Employee, ByVal EmployeeMovementBonusEligibility As EmployeeMovementBonusEligibility, ByVal CurrentPayrollMonth As Entities.PayrollMonth)

        ValidateEmployeeMovementBonusEligibilty(Employee, EmployeeMovementBonusEligibility, CurrentPayrollMonth)

    End Sub

    Private Sub ValidateUpdateEmployeeMovementBonusEligibilty(ByVal Employee As Employee, ByVal EmployeeMovementBonusEligibility As EmployeeMovementBonusEligibility, ByVal CurrentPayrollMonth As Entities.PayrollMonth)

        ValidateEmployeeMovementBonusEligibilty(Employee, EmployeeMovementBonusEligibility, CurrentPayrollMonth)

    End Sub

    ''' <summary>
    ''' The previous movement's start date, or Nothing when none exists, is handed to
    ''' ValidateEmployeeMovementStartDate together with the new start date and the payroll month.
    ''' After that, a movement whose old and new flags match is rejected as a no-change.
    ''' </summary>
    Private Sub ValidateEmployeeMovementBonusEligibilty(ByVal Employee As Employee, ByVal EmployeeMovementBonusEligibility As EmployeeMovementBonusEligibility, ByVal CurrentPayrollMonth As Entities.PayrollMonth)


        Dim PreviousEmployeeMovementBonusEligibility As EmployeeMovementBonusEligibility = GetPreviousEmployeeBonusEligibilityMovement(Employee, EmployeeMovementBonusEligibility)


        ValidateEmployeeMovementStartDate(Employee, EmployeeMovementBonusEligibility.StartDate, CurrentPayrollMonth, PreviousEmployeeMovementBonusEligibility?.StartDate)
        Dim EntityName As String = New Global.Raldano.Bayan.Entities.Extensions.AnonymousTypes.EntityType(GetType(EmployeeMovementBonusEligibility).Name).EntityName

        If EmployeeMovementBonusEligibility.OldEligibleForBonus = EmployeeMovementBonusEligibility.NewEligibleForBonus Then _
                                        Throw New Raldano.Bayan.Entities.Extensions.ThereisNoChangesException(EntityName, MainHelper.GetPropertyName(Of EmployeeMovementBonusEligibility, Boolean)(Function(x) x.NewEligibleForBonus))

    End Sub

    ''' <summary>
    ''' Unlike the grade lookup, there is no Employee.StartDate filter, so bonus eligibility
    ''' movements from every work interval are considered. The query projects each movement with its
    ''' bonus eligibility part; only that part is kept, and Nothing is returned when no other
    ''' movement exists.
    ''' </summary>
    Private Function GetPreviousEmployeeBonusEligibilityMovement(ByVal Employee As Employee, ByVal EmployeeMovementBonusEligibility As EmployeeMovementBonusEligibility) As EmployeeMovementBonusEligibility


        Dim Movement = From GradeMovement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                       Where GradeMovement.EmployeeMovementBonusEligibility IsNot Nothing AndAlso
                       GradeMovement.EmployeeMovementBonusEligibility.MovementID <> EmployeeMovementBonusEligibility.MovementID
                        Order By GradeMovement.EmployeeMovementBonusEligibility.StartDate Descending
                        Select GradeMovement, BonusEligiblity = GradeMovement.EmployeeMovementBonusEligibility


        Dim PreviousBonusEligiblityMovement As EmployeeMovementBonusEligibility
        PreviousBonusEligiblityMovement = Movement.Select(Function(Item) Item.BonusEligiblity).FirstOrDefault

        Return PreviousBonusEligiblityMovement
    End Function

#End Region

#Region "EmployeeMovementContractMaritalStates"

    ''' <summary>
    ''' Applies NewContractMaritalStateCode to the employee through
    ''' UpdateEmployeeMaritalStateDetails before the movement is added, following the same order as
    ''' the other inserts.
    ''' </summary>
    Private Sub InsertEmployeeMovementContractMaritalStates(ByVal Employee As Entities.Employee, EmployeeMovementContractMaritalStates As Entities.EmployeeMovementContractMaritalState, ByVal CurrentPayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)

        UpdateEmployeeMaritalStateDetails(Employee, EmployeeMovementContractMaritalStates.StartDate, EmployeeMovementContractMaritalStates.NewContractMaritalStateCode, CurrentPayrollMonth, False)

        DataContext.EmployeeMovementContractMaritalStates.Add(EmployeeMovementContractMaritalStates)

        SaveChanges(Commit)

    End Sub

    Private Sub DeleteEmployeeMovementContractMaritalStates(ByVal Employee As Entities.Employee, ByVal EmployeeMovementContractMaritalStates As Entities.EmployeeMovementContractMaritalState, ByVal CurrentPayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)

        ' An applied movement, one starting on or before the payroll month's last date, has its
        ' marital state code rolled back to OldContractMaritalStateCode. Future-dated ones are
        ' only removed.
        If Not (EmployeeMovementContractMaritalStates.StartDate > CurrentPayrollMonth.LastDate) Then

            Dim prst As New Raldano.Bayan.Persistence.DBContext.EmployeePrst(DataContext)
            Employee.ContractMaritalStateCode = EmployeeMovementContractMaritalStates.OldContractMaritalStateCode
            prst.Update(Employee, False)
        End If

        DataContext.EmployeeMovementContractMaritalStates.Remove(EmployeeMovementContractMaritalStates)
        SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' Insert and update share ValidateEmployeeMovementContractMaritalState, so a rule added there
    ''' applies to both paths.
    ''' </summary>
    Private Sub ValidateInsertEmployeeMovementContractMaritalState(ByVal Employee As Employee, ByVal EmployeeMovementContractMaritalState As EmployeeMovementContractMaritalState, ByVal CurrentPayrollMonth As Entities.PayrollMonth)


        ValidateEmployeeMovementContractMaritalState(Employee, EmployeeMovementContractMaritalState, CurrentPayrollMonth)
    End Sub

    Private Sub ValidateUpdateEmployeeMovementContractMaritalState(ByVal Employee As Employee, ByVal EmployeeMovementContractMaritalState As EmployeeMovementContractMaritalState, ByVal CurrentPayrollMonth As Entities.PayrollMonth)

        ValidateEmployeeMovementContractMaritalState(Employee, EmployeeMovementContractMaritalState, CurrentPayrollMonth)
    End Sub
#End Region

End Class
End Namespace
