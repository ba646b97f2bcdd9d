' Keeps a per-session selection of employee numbers and employee types as rows keyed by cluster
' code, property code and session ID. The Get methods return filtered queries that have not yet
' run. SaveEmployeesSelection compares the stored rows with an incoming list, calls
' RemoveEmployeeArray or InsertEmployeeArray for each difference, and commits once at the end.
' Every method builds its own persistence object over the same DataContext.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Collections.Generic
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

        ''' <summary>
        ''' The query is deferred, so it runs against the DataContext only when the caller
        ''' enumerates it.
        ''' </summary>
        Public Function GetEmployeesArray(ClusterCode As String, PropertyCode As String, SessionID As String) As IQueryable(Of EmployeesArray) Implements ITK.GetEmployeesArray
            Dim PersistObj = New EmployeesArrayPrst(DataContext)
            Return ((From i In PersistObj.GetAll() Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID)).Select(Function(i) i))
        End Function

        Public Sub SaveEmployeesSelection(ClusterCode As String, PropertyCode As String, SessionID As String, EmployeeNumbers As System.Collections.Generic.List(Of Object)) Implements ITK.SaveEmployeesSelection
            Dim PersistObj = New EmployeesArrayPrst(DataContext)

            ' ToList loads the stored rows once, so both set differences below work from the same
            ' snapshot.
            Dim ExistingList = (From i In PersistObj.GetAll() Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID)).Select(Function(i) i).ToList()

            ' Despite its name, this holds the stored numbers missing from the incoming list,
            ' which are the ones to delete. A Nothing list marks every stored row for removal.
            ' Example: stored {A,B} and incoming {B,C} gives {A}.
            Dim NewNumbersWillAdd As List(Of String) = (From i In ExistingList Where (EmployeeNumbers Is Nothing OrElse Not EmployeeNumbers.Contains(i.EmployeeNumber))).Select(Function(i) i.EmployeeNumber).ToList()

            ' Takes the incoming numbers not yet stored, treating Nothing as empty. Except also
            ' drops duplicates in the incoming list. The same example gives {C}.
            Dim NewArraylist As List(Of Object) = If(EmployeeNumbers, New List(Of Object)()).Except(ExistingList.Select(Function(x) x.EmployeeNumber)).Select(Function(i) i).ToList()

            For Each n In NewNumbersWillAdd
                RemoveEmployeeArray(ClusterCode, PropertyCode, SessionID, n)
            Next

            For Each n In NewArraylist
                InsertEmployeeArray(ClusterCode, PropertyCode, SessionID, CStr(n))
            Next

            ' This is the method's single commit, made after all removals and insertions.
            PersistObj.Commit()

        End Sub

        Public Sub InsertEmployeeArray(ClusterCode As String, PropertyCode As String, SessionID As String, EmployeeNumber As String) Implements ITK.InsertEmployeeArray
            Dim PersistObj = New EmployeesArrayPrst(DataContext)

            Dim obj = New EmployeesArray With
                 {
                     .EmployeeNumber = EmployeeNumber,
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .SessionID = SessionID
            }

            PersistObj.Insert(obj, False)
        End Sub

        Public Sub RemoveEmployeeArray(ClusterCode As String, PropertyCode As String, SessionID As String, EmployeeNumber As String) Implements ITK.RemoveEmployeeArray
            Dim PersistObj = New EmployeesArrayPrst(DataContext)

            Dim objLis As IQueryable(Of EmployeesArray) = PersistObj.GetAll()

            ' SingleOrDefault throws if more than one row matches all four keys, and gives Nothing
            ' if none matches.
            Dim obj As EmployeesArray = (From i In objLis Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID AndAlso i.EmployeeNumber = EmployeeNumber)).Select(Function(i) i).SingleOrDefault

            PersistObj.Delete(obj, False)
        End Sub

        Public Function GetEmployeeTypeArrays(ClusterCode As String, PropertyCode As String, SessionID As String) As IQueryable(Of EmployeeTypesArray) Implements ITK.GetEmployeeTypeArrays
            Dim PersistObj = New EmployeeTypesArrayPrst(DataContext)

            ' Left unexecuted, so callers can add filters or paging before it runs.
            Dim query As IQueryable(Of EmployeeTypesArray) = (From i In PersistObj.GetAll() Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID))

            Return query
        End Function
    End Class
End Namespace
