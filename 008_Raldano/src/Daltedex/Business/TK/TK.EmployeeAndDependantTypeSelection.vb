' Keeps a session's selected employee type codes (scoped by cluster and property) and dependant
' type codes (scoped by cluster) in step with a list the caller passes in. Each save reads the
' stored codes, finds the set differences against the requested list, stages inserts for missing
' codes and deletes for extra ones without committing, then commits once through SaveChanges.
' Single-row lookups filter GetAll by every key field and use SingleOrDefault, so no match gives
' Nothing and more than one match throws.
Imports Raldano.Daltedex.Interfaces.TK
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity.Infrastructure
Imports Raldano.Daltedex.Reflection

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK


        ''' <summary>
        ''' A row is identified by cluster, property, employee type code and session together.
        ''' </summary>
        Public Function GetEmployeeTypeArray(ClusterCode As String, PropertyCode As String, EmployeeTypeCode As String, SessionID As String) As Entities.EmployeeTypesArray Implements Interfaces.TK.ITK.GetEmployeeTypeArray
            Return (From i In (New EmployeeTypesArrayPrst(DataContext)).GetAll _
                   Where i.ClusterCode = ClusterCode _
                   AndAlso i.PropertyCode = PropertyCode _
                   AndAlso i.EmployeeTypeCode = EmployeeTypeCode _
                    AndAlso i.SessionID = SessionID
                   ).SingleOrDefault
        End Function
        Public Sub SaveEmployeeTypesSelection(ClusterCode As String, PropertyCode As String, SessionID As String, SelectedEmployeeTypeArraysTypeCodes As List(Of String)) Implements ITK.SaveEmployeeTypesSelection

            ' The current stored codes are the baseline that the requested list is compared
            ' against.
            Dim selectedlist = GetEmployeeTypeArrays(ClusterCode, PropertyCode, SessionID).Select(Function(i) i.EmployeeTypeCode).ToList
            ' Example: stored {A, B} and requested {B, C} give toadd {C} and todelete {A}, and B
            ' is left untouched. Except also drops duplicate codes from the result.
            Dim toadd = SelectedEmployeeTypeArraysTypeCodes.Except(selectedlist)
            Dim todelete = selectedlist.Except(SelectedEmployeeTypeArraysTypeCodes)


            ' Each insert is staged with Commit left False, so nothing reaches the store until
            ' SaveChanges runs.
            For i = 0 To toadd.Count - 1
                Dim NEW2 As New Entities.EmployeeTypesArray
                NEW2.ClusterCode = ClusterCode
                NEW2.PropertyCode = PropertyCode
                NEW2.EmployeeTypeCode = toadd(i)
                NEW2.SessionID = SessionID
                InsertEmployeesTypeArray(NEW2)
            Next

            For i = 0 To todelete.Count - 1
                Dim toremovecode = todelete(i)
                ' The stored row is fetched by its full key before the delete.
                Dim ToRemove = GetEmployeeTypeArray(ClusterCode, PropertyCode, toremovecode, SessionID)
                DeleteEmployeesTypeArray(ToRemove)
            Next


            ' One commit covers all staged inserts and deletes.
            SaveChanges()
        End Sub
        ''' <summary>
        ''' Commit defaults to False so that batch callers can leave writing to a later SaveChanges.
        ''' </summary>
        Public Sub InsertEmployeesTypeArray(EmployeeTypeArrays As Entities.EmployeeTypesArray, Optional Commit As Boolean = False) Implements Interfaces.TK.ITK.InsertEmployeesTypeArray
            Dim prst As New EmployeeTypesArrayPrst(DataContext)
            prst.Insert(EmployeeTypeArrays, Commit)
        End Sub
        ''' <summary>
        ''' Only the argument's key fields are used. The row actually deleted is the one found by
        ''' those keys, so a separate object carrying the same keys is enough.
        ''' </summary>
        Public Sub DeleteEmployeesTypeArray(EmployeeTypeArrays As Entities.EmployeeTypesArray, Optional Commit As Boolean = False) Implements Interfaces.TK.ITK.DeleteEmployeesTypeArray
            Dim prst As New EmployeeTypesArrayPrst(DataContext)
            Dim EmployeeTypeArraysToDelete = (From i In prst.GetAll _
                   Where i.ClusterCode = EmployeeTypeArrays.ClusterCode _
                   AndAlso i.PropertyCode = EmployeeTypeArrays.PropertyCode _
                    AndAlso i.EmployeeTypeCode = EmployeeTypeArrays.EmployeeTypeCode _
               AndAlso i.SessionID = EmployeeTypeArrays.SessionID
                   ).SingleOrDefault

            prst.Delete(EmployeeTypeArraysToDelete, Commit)
        End Sub
        ''' <summary>
        ''' The query runs only when enumerated. It filters by cluster and session only, with no
        ''' property code.
        ''' </summary>
        Public Function GetDependantTypesArray(ClusterCode As String, SessionID As String) As IQueryable(Of Entities.DependantTypesArray) Implements Interfaces.TK.ITK.GetDependantTypesArray
            Return From i In (New DependantTypeArrayPrst(DataContext)).GetAll _
                   Where i.SessionID = SessionID _
                   AndAlso i.ClusterCode = ClusterCode
        End Function
        ''' <summary>
        ''' Uses the same compare-and-sync steps as the employee type save, with a single
        ''' persistence object reused for every insert and delete.
        ''' </summary>
        Public Sub SaveDependantTypesSelection(ClusterCode As String, SessionID As String, DependantTypeCodes As List(Of String)) Implements ITK.SaveDependantTypesSelection

            Dim selectedlist = GetDependantTypesArray(ClusterCode, SessionID).Select(Function(i) i.DependantTypeCode).ToList
            Dim toadd = DependantTypeCodes.Except(selectedlist)
            Dim todelete = selectedlist.Except(DependantTypeCodes)

            Dim prst = New DependantTypeArrayPrst(DataContext)

            For i = 0 To toadd.Count - 1
                Dim NEW2 As New Entities.DependantTypesArray
                NEW2.DependantTypeCode = toadd(i)
                NEW2.SessionID = SessionID
                NEW2.ClusterCode = ClusterCode
                prst.Insert(NEW2, False)
            Next

            For i = 0 To todelete.Count - 1
                Dim toremovecode = todelete(i)
                ' A code never appears in both toadd and todelete, so rows staged for insert above
                ' cannot be matched here.
                Dim ToRemove = (From R In prst.GetAll Where R.SessionID = SessionID AndAlso R.DependantTypeCode = toremovecode AndAlso R.ClusterCode = ClusterCode).SingleOrDefault
                prst.Delete(ToRemove, False)
            Next


            ' One commit covers all staged dependant type changes.
            SaveChanges()
        End Sub

    End Class

End Namespace
