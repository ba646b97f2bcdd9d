' Provides the private helpers this business manager uses for employee allowance records, plus two
' public deduction queries. InstantiateEmployeeAllowance builds an entity from its key fields and
' hands it to SetEmployeeAllowanceEntityData, which sets the dates and rounds the amount to the
' employee's currency. The validation methods then check required keys, dates against the
' employee's employment period, the amount and the employee's blocked status.
' ValidateEmployeeAllowanceInsert also rejects a key that already exists. The insert, update and
' delete wrappers each build a persistence object over the shared DataContext, so all writes go
' through one context.
Imports Raldano.Bayan.Persistence
Imports System.Transactions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.PR
Imports HR_Entities = Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.SortingStructures
Imports Raldano.Core.Framework.Persistence
Imports System.Linq.Expressions
Imports Raldano.Core
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits Base.BusinessManagerBase
    Implements IPR


#Region "Employee Allowances"
    Private Function GetEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String) As EmployeeAllowance
        ' SingleOrDefault returns Nothing when the employee has no allowance with this code, and
        ' throws if more than one matches. Callers can therefore treat a non-Nothing result as
        ' "already exists".
        Return (From A In GetEmployeeAllowances(ClusterCode, PropertyCode, EmployeeNumber) Where A.AllowanceCode = AllowanceCode).SingleOrDefault()
    End Function

    Private Sub ValidateEmployeeAllowance(EmployeeAllowance As EmployeeAllowance)
        ' Checks only the blocked status and the optional tax exemption, not the key or date
        ' fields that ValidateEmployeeAllowanceEntity covers.
        If (GetST().EmployeeIsBlocked(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)) Then
            Throw New EmployeeIsBlockedException()
        End If

        ' A tax exemption left unset (Nothing) passes. A value that is present must be strictly
        ' positive, so 0 is rejected just like a negative amount.
        If (EmployeeAllowance.TaxExemptionAmount.HasValue AndAlso EmployeeAllowance.TaxExemptionAmount.Value <= 0) Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Decimal?)(Function(T) T.TaxExemptionAmount))
        End If
    End Sub

    Private Function InstantiateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?) As EmployeeAllowance
        Dim EmployeeAllowanceEntity = New EmployeeAllowance() With {
            .ClusterCode = ClusterCode,
            .PropertyCode = PropertyCode,
            .EmployeeNumber = EmployeeNumber,
            .AllowanceCode = AllowanceCode
        }
        ' The key fields must be filled in before this call, because
        ' SetEmployeeAllowanceEntityData uses them to look up the employee.
        SetEmployeeAllowanceEntityData(EmployeeAllowanceEntity, AllowanceAmount, StartDate, EndDate)
        Return EmployeeAllowanceEntity
    End Function

    Private Sub SetEmployeeAllowanceEntityData(ByVal EmployeeAllowanceEntity As EmployeeAllowance, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?)
        Dim Employee = GetHR.GetEmployee(EmployeeAllowanceEntity.ClusterCode, EmployeeAllowanceEntity.PropertyCode, EmployeeAllowanceEntity.EmployeeNumber)
        ' The dates are assigned before the employee check, so they are kept even when no employee
        ' is found.
        EmployeeAllowanceEntity.StartDate = StartDate
        EmployeeAllowanceEntity.EndDate = EndDate

        ' With no matching employee there is no currency to round to, and AllowanceAmount is left
        ' at whatever the entity already held.
        If (Employee Is Nothing) Then
            Return
        End If

        ' Rounds to the currency's decimal places, with halves going away from zero. For example,
        ' 10.125 with 2 decimals becomes 10.13, and -10.125 becomes -10.13.
        EmployeeAllowanceEntity.AllowanceAmount = Math.Round(AllowanceAmount, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub InsertEmployeeAllowanceEntity(EmployeeAllowanceEntity As EmployeeAllowance, Commit As Boolean)
        ' Each call wraps the class's shared DataContext in a new persistence object and forwards
        ' the Commit flag unchanged.
        Dim Persistence = New Persistence.DBContext.EmployeeAllowancePrst(DataContext)
        Persistence.Insert(EmployeeAllowanceEntity, Commit)
    End Sub

    Private Sub UpdateEmployeeAllowanceEntity(EmployeeAllowanceEntity As EmployeeAllowance, Commit As Boolean)
        Dim Persistence = New Persistence.DBContext.EmployeeAllowancePrst(DataContext)
        Persistence.Update(EmployeeAllowanceEntity, Commit)
    End Sub

    Private Sub DeleteEmployeeAllowanceEntity(EmployeeAllowanceEntity As EmployeeAllowance, Commit As Boolean)
        Dim Persistence = New Persistence.DBContext.EmployeeAllowancePrst(DataContext)
        Persistence.Delete(EmployeeAllowanceEntity, Commit)
    End Sub

    Private Sub ValidateEmployeeAllowanceInsert(EmployeeAllowance As EmployeeAllowance)
        ' Field validation runs first, so the duplicate lookup below always receives non-empty key
        ' values.
        ValidateEmployeeAllowanceEntity(EmployeeAllowance)

        ' Uniqueness is per cluster, property, employee and allowance code, and the error names
        ' AllowanceCode as the conflicting field.
        If (GetEmployeeAllowance(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber, EmployeeAllowance.AllowanceCode) IsNot Nothing) Then
            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If
    End Sub

    Private Sub ValidateEmployeeAllowanceEntity(EmployeeAllowance As EmployeeAllowance)
        If (String.IsNullOrEmpty(EmployeeAllowance.ClusterCode)) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.ClusterCode))
        End If

        If (String.IsNullOrEmpty(EmployeeAllowance.PropertyCode)) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.PropertyCode))
        End If

        If (String.IsNullOrEmpty(EmployeeAllowance.EmployeeNumber)) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.EmployeeNumber))
        End If

        If (String.IsNullOrEmpty(EmployeeAllowance.AllowanceCode)) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If

        ' The employee record is needed for the date checks below, so a missing employee is
        ' reported as an invalid EmployeeNumber.
        Dim Employee = GetHR().GetEmployee(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)

        If (Employee Is Nothing) Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.EmployeeNumber))
        End If

        ' An unset Date holds its default value of 1 January 0001, which Nothing is compared
        ' against here.
        If (EmployeeAllowance.StartDate = Nothing) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
        End If

        If (EmployeeAllowance.StartDate < Employee.StartDate) Then
            Throw New EmployeeAllowanceStartDateLessThanEmployeeStartDateException()
        End If

        If (Employee.TerminationDate IsNot Nothing AndAlso EmployeeAllowance.StartDate > Employee.TerminationDate) Then
            Throw New EmployeeAllowanceDateGreaterThanEmployeeTerminationDateException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
        End If

        ' When the employee has no termination date, the lifted comparison yields Nothing, which
        ' If treats as false, so an end date is not limited.
        If (EmployeeAllowance.EndDate IsNot Nothing AndAlso EmployeeAllowance.EndDate > Employee.TerminationDate) Then
            Throw New EmployeeAllowanceDateGreaterThanEmployeeTerminationDateException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date?)(Function(T) T.EndDate))
        End If

        ' A supplied end date equal to Date.MinValue is rejected rather than treated as "no end
        ' date".
        If (EmployeeAllowance.EndDate IsNot Nothing AndAlso EmployeeAllowance.EndDate = Date.MinValue) Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date?)(Function(T) T.EndDate))
        End If

        ' An end date on the same day as the start date is allowed; only an end date strictly
        ' earlier fails.
        If (EmployeeAllowance.EndDate IsNot Nothing AndAlso EmployeeAllowance.EndDate < EmployeeAllowance.StartDate) Then
            Throw New EndDateLessThanStartDateException()
        End If

        ' The amount must be strictly positive, so 0 is invalid.
        If (EmployeeAllowance.AllowanceAmount <= 0) Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Decimal)(Function(T) T.AllowanceAmount))
        End If

        Dim PayrollMonth = GetCurrentPayrollMonth(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode)

        If (GetST().EmployeeIsBlocked(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)) Then
            Throw New EmployeeIsBlockedException()
        End If
    End Sub

    Private Sub ValidateEmployeeAllowanceDelete(EmployeeAllowance As EmployeeAllowance)
    End Sub
#End Region

    Public Function GetRecurringDeductions(ClusterCode As String, PropertyCode As String) As IQueryable(Of Deduction) Implements IPR.GetRecurringDeductions
        ' Returns a deferred query, so the Recurring filter is combined with any further filters
        ' the caller adds before it runs.
        Return GetST().GetDeductions(ClusterCode, PropertyCode).Where(Function(Deductions) Deductions.Recurring = True)
    End Function

    Public Function GetEmployeeDeductions(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of HR_Entities.EmployeeDeduction) Implements IPR.GetEmployeeDeductions
        Dim Persistence = New Persistence.DBContext.EmployeeDeductionPrst(DataContext)

        ' Filters every employee deduction row down to one employee within one cluster and
        ' property, and the query is not run until it is enumerated.
        Return Persistence.GetAll().Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.EmployeeNumber = EmployeeNumber)
    End Function
End Class
End Namespace
