' Manages an employee's dependants and education records within the HR business manager. Public
' entry points either map a DependantMainDetails view onto an EmployeeDependant entity or look one
' up by key. They then call private methods that validate before handing the entity to
' EmployeeDependantPrst, which is built on the shared DataContext. The Commit flag is passed
' unchanged to the persistence call in every insert, update and delete. The education method
' projects the employee's degrees into Education view rows.
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports System.Data.Entity
Imports Raldano.Bayan.Persistence
Imports System.Data.Entity.Core.Objects
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Common
Imports Raldano.Bayan.Business.ST
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Employee_Dependants.vb"

#Region "Validations"

    ''' <summary>
    ''' Runs three checks in order, and the first failure throws. Deletion is rejected when the
    ''' property is HR-blocked and the user lacks CanBlockHumanResources. It is also rejected when
    ''' the employee is blocked for the current payroll month's PayMonth, or when any
    ''' ticket-entitlement movement still references the dependant.
    ''' </summary>
    Private Sub ValidateDeleteEmployeeDependant(EmployeeDependant As EmployeeDependant, UserID As Integer)

        ' Check current payroll month

        Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode)

        ' Check property block flag

        Dim [Property] As [Property] = GetST.GetProperty(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode)
        Dim UserFlags As Rights.UserFlags = GetST.GetUserFlags(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode, UserID)

        ' A user whose flags include CanBlockHumanResources passes this check even when the
        ' property is HR-blocked.
        If [Property].HRBlocked And Not UserFlags.CanBlockHumanResources Then
            Throw New HumanResourcesIsBlockedException()
        End If

        ' Check employee block flag

        If IsEmployeeBlocked(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode, EmployeeDependant.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
            Throw New EmployeeIsBlockedException()
        End If

        ' The empty list created here is replaced by the query result below.
        Dim ReferencedMessages As New List(Of String)
        Dim Entity As String

        ' Check All Rrelations				

        Entity = New AnonymousTypes.EntityType(GetType(EmployeeDependant).Name).EntityName

        ' Produces one identical entity-name string per referencing
        ' EmployeeMovementDependantTicketEntitlement, so the count equals the number of
        ' referencing rows. For example, two entitlements give a two-item list and the delete is
        ' refused.
        ReferencedMessages = (From EmployeeDependantTicketEntitlement In EmployeeDependant.EmployeeMovementDependantTicketEntitlements
                              Select New AnonymousTypes.EntityType(GetType(EmployeeMovementDependantTicketEntitlement).Name).EntityName).ToList
        If ReferencedMessages.Count > 0 Then
            ' The exception carries the dependant's entity name, its DependantName, the entity
            ' name again, and the list of referencing entity names.
            Throw New EntityInUseException(Entity, EmployeeDependant.DependantName, New AnonymousTypes.EntityType(GetType(EmployeeDependant).Name).EntityName, ReferencedMessages)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Returns a deferred query filtered on the three key parts. Nothing runs until the caller
    ''' enumerates it, and no match gives an empty sequence rather than Nothing.
    ''' </summary>
    Public Function GetEmployeeDependantsByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeDependant) Implements IHR.GetEmployeeDependantsByEmployeeNumber

        Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(DataContext)
        Dim EmployeeDependants As IQueryable(Of EmployeeDependant)

        EmployeeDependants = EmployeeDependantPrst.GetAll()

        Return From D In EmployeeDependants
               Where D.ClusterCode = ClusterCode _
               And D.PropertyCode = PropertyCode _
               And D.EmployeeNumber = EmployeeNumber

    End Function
    ''' <summary>
    ''' The next number is the highest existing DependantNumber for the same employee plus one, or 1
    ''' when there are none. For example, existing numbers 1, 2 and 5 give 6, so gaps are never
    ''' refilled.
    ''' </summary>
    Public Function GetNewEmployeeDependantNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Integer Implements IHR.GetNewEmployeeDependantNumber

        Dim EmployeeDependantNumbers As IQueryable(Of Integer)
        EmployeeDependantNumbers = GetEmployeeDependants(ClusterCode, PropertyCode, EmployeeNumber).Select(Function(Dependant) Dependant.DependantNumber)

        ' The count check comes first because Max over an empty Integer sequence would fail
        ' instead of returning a value.
        If EmployeeDependantNumbers.Count = 0 Then
            Return 1
        Else : Return EmployeeDependantNumbers.Max + 1
        End If


    End Function
    ''' <summary>
    ''' Builds a new entity from the view, assigns the next dependant number, and sets the
    ''' income-tax exemption flag from the dependant type. It then inserts through the validating
    ''' private method.
    ''' </summary>
    Public Sub InsertEmployeeDependantMainDetails(EmployeeDependantMainDetailsView As [DependantMainDetails], UserID As Integer, Commit As Boolean) Implements IHR.InsertEmployeeDependantMainDetails

        'Map EmployeeDependantMainDtails View to EmployeeDependant
        Dim EmployeeDependant As New EmployeeDependant

        EmployeeDependant.ClusterCode = EmployeeDependantMainDetailsView.ClusterCode
        EmployeeDependant.PropertyCode = EmployeeDependantMainDetailsView.PropertyCode
        EmployeeDependant.EmployeeNumber = EmployeeDependantMainDetailsView.EmployeeNumber
        EmployeeDependant.DependantTypeCode = EmployeeDependantMainDetailsView.DependantTypeCode
        EmployeeDependant.DependantNumber = GetNewEmployeeDependantNumber(EmployeeDependantMainDetailsView.ClusterCode, EmployeeDependantMainDetailsView.PropertyCode, EmployeeDependantMainDetailsView.EmployeeNumber)
        EmployeeDependant.DependantName = EmployeeDependantMainDetailsView.DependantName
        EmployeeDependant.DependantNameAlternate = EmployeeDependantMainDetailsView.DependantNameAlternate
        EmployeeDependant.BirthDate = EmployeeDependantMainDetailsView.BirthDate
        EmployeeDependant.BirthPlace = EmployeeDependantMainDetailsView.BirthPlace
        EmployeeDependant.InformDate = EmployeeDependantMainDetailsView.InformDate
        EmployeeDependant.MonthsPerTicketEntitlement = EmployeeDependantMainDetailsView.MonthsPerTicketEntitlement
        EmployeeDependant.NationalNumber = EmployeeDependantMainDetailsView.NationalNumber
        EmployeeDependant.SchoolTypeCode = EmployeeDependantMainDetailsView.SchoolTypeCode

        ' Type "W" is always marked eligible. Types "S" and "D" are marked eligible only when the
        ' employee's GenderCode is "M"; otherwise that branch leaves the property unassigned.
        ' Every other type is set to False explicitly. For example, type "D" for an employee with
        ' GenderCode "F" reaches no assignment here.
        If EmployeeDependantMainDetailsView.DependantTypeCode = "W" Then
            EmployeeDependant.EligibleForIncometaxExemption = True
        ElseIf EmployeeDependantMainDetailsView.DependantTypeCode = "S" Or EmployeeDependantMainDetailsView.DependantTypeCode = "D" Then
            ' Loads the employee record only in the "S"/"D" branch, so other types need no
            ' employee lookup.
            If GetEmployee(EmployeeDependantMainDetailsView.ClusterCode, EmployeeDependantMainDetailsView.PropertyCode, EmployeeDependantMainDetailsView.EmployeeNumber).GenderCode = "M" Then
                EmployeeDependant.EligibleForIncometaxExemption = True
            End If
        Else
            EmployeeDependant.EligibleForIncometaxExemption = False
        End If

        InsertEmployeeDependant(EmployeeDependant, UserID, Commit)

    End Sub
    ''' <summary>
    ''' Loads the stored dependant by its four-part key, including DependatNumber from the view, and
    ''' overwrites only the descriptive fields. Key fields are not changed.
    ''' EligibleForIncometaxExemption is not recomputed even if DependantTypeCode changes.
    ''' </summary>
    Public Sub UpdateEmployeeDependantMainDetails(EmployeeDependantMainDetailsView As [DependantMainDetails], UserID As Integer, Commit As Boolean) Implements IHR.UpdateEmployeeDependantMainDetails

        Dim EmployeeDependant As EmployeeDependant = GetEmployeeDependant(EmployeeDependantMainDetailsView.ClusterCode, _
                                                                          EmployeeDependantMainDetailsView.PropertyCode, _
                                                                          EmployeeDependantMainDetailsView.EmployeeNumber, _
                                                                          EmployeeDependantMainDetailsView.DependatNumber)


        'Map EmployeeDependantMainDtails View to EmployeeDependant

        EmployeeDependant.DependantTypeCode = EmployeeDependantMainDetailsView.DependantTypeCode
        EmployeeDependant.DependantName = EmployeeDependantMainDetailsView.DependantName
        EmployeeDependant.DependantNameAlternate = EmployeeDependantMainDetailsView.DependantNameAlternate
        EmployeeDependant.BirthDate = EmployeeDependantMainDetailsView.BirthDate
        EmployeeDependant.BirthPlace = EmployeeDependantMainDetailsView.BirthPlace
        EmployeeDependant.InformDate = EmployeeDependantMainDetailsView.InformDate
        EmployeeDependant.MonthsPerTicketEntitlement = EmployeeDependantMainDetailsView.MonthsPerTicketEntitlement
        EmployeeDependant.NationalNumber = EmployeeDependantMainDetailsView.NationalNumber
        EmployeeDependant.SchoolTypeCode = EmployeeDependantMainDetailsView.SchoolTypeCode

        UpdateEmployeeDependant(EmployeeDependant, UserID, Commit)

    End Sub
    ''' <summary>
    ''' Resolves the key to an entity first, so a missing dependant raises EntityNotExistException
    ''' before any validation runs. The private overload then validates and deletes.
    ''' </summary>
    Public Sub DeleteEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, UserID As Integer, Commit As Boolean) Implements IHR.DeleteEmployeeDependant

        Dim EmployeeDependant As EmployeeDependant = GetEmployeeDependant(ClusterCode, PropertyCode, EmployeeNumber, DependantNumber)

        If EmployeeDependant IsNot Nothing Then
            DeleteEmployeeDependant(EmployeeDependant, UserID, Commit)
        Else
            Throw (New EntityNotExistException)
        End If

    End Sub

#Region "private Methods"

    ''' <summary>
    ''' Validation runs before persistence, so a rejected dependant never reaches Insert.
    ''' </summary>
    Private Sub InsertEmployeeDependant(EmployeeDependant As EmployeeDependant, UserID As Integer, Commit As Boolean)

        ValidateInsertEmployeeDependant(EmployeeDependant, UserID)

        Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(DataContext)
        EmployeeDependantPrst.Insert(EmployeeDependant, Commit)

    End Sub

    ''' <summary>
    ''' Validates with the user's identity before updating. This differs from the public overload
    ''' below, which has no UserID parameter.
    ''' </summary>
    Private Sub UpdateEmployeeDependant(EmployeeDependant As EmployeeDependant, UserID As Integer, Commit As Boolean)

        ValidateUpdateEmployeeDependant(EmployeeDependant, True, UserID)

        Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(DataContext)
        EmployeeDependantPrst.Update(EmployeeDependant, Commit)

    End Sub
    ''' <summary>
    ''' Validation comes first, so a dependant that is blocked or still referenced is never passed
    ''' to Delete.
    ''' </summary>
    Private Sub DeleteEmployeeDependant(EmployeeDependant As EmployeeDependant, UserID As Integer, Commit As Boolean)

        ValidateDeleteEmployeeDependant(EmployeeDependant, UserID)

        Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(DataContext)
        EmployeeDependantPrst.Delete(EmployeeDependant, Commit)

    End Sub
    ''' <summary>
    ''' Public overload that persists the entity directly, with no validation call and no user
    ''' identity. Unlike the main-details update, it saves whatever state the caller has set on the
    ''' entity.
    ''' </summary>
    Public Sub UpdateEmployeeDependant(EmployeeDependant As EmployeeDependant, Commit As Boolean) Implements IHR.UpdateEmployeeDependant

        Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(DataContext)

        EmployeeDependantPrst.Update(EmployeeDependant, Commit)

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Cluster, property and employee number come from the arguments rather than the degree rows.
    ''' Country name fields are Nothing when a degree has no CountryCode, so such degrees still
    ''' produce rows. Degree name fields are read from the Degree navigation without a similar
    ''' guard.
    ''' </summary>
    Public Function GetEmployeeEducationView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Education) Implements IHR.GetEmployeeEducationView

        Dim EmployeeDegrees As IQueryable(Of EmployeeDegree) = GetEmployeeDegrees(ClusterCode, PropertyCode, EmployeeNumber)

        Dim EmployeeDegreesView As IQueryable(Of Education) =
            EmployeeDegrees.Select(Function(Degree) New Education With {.ClusterCode = ClusterCode, _
                                                                          .PropertyCode = PropertyCode, _
                                                                          .EmployeeNumber = EmployeeNumber, _
                                                                          .CountryCode = Degree.CountryCode, _
                                                                          .CountryName = If(Degree.CountryCode IsNot Nothing, Degree.Country.CountryName, Nothing), _
                                                                          .CountryNameAlternate = If(Degree.CountryCode IsNot Nothing, Degree.Country.CountryNameAlternate, Nothing), _
                                                                          .DegreeCode = Degree.DegreeCode, _
                                                                          .DegreeName = Degree.Degree.DegreeName, _
                                                                          .DegreeNameAlternate = Degree.Degree.DegreeNameAlternate, _
                                                                          .DegreeDocument = Degree.DegreeDocument, _
                                                                          .DegreeDocumentType = Degree.DegreeDocumentType, _
                                                                          .DegreeYear = Degree.DegreeYear, _
                                                                          .Institute = Degree.Institute, _
                                                                          .Specialty = Degree.Specialty
                                                                          })

        ' ToList runs the query here, so the caller receives materialized rows rather than a
        ' deferred query.
        Return EmployeeDegreesView.ToList

    End Function

End Class
End Namespace
