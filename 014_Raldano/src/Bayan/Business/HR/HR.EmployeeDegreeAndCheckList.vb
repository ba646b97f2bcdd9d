' Manages an employee's degree records and checklist items, each keyed by cluster code, property
' code and employee number. Degree inserts are validated, then handed to a persistence object
' bound to the shared DataContext. Checklist reads project stored items into view rows, taking
' names from the linked checklist definition. Checklist updates copy each view row's Checked flag
' onto the matching stored item and defer saving to a single SaveChanges call.
' GetEmployeeCheckList is the common filtered query reused by the checklist lookups and the
' duplicate check.
Imports Raldano.Core
Imports Raldano.Core.Extensions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Persistence
Imports System.Linq.Expressions
Imports System.Data.SqlClient

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.HR.IHR

#Region "Employee Degree"
        ''' <summary>
        ''' Validation runs first, so an invalid degree throws before anything reaches persistence;
        ''' Commit is passed straight to the persistence Insert.
        ''' </summary>
        Public Sub InsertEmployeeDegree(ByRef EmployeeDegree As EmployeeDegree, Commit As Boolean) Implements Interfaces.HR.IHR.InsertEmployeeDegree
            Dim _Prist As New Persistence.DBContext.EmployeeDegreePrst(DataContext)
            ValidateEmployeeDegree(EmployeeDegree, Constants.TransTypeEnum.Insert)
            _Prist.Insert(EmployeeDegree, Commit)
        End Sub

        Private Sub ValidateEmployeeDegree(EmployeeDegree As EmployeeDegree, TransType As Constants.TransTypeEnum)
            Dim _Prist As New Persistence.DBContext.EmployeeDegreePrst(DataContext)
            ' The query is deferred and is only evaluated by the Count below, which runs just for
            ' inserts.
            Dim _Q = _Prist.GetAll.Where(Function(D) D.ClusterCode = EmployeeDegree.ClusterCode AndAlso D.PropertyCode = EmployeeDegree.PropertyCode AndAlso D.EmployeeNumber = EmployeeDegree.EmployeeNumber)
            Select Case TransType
                Case Constants.TransTypeEnum.Insert
                    ' On insert, an employee may hold only one degree per DegreeYear. For example,
                    ' an existing 2015 row blocks another 2015 entry even when its DegreeCode
                    ' differs.
                    If _Q.Count(Function(x) x.DegreeYear = EmployeeDegree.DegreeYear) > 0 Then
                        Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeDegree, Integer)(Function(T) T.DegreeYear))
                    End If
            End Select
            ' These required-field checks apply to every TransType, and a whitespace-only code
            ' counts as missing.
            If String.IsNullOrWhiteSpace(EmployeeDegree.DegreeCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, String)(Function(T) T.DegreeCode))
            End If
            If String.IsNullOrWhiteSpace(EmployeeDegree.CountryCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, String)(Function(T) T.CountryCode))
            End If
        End Sub
#End Region

#Region "Employee Checklist"
        Public Function GetEmployeeCheckListView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.EmployeeProfile.CheckList) Implements Interfaces.HR.IHR.GetEmployeeCheckListView
            Dim _Q = GetEmployeeCheckList(ClusterCode, PropertyCode, EmployeeNumber)
            Dim _Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)


            ' Cluster, property and employee number are copied from the arguments rather than the
            ' row; they are equal because the query filtered on them. The names come through the
            ' EmploymentCheckList navigation property.
            Return _Q.Select(Function(CheckList) _
                                 New Views.HR.EmployeeProfile.CheckList With {.ClusterCode = ClusterCode,
                                                                              .PropertyCode = PropertyCode,
                                                                              .EmployeeNumber = EmployeeNumber,
                                                                              .CLCode = CheckList.CLCode,
                                                                              .CLName = CheckList.EmploymentCheckList.CLName,
                                                                              .CLNameAlternate = CheckList.EmploymentCheckList.CLNameAlternate,
                                                                              .Checked = CheckList.Checked}).ToList
        End Function

        ''' <summary>
        ''' Each view row is looked up by its own key fields. A row with no stored item is skipped,
        ''' not inserted.
        ''' </summary>
        Public Sub UpdateEmployeeCheckList(EmployeeCheckListView As List(Of Views.HR.EmployeeProfile.CheckList)) Implements Interfaces.HR.IHR.UpdateEmployeeCheckList
            For Each _Item In EmployeeCheckListView
                Dim _Checklist = GetEmployeeCheckListItem(_Item.ClusterCode, _Item.PropertyCode, _Item.EmployeeNumber, _Item.CLCode)
                If Not _Checklist Is Nothing Then
                    _Checklist.Checked = _Item.Checked
                    ' Commit is False so the changes collect in the context until SaveChanges
                    ' below. If validation throws partway, SaveChanges is never reached in this
                    ' call.
                    UpdateEmployeeCheckListItem(_Checklist, False)
                End If
            Next
            DataContext.SaveChanges()
        End Sub

        Private Function GetEmployeeCheckList(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeCheckList)
            Dim _Prist As New Persistence.DBContext.EmployeeCheckListPrst(DataContext)
            ' Stays an IQueryable so callers can add conditions such as the CLCode filter before
            ' it runs.
            Return _Prist.GetAll.Where(Function(CheckList) CheckList.ClusterCode = ClusterCode AndAlso CheckList.PropertyCode = PropertyCode AndAlso CheckList.EmployeeNumber = EmployeeNumber)
        End Function

        Private Function GetEmployeeCheckListItem(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, CLCode As String) As EmployeeCheckList
            Dim _Q = GetEmployeeCheckList(ClusterCode, PropertyCode, EmployeeNumber)
            ' SingleOrDefault returns Nothing when no item has this CLCode and throws when more
            ' than one does.
            Return _Q.Where(Function(CheckList) CheckList.CLCode = CLCode).SingleOrDefault
        End Function

        Private Sub InsertEmployeeCheckListItem(EmployeeCheckList As EmployeeCheckList, Commit As Boolean)
            ValidateInsertEmployeeCheckListItem(EmployeeCheckList)
            Dim _Prist As New Persistence.DBContext.EmployeeCheckListPrst(DataContext)
            _Prist.Insert(EmployeeCheckList, Commit)
        End Sub

        Private Sub UpdateEmployeeCheckListItem(EmployeeCheckList As EmployeeCheckList, Commit As Boolean)
            ValidateUpdateEmployeeCheckListItem(EmployeeCheckList)
            Dim _Prist As New Persistence.DBContext.EmployeeCheckListPrst(DataContext)
            _Prist.Update(EmployeeCheckList, Commit)
        End Sub

        Private Sub ValidateInsertEmployeeCheckListItem(EmployeeCheckList As EmployeeCheckList)
            ' An insert is rejected when the employee already has an item with this CLCode; this
            ' runs before the shared checks.
            If GetEmployeeCheckListItem(EmployeeCheckList.ClusterCode, EmployeeCheckList.PropertyCode, EmployeeCheckList.EmployeeNumber, EmployeeCheckList.CLCode) IsNot Nothing Then
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeCheckList, Integer)(Function(T) T.CLCode))
            End If
            ValidateEmployeeCheckListItem(EmployeeCheckList)
        End Sub

        Private Sub ValidateUpdateEmployeeCheckListItem(EmployeeCheckList As EmployeeCheckList)
            ValidateEmployeeCheckListItem(EmployeeCheckList)
        End Sub

        ''' <summary>
        ''' Insert and update both end here, applying the common employee-profile validation to the
        ''' three key fields.
        ''' </summary>
        Private Sub ValidateEmployeeCheckListItem(EmployeeCheckList As EmployeeCheckList)
            EmployeeProfileCommonValidation(EmployeeCheckList.ClusterCode, EmployeeCheckList.PropertyCode, EmployeeCheckList.EmployeeNumber)
        End Sub
#End Region

    End Class
End Namespace
