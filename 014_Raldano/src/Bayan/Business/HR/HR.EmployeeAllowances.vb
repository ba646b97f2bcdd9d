Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR
Imports System
Imports System.Linq
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Base
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Enums
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "EmployeeAllowance"

#Region "Delete"

    ''' <summary>
    ''' Delete employee allowance
    ''' </summary>
    ''' <param name="ClusterCode">Cluster code</param>
    ''' <param name="PropertyCode">Property code</param>
    ''' <param name="EmployeeNumber">Employee number</param>
    ''' <param name="AllowanceCode">Allowance code</param>
    ''' <param name="Commit">commit to DB</param>
    ''' <param name="LoginEmployeePropertyCode">Login Employee Property Code</param>
    ''' <param name="LoginEmployeeNumber">Login Employee Number</param>
    Public Sub DeleteEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal Commit As Boolean, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) Implements IHR.DeleteEmployeeAllowance
        ' The interface overload without ApplyValidation always deletes with validations on.
        DeleteEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, True, Commit, LoginEmployeePropertyCode, LoginEmployeeNumber)
    End Sub

    ''' <summary>
    ''' Delete employee allowance
    ''' </summary>
    ''' <param name="ClusterCode">Cluster code</param>
    ''' <param name="PropertyCode">Property code</param>
    ''' <param name="EmployeeNumber">Employee number</param>
    ''' <param name="AllowanceCode">Allowance code</param>
    ''' <param name="ApplyValidation">True to execute validations, False to not execute validations</param>
    ''' <param name="Commit">commit to DB</param>
    ''' <param name="LoginEmployeePropertyCode">Login employee property code</param>
    ''' <param name="LoginEmployeeNumber">Login employee number</param>
    Public Sub DeleteEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal ApplyValidation As Boolean, ByVal Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing) Implements IHR.DeleteEmployeeAllowance

        'get EmployeeAllowance to be deleted
        Dim EmployeeAllowanceEntity As EmployeeAllowance = GetEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode)

        If EmployeeAllowanceEntity Is Nothing Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If

        'validate employee allowance delete
        ValidateEmployeeAllowanceDelete(EmployeeAllowanceEntity, ApplyValidation, LoginEmployeePropertyCode, LoginEmployeeNumber)

        'perform delete from DB
        DeleteEmployeeAllowanceEntity(EmployeeAllowanceEntity, Commit)
    End Sub

#End Region

#Region "InstantiateEmployeeAllowance"

    ''' <summary>
    ''' Key fields are assigned in the initializer first because SetEmployeeAllowanceEntityData
    ''' finds the employee through them.
    ''' </summary>
    Private Function InstantiateEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal AllowanceAmount As Decimal, ByVal StartDate As Date, ByVal EndDate As Date?) As EmployeeAllowance

        'instantiate entity and assign value from parameters
        Dim EmployeeAllowanceEntity As EmployeeAllowance = New EmployeeAllowance With {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .AllowanceCode = AllowanceCode
            }

        'set EmployeeAllowance entity data
        SetEmployeeAllowanceEntityData(EmployeeAllowanceEntity, AllowanceAmount, StartDate, EndDate)

        'return EmployeeAllowanceEntity
        Return EmployeeAllowanceEntity
    End Function

    ''' <summary>
    ''' Set Employee allowance entity data
    ''' </summary>
    ''' <param name="EmployeeAllowanceEntity">Employee allowance entity</param>
    ''' <param name="AllowanceAmount">Allowance amount</param>
    ''' <param name="StartDate">effective start date</param>
    ''' <param name="EndDate">end date</param>
    Private Sub SetEmployeeAllowanceEntityData(ByVal EmployeeAllowanceEntity As EmployeeAllowance, ByVal AllowanceAmount As Decimal, ByVal StartDate As Date, ByVal EndDate? As Date)
        ' The lookup uses the key fields already on the entity, so ClusterCode, PropertyCode and
        ' EmployeeNumber must be set before this sub is called.
        Dim EmployeeEntity As Employee = GetEmployee(EmployeeAllowanceEntity.ClusterCode, EmployeeAllowanceEntity.PropertyCode, EmployeeAllowanceEntity.EmployeeNumber)

        EmployeeAllowanceEntity.StartDate = StartDate
        EmployeeAllowanceEntity.EndDate = EndDate

        ' When no employee is found, the dates are already assigned but the amount keeps its
        ' default of zero, so the caller's amount is dropped.
        If EmployeeEntity Is Nothing Then Return

        ' The amount is rounded to the employee's currency decimals, with midpoints rounded away
        ' from zero. At 2 decimals, 12.345 becomes 12.35 where banker's rounding would give 12.34,
        ' and 0.004 becomes 0.00, which the amount check rejects as not positive.
        EmployeeAllowanceEntity.AllowanceAmount = Math.Round(AllowanceAmount, EmployeeEntity.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
    End Sub

#End Region

#Region "Insert"

    Private Sub InsertEmployeeAllowanceEntity(ByVal EmployeeAllowanceEntity As EmployeeAllowance, ByVal Commit As Boolean)

        ' A new persistence object is built on the shared DataContext, and Commit is passed
        ' through unchanged.
        Dim Dbcxt As EmployeeAllowancePrst = New EmployeeAllowancePrst(DataContext)

        Dbcxt.Insert(EmployeeAllowanceEntity, Commit)
    End Sub

#End Region

#Region "Update"

    Private Sub UpdateEmployeeAllowanceEntity(ByVal EmployeeAllowanceEntity As EmployeeAllowance, ByVal Commit As Boolean)

        Dim Dbcxt As EmployeeAllowancePrst = New EmployeeAllowancePrst(DataContext)

        Dbcxt.Update(EmployeeAllowanceEntity, Commit)
    End Sub

#End Region

#Region "Delete"

    Private Sub DeleteEmployeeAllowanceEntity(ByVal EmployeeAllowanceEntity As EmployeeAllowance, ByVal Commit As Boolean)

        Dim Dbcxt As EmployeeAllowancePrst = New EmployeeAllowancePrst(DataContext)

        Dbcxt.Delete(EmployeeAllowanceEntity, Commit)
    End Sub

#End Region

#Region "Validation"

    Private Sub ValidateEmployeeAllowanceInsert(ByVal EmployeeAllowance As EmployeeAllowance, ByVal ApplyValidation As Boolean, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)

        ValidateEmployeeAllowanceEntity(EmployeeAllowance, ApplyValidation, LoginEmployeePropertyCode, LoginEmployeeNumber)

        ' The duplicate lookup runs after the entity checks, so all four key fields are known to
        ' be non-empty here.
        Dim _EmployeeAllowance As EmployeeAllowance = _
                GetEmployeeAllowance(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, _
                                     EmployeeAllowance.EmployeeNumber, EmployeeAllowance.AllowanceCode)

        If _EmployeeAllowance IsNot Nothing Then
            ' An existing allowance with the same cluster, property, employee and allowance code
            ' is a duplicate, reported against AllowanceCode.
            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If
    End Sub

    ''' <summary>
    ''' Validate employee allowance entity
    ''' </summary>
    ''' <param name="EmployeeAllowance">Employee allowance entity</param>
    Private Sub ValidateEmployeeAllowanceEntity(ByVal EmployeeAllowance As EmployeeAllowance, ByVal ApplyValidation As Boolean, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)

        'this is used to execute validations. validations are rejected when validation is not applied for delete for example.
        If ApplyValidation Then
            'Common profile validations
            EmployeeProfileCommonValidation(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)

            ' Only when ApplyValidation is True do the profile and payroll checks run, and they
            ' use the login employee codes.
            ValidateEmployeeProfileDetailsAffectPayroll(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
        Else
            'employee is blocked?
            If GetST().EmployeeIsBlocked(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber) Then
                ' With validations off, the blocked check still runs here and again at the end of
                ' this sub.
                Throw New EmployeeIsBlockedException()
            End If
        End If

        'cluster code required field
        If String.IsNullOrEmpty(EmployeeAllowance.ClusterCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.ClusterCode))
        End If

        'property code required field
        If String.IsNullOrEmpty(EmployeeAllowance.PropertyCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.PropertyCode))
        End If

        'employee number code required field
        If String.IsNullOrEmpty(EmployeeAllowance.EmployeeNumber) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.EmployeeNumber))
        End If

        'allowance code required field
        If String.IsNullOrEmpty(EmployeeAllowance.AllowanceCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If

        'get employee entity
        Dim EmpDetails As Employee = GetEmployee(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)

        'start date required field
        If EmployeeAllowance.StartDate = Date.MinValue Then
            ' Date is a value type, so an unset start date arrives as Date.MinValue and is treated
            ' as missing.
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
        End If

        If EmpDetails Is Nothing Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.EmployeeNumber))
        End If

        'start date must be greater than or equal employee start date
        If EmployeeAllowance.StartDate < EmpDetails.StartDate Then
            ' The bound is inclusive, so an allowance starting on the employee's own start date
            ' passes.
            Throw New EmployeeAllowanceStartDateLessThanEmployeeStartDateException
        End If

        'if termination date is not null, then start date must be less than or equal to termination date 
        If EmpDetails.TerminationDate IsNot Nothing AndAlso _
            EmployeeAllowance.StartDate > EmpDetails.TerminationDate Then

            ' A start date equal to the termination date is allowed.
            Throw New EmployeeAllowanceDateGreaterThanEmployeeTerminationDateException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
        End If

        'if termination date is not null and the end date is not null, then end date must be less than or equal to termination date
        If EmployeeAllowance.EndDate IsNot Nothing AndAlso _
           EmployeeAllowance.EndDate > EmpDetails.TerminationDate AndAlso _
           EmpDetails.TerminationDate IsNot Nothing Then

            ' When there is no termination date the comparison is not true, so the end date has no
            ' upper bound.
            Throw New EmployeeAllowanceDateGreaterThanEmployeeTerminationDateException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date?)(Function(T) T.EndDate))
        End If
        
        'check that the end date not equal to min value (01-01-0001)
        If EmployeeAllowance.EndDate IsNot Nothing AndAlso _
           EmployeeAllowance.EndDate = Date.MinValue Then

            ' An end date given as Date.MinValue is a value, not Nothing, so it is rejected as
            ' invalid rather than read as open-ended.
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date?)(Function(T) T.EndDate))
        End If

        'end date must be greater than or equal to start date
        If EmployeeAllowance.EndDate IsNot Nothing AndAlso _
          EmployeeAllowance.EndDate < EmployeeAllowance.StartDate Then
            ' An end date equal to the start date passes, giving a one-day allowance.
            Throw New EndDateLessThanStartDateException()
        End If

        'allowance amount
        If EmployeeAllowance.AllowanceAmount <= 0 Then
            ' Zero is rejected along with negative amounts.
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Decimal)(Function(T) T.AllowanceAmount))
        End If

        'get current payroll month
        Dim CurPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode)

        'check if employee is blocked
        If GetST().EmployeeIsBlocked(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber) Then
            ' This check runs whatever ApplyValidation is, so a blocked employee's allowance is
            ' always rejected by this sub.
            Throw New EmployeeIsBlockedException()
        End If
    End Sub

    ''' <summary>
    ''' Validate employee allowance deletion
    ''' </summary>
    ''' <param name="EmployeeAllowance">Employee allowance</param>
    ''' <param name="ApplyValidation">True to execute validations, False to not execute validations</param>
    ''' <param name="LoginEmployeePropertyCode">Login employee property code</param>
    ''' <param name="LoginEmployeeNumber">Login employee number</param>
    Private Sub ValidateEmployeeAllowanceDelete(ByVal EmployeeAllowance As EmployeeAllowance,
                                                ByVal ApplyValidation As Boolean,
                                                Optional LoginEmployeePropertyCode As String = Nothing,
                                                Optional LoginEmployeeNumber As String = Nothing)

        ' When False, deletion skips every check, including the blocked-employee check that
        ' inserts still apply.
        If ApplyValidation Then
            'Common profile validations
            EmployeeProfileCommonValidation(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)

            ValidateEmployeeProfileDetailsAffectPayroll(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
        End If
    End Sub


#End Region

#End Region

End Class
End Namespace
