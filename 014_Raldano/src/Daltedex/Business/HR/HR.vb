' Synchronises an employee's stored dependants with an edited list of dependant main details, and
' validates dependant rows for insert, update and delete. UpdateEmployeeDependantsMainDetails
' first runs employee-level checks. It then removes stored dependants missing from the list,
' inserts list rows with unknown numbers and overwrites the rest, all through the Employee
' entity's EmployeeDependants collection, and persists them with a single SaveChanges call at the
' end. The validators come in two families: one takes login property and employee numbers and
' checks names against an in-memory collection, the other takes a user ID and checks names against
' the dependants query over the data context. Any validation failure throws before SaveChanges is
' reached.
Imports System.Transactions
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.SystemViews
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core
Imports RaldanoEntities = Raldano.Daltedex.Entities
Imports System.Collections.Concurrent

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Employee Dependants"
    ''' <summary>
    ''' Matches rows by dependant number: stored numbers absent from the list are deleted, list
    ''' numbers with no stored match become new dependants, and matching numbers are overwritten
    ''' field by field.
    ''' </summary>
    Public Sub UpdateEmployeeDependantsMainDetails(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, EmployeeDependantsMainDetailsView As List(Of RaldanoEntities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails), LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements Interfaces.HR.IHR.UpdateEmployeeDependantsMainDetails
        ' This is a deferred query, so each enumeration and each Any call below runs it again
        ' against the data context rather than reading the Employee collection being edited.
        Dim EmployeeDependants = GetEmployeeDependants(ClusterCode, PropertyCode, EmployeeNumber)
        Dim Employee As RaldanoEntities.Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

        ' New numbers continue from the highest number in the incoming list, not from the stored
        ' rows. For example, list numbers 1, 4 and 0 give a start of 4, so the first new row gets
        ' 5 and a second gets 6. An empty list starts from 0.
        Dim DependantMaxNumber = If(EmployeeDependantsMainDetailsView.Select(Function(T) T.DependatNumber).Count = 0, 0, EmployeeDependantsMainDetailsView.Select(Function(T) T.DependatNumber).Max())

        ' 1.) Delete the absent Employee's Dependants.

        ValidateUpdateEmployeeDependant(ClusterCode, PropertyCode, EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
        ' The employee-level checks above run before any row is touched, so a blocked employee
        ' fails before deletions begin.
        For Each EmployeeDependant As RaldanoEntities.EmployeeDependant In EmployeeDependants

            ' A stored dependant survives only if some list row carries its exact number.
            If (Not EmployeeDependantsMainDetailsView.Any(Function(T) T.DependatNumber = EmployeeDependant.DependantNumber)) Then

                ' Clear Dependent data descendants before removing it from the parent's descendants
                Dim DependantToRemove As RaldanoEntities.EmployeeDependant = Employee.EmployeeDependants.Where(Function(D) D.DependantNumber = EmployeeDependant.DependantNumber).SingleOrDefault()

                ' The dependant is taken from Employee.EmployeeDependants rather than the query
                ' result, so the same tracked instance that gets removed is the one cleared here.
                DependantToRemove.EmployeeDependantOfficialDocuments.Clear()


                ' Rejects deletion when HR is blocked, the employee is blocked for the current pay
                ' month, or the dependant is referenced by a movement's ticket entitlements.
                ValidateDeleteEmployeeDependant(DependantToRemove, LoginEmployeePropertyCode, LoginEmployeeNumber)

                Employee.EmployeeDependants.Remove(DependantToRemove)
            End If
        Next
        ' 2.) Update the existing Employee's Dependants and add the new Employee's Dependants.
        For Each EmployeeDependantDetail As RaldanoEntities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails In EmployeeDependantsMainDetailsView
            ' A list row counts as new when its number matches no stored dependant. Its own number
            ' is then discarded in favour of the next value from DependantMaxNumber.
            If (Not EmployeeDependants.Any(Function(x) x.DependantNumber = EmployeeDependantDetail.DependatNumber)) Then
                ' Keys come from the method parameters, not from the list row.
                Dim EmployeeDependant As New RaldanoEntities.EmployeeDependant
                DependantMaxNumber = DependantMaxNumber + 1
                EmployeeDependant.ClusterCode = ClusterCode
                EmployeeDependant.PropertyCode = PropertyCode
                EmployeeDependant.EmployeeNumber = EmployeeNumber
                EmployeeDependant.DependantTypeCode = EmployeeDependantDetail.DependantTypeCode
                EmployeeDependant.DependantNumber = DependantMaxNumber
                EmployeeDependant.DependantName = EmployeeDependantDetail.DependantName
                EmployeeDependant.DependantNameAlternate = EmployeeDependantDetail.DependantNameAlternate
                EmployeeDependant.BirthDate = EmployeeDependantDetail.BirthDate
                EmployeeDependant.BirthPlace = EmployeeDependantDetail.BirthPlace
                EmployeeDependant.InformDate = EmployeeDependantDetail.InformDate
                EmployeeDependant.MonthsPerTicketEntitlement = EmployeeDependantDetail.MonthsPerTicketEntitlement
                EmployeeDependant.NationalNumber = EmployeeDependantDetail.NationalNumber
                EmployeeDependant.SchoolTypeCode = EmployeeDependantDetail.SchoolTypeCode
                ' The income-tax exemption is set only for new rows. Type W is always exempt, S or
                ' D depends on gender, and any other type is not exempt. Existing rows keep their
                ' flag even if their type code changes.
                If EmployeeDependantDetail.DependantTypeCode = "W" Then
                    EmployeeDependant.EligibleForIncometaxExemption = True
                ElseIf (EmployeeDependantDetail.DependantTypeCode = "S" Or EmployeeDependantDetail.DependantTypeCode = "D") Then
                    ' Looks up the employee named by the list row's own cluster, property and
                    ' employee number, not the method parameters.
                    Dim DependantEmployee As RaldanoEntities.Employee = GetEmployee(EmployeeDependantDetail.ClusterCode, EmployeeDependantDetail.PropertyCode, EmployeeDependantDetail.EmployeeNumber)
                    Dim IsAEmployeeMale As Boolean = DependantEmployee.GenderCode = "M"
                    ' When the looked-up employee's gender code is not M, the flag is left
                    ' unassigned and keeps the entity's default value.
                    If IsAEmployeeMale Then
                        EmployeeDependant.EligibleForIncometaxExemption = True
                    End If
                Else
                    EmployeeDependant.EligibleForIncometaxExemption = False
                End If

                ' Validated before Add, so the collection does not yet hold this row. Because its
                ' number is above every list number, any equal trimmed name in the collection is
                ' reported as a duplicate.
                ValidateInsertEmployeeDependant(EmployeeDependant, LoginEmployeePropertyCode, LoginEmployeeNumber, Employee.EmployeeDependants)
                Employee.EmployeeDependants.Add(EmployeeDependant)
            Else
                ' Only descriptive fields are overwritten. Keys, the dependant number and the
                ' exemption flag stay as stored.
                Dim EmployeeDependantExist As RaldanoEntities.EmployeeDependant = Employee.EmployeeDependants.Where(Function(D) D.DependantNumber = EmployeeDependantDetail.DependatNumber).SingleOrDefault()
                EmployeeDependantExist.DependantTypeCode = EmployeeDependantDetail.DependantTypeCode
                EmployeeDependantExist.DependantName = EmployeeDependantDetail.DependantName
                EmployeeDependantExist.DependantNameAlternate = EmployeeDependantDetail.DependantNameAlternate
                EmployeeDependantExist.BirthDate = EmployeeDependantDetail.BirthDate
                EmployeeDependantExist.BirthPlace = EmployeeDependantDetail.BirthPlace
                EmployeeDependantExist.InformDate = EmployeeDependantDetail.InformDate
                EmployeeDependantExist.MonthsPerTicketEntitlement = EmployeeDependantDetail.MonthsPerTicketEntitlement
                EmployeeDependantExist.NationalNumber = EmployeeDependantDetail.NationalNumber
                EmployeeDependantExist.SchoolTypeCode = EmployeeDependantDetail.SchoolTypeCode
                ' Runs after the fields are assigned, so required-field and duplicate-name checks
                ' see the edited values.
                ValidateUpdateEmployeeDependant(EmployeeDependantExist, LoginEmployeePropertyCode, LoginEmployeeNumber, Employee.EmployeeDependants)
            End If
        Next
        ' One save commits all removals, inserts and updates together. An exception earlier in the
        ' method leaves this line unreached.
        SaveChanges(True)
    End Sub

    ''' <summary>
    ''' Returns an unexecuted query over every dependant of one employee, filtered on all three key
    ''' parts.
    ''' </summary>
    Private Function GetEmployeeDependants(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of RaldanoEntities.EmployeeDependant)
        Dim EmployeeDependantPrst As New DBContext.EmployeeDependantPrst(DataContext)
        Return EmployeeDependantPrst.
               GetAll().
               Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.EmployeeNumber = EmployeeNumber)
    End Function

    ''' <summary>
    ''' Both collection-based overloads apply the same required-field and duplicate-name rules, so
    ''' insert and update validation are currently identical.
    ''' </summary>
    Private Sub ValidateInsertEmployeeDependant(ByVal EmployeeDependant As RaldanoEntities.EmployeeDependant, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, ByVal Dependants As ICollection(Of RaldanoEntities.EmployeeDependant))
        ValidateEmployeeDependant(EmployeeDependant, Dependants)
    End Sub
    Private Sub ValidateUpdateEmployeeDependant(ByVal EmployeeDependant As RaldanoEntities.EmployeeDependant, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, ByVal Dependants As ICollection(Of RaldanoEntities.EmployeeDependant))
        ValidateEmployeeDependant(EmployeeDependant, Dependants)
    End Sub
    ''' <summary>
    ''' Employee-level checks for the whole edit, run once before any dependant is examined.
    ''' </summary>
    Private Sub ValidateUpdateEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)
        EmployeeProfileCommonValidation(ClusterCode, PropertyCode, EmployeeNumber)
        ValidateEmployeeProfileDetailsAffectPayroll(ClusterCode, PropertyCode, EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
    End Sub

    ''' <summary>
    ''' The HR transaction check always runs. The closed-month rule applies only when the cluster
    ''' uses recruitment.
    ''' </summary>
    Private Sub ValidateEmployeeProfileDetailsAffectPayroll(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)
        ValidateEmployeeHRTransaction(ClusterCode, PropertyCode, EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)

        If (IsRucruitmentUsed(ClusterCode)) Then
            Dim Employee As RaldanoEntities.Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' Throws only when the state code is C and the employee has no closed monthly payroll.
            ' For example, state C with no closed month throws, state C with a closed month
            ' passes, and any other state passes.
            If Not (Employee.EmployeeStateCode <> "C" OrElse EmployeeHasClosedMonthlyPayroll(Employee)) Then
                Throw New Raldano.Daltedex.Entities.Extensions.CurrentEmployeeDoesntHasClosedMonthException()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and the first failure throws, so a missing name is reported
    ''' before a missing type code or birth date.
    ''' </summary>
    Private Sub ValidateEmployeeDependant(ByVal EmployeeDependant As RaldanoEntities.EmployeeDependant, ByVal Dependants As ICollection(Of RaldanoEntities.EmployeeDependant))

        If (String.IsNullOrWhiteSpace(EmployeeDependant.ClusterCode)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.ClusterCode))
        End If
        If (String.IsNullOrWhiteSpace(EmployeeDependant.PropertyCode)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.PropertyCode))
        End If
        If (String.IsNullOrWhiteSpace(EmployeeDependant.EmployeeNumber)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.EmployeeNumber))
        End If
        ' For an Integer, Nothing means 0, so a dependant numbered 0 is rejected as missing.
        If (EmployeeDependant.DependantNumber = Nothing) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, Integer)(Function(T As RaldanoEntities.EmployeeDependant) T.DependantNumber))
        End If
        ' Only null or empty fails here. A whitespace-only name passes this check and is then
        ' compared in trimmed form by the duplicate check.
        If (String.IsNullOrEmpty(EmployeeDependant.DependantName)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.DependantName))
        End If
        ' Names are trimmed on both sides, so "Ann " and "Ann" count as duplicates. A match with
        ' another dependant of the collection throws; the dependant's own row is not a duplicate.
        If (Dependants.Where(Function(x) x.DependantName.Trim() = EmployeeDependant.DependantName.Trim() AndAlso x.DependantNumber <> EmployeeDependant.DependantNumber).Count() > 0) Then
            Throw New Raldano.Daltedex.Entities.Extensions.DuplicateNameException()
        End If
        If (String.IsNullOrEmpty(EmployeeDependant.DependantTypeCode)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.DependantTypeCode))
        End If
        ' For a DateTime, Nothing is DateTime.MinValue, which is treated as a missing birth date.
        If (EmployeeDependant.BirthDate = Nothing) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, DateTime)(Function(T As RaldanoEntities.EmployeeDependant) T.BirthDate))
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: HR block, then employee block for the current pay month, then usage by
    ''' movements. The first failure throws.
    ''' </summary>
    Private Sub ValidateDeleteEmployeeDependant(EmployeeDependant As RaldanoEntities.EmployeeDependant, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)
        Dim CurrentPayrollMonth As RaldanoEntities.PayrollMonth = GetCurrentPayrollMonth(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode)
        Dim [Property] As RaldanoEntities.Property = GetST().GetProperty(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode)
        Dim EmployeeFlags As RaldanoEntities.Extensions.SystemViews.Rights.UserFlags = GetST().GetEmployeeFlags(EmployeeDependant.ClusterCode, LoginEmployeePropertyCode, LoginEmployeeNumber, EmployeeDependant.PropertyCode)
        ' The Human Resource is Blocked in close Month
        If ([Property].HRBlocked And Not EmployeeFlags.CanBlockHumanResources) Then
            Throw New Raldano.Daltedex.Entities.Extensions.HumanResourcesIsBlockedException()
        End If

        ' The block is checked against the pay month of the property's current payroll month.
        If (IsEmployeeBlocked(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode, EmployeeDependant.EmployeeNumber, CurrentPayrollMonth.PayMonth)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.EmployeeIsBlockedException()
        End If

        Dim Usage As New List(Of String)
        Dim DependantTypeName = New Raldano.Daltedex.Entities.Extensions.AnonymousTypes.EntityType(GetType(RaldanoEntities.EmployeeDependant).Name).EntityName
        ' Collects the movement type name of every detail of every movement linked through this
        ' dependant's ticket entitlements. A single name is enough to stop the deletion.
        Usage = EmployeeDependant.EmployeeMovementDependantTicketEntitlements.SelectMany(Function(x) x.EmployeeMovement.EmployeeMovementDetails.Select(Function(Detail) Detail.MovementType.MovementTypeName)).ToList()
        If Usage.Count > 0 Then
            ' The usage list is passed along so the exception can name the movement types that
            ' reference the dependant.
            Throw New Raldano.Daltedex.Entities.Extensions.EntityInUseException(DependantTypeName, EmployeeDependant.DependantName, New Raldano.Daltedex.Entities.Extensions.AnonymousTypes.EntityType(GetType(RaldanoEntities.EmployeeDependant).Name).EntityName, Usage)
        End If

    End Sub

    ''' <summary>
    ''' User-ID variant of the dependant checks. It optionally runs the HR transaction check first,
    ''' then applies the same field rules in the same order as the collection-based overload.
    ''' </summary>
    Private Sub ValidateEmployeeDependant(ByVal EmployeeDependant As RaldanoEntities.EmployeeDependant, ByVal ApplyUserValidation As Boolean, ByVal UserID As Integer)
        If ApplyUserValidation Then
            ValidateEmployeeHRTransaction(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode, EmployeeDependant.EmployeeNumber, UserID)
        End If

        If (String.IsNullOrWhiteSpace(EmployeeDependant.ClusterCode)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.ClusterCode))
        End If
        If (String.IsNullOrWhiteSpace(EmployeeDependant.PropertyCode)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.PropertyCode))
        End If
        If (String.IsNullOrWhiteSpace(EmployeeDependant.EmployeeNumber)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.EmployeeNumber))
        End If
        If (EmployeeDependant.DependantNumber = Nothing) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, Integer)(Function(T As RaldanoEntities.EmployeeDependant) T.DependantNumber))
        End If
        If (String.IsNullOrEmpty(EmployeeDependant.DependantName)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.DependantName))
        End If
        ' Unlike the collection-based overload, duplicates are looked up in the stored rows
        ' through the query. Unsaved edits in the same context therefore do not take part in this
        ' comparison.
        Dim Dependants As IQueryable(Of RaldanoEntities.EmployeeDependant) = GetEmployeeDependants(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode, EmployeeDependant.EmployeeNumber)
        ' Count runs against the query, and the dependant's own stored row is excluded by number,
        ' so renaming a row to its current name passes.
        If (Dependants.Count(Function(x) x.DependantName.Trim() = EmployeeDependant.DependantName.Trim() AndAlso EmployeeDependant.DependantNumber <> x.DependantNumber) > 0) Then
            Throw New Raldano.Daltedex.Entities.Extensions.DuplicateNameException()
        End If
        If (String.IsNullOrEmpty(EmployeeDependant.DependantTypeCode)) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, String)(Function(T As RaldanoEntities.EmployeeDependant) T.DependantTypeCode))
        End If
        If (EmployeeDependant.BirthDate = Nothing) Then
            Throw New Raldano.Daltedex.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of RaldanoEntities.EmployeeDependant, DateTime)(Function(T As RaldanoEntities.EmployeeDependant) T.BirthDate))
        End If
    End Sub

    ''' <summary>
    ''' Leaves the caller to decide whether the HR transaction check for the user runs.
    ''' </summary>
    Private Sub ValidateUpdateEmployeeDependant(ByVal EmployeeDependant As RaldanoEntities.EmployeeDependant, ByVal ApplyUserValidation As Boolean, ByVal UserID As Integer)
        ValidateEmployeeDependant(EmployeeDependant, ApplyUserValidation, UserID)
    End Sub

    ''' <summary>
    ''' Inserts always apply the HR transaction check for the given user before the field checks.
    ''' </summary>
    Private Sub ValidateInsertEmployeeDependant(ByVal EmployeeDependant As RaldanoEntities.EmployeeDependant, ByVal UserID As Integer)
        ValidateEmployeeDependant(EmployeeDependant, True, UserID)
    End Sub

#End Region

End Class
End Namespace
