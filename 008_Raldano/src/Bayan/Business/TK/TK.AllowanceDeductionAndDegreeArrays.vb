Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Common.ENUMS
Imports Raldano.Bayan.Common
Imports System.Data.Entity
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Namespace Bayan.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

#Region "Array Selection"
    ''' <summary>
    ''' Makes the session's stored allowance codes match AllowancesCodes by set difference: codes
    ''' only in the new list are inserted and codes only in storage are deleted. For example, stored
    ''' {A, B} and requested {B, C} inserts C and deletes A. Except also drops duplicates, so a code
    ''' repeated in AllowancesCodes is inserted once.
    ''' </summary>
    Public Sub SaveAllowancesSelection(ClusterCode As String, PropertyCode As String, SessionID As String, AllowancesCodes As System.Collections.Generic.List(Of String)) Implements ITK.SaveAllowancesSelection
        ' ToList runs the stored-code query once, before any insert or delete is made.
        Dim ExistAllowances = (
                               From i In GetAllowancesArrays(ClusterCode, PropertyCode, SessionID)
                               Select i.AllowanceCode
                               ).ToList

        Dim AddedAllowances = AllowancesCodes.Except(ExistAllowances)
        Dim DeletedAllowances = ExistAllowances.Except(AllowancesCodes)
        Dim pst As New AllowancesArrayPrst(DataContext)
        For AllowancesIndex = 0 To AddedAllowances.Count - 1
            Dim AllowancesArray = New AllowancesArray

            AllowancesArray.AllowanceCode = AddedAllowances(AllowancesIndex)
            AllowancesArray.SessionID = SessionID
            AllowancesArray.ClusterCode = ClusterCode
            AllowancesArray.PropertyCode = PropertyCode
            pst.Insert(AllowancesArray, False)
        Next
        For AllowancesIndex = 0 To DeletedAllowances.Count - 1
            Dim DeletedCode = DeletedAllowances(AllowancesIndex)
            ' The row is found by session, code and ClusterCode; SingleOrDefault throws if more
            ' than one row matches.
            Dim AllowancesArray2 = pst.GetAll.Where(Function(R) R.SessionID = SessionID AndAlso R.AllowanceCode = DeletedCode AndAlso R.ClusterCode = ClusterCode).SingleOrDefault
            pst.Delete(AllowancesArray2, False)
        Next

        ' SaveChanges is called once, after all the inserts and deletes.
        SaveChanges()
    End Sub

    ''' <summary>
    ''' Returns a deferred query filtered by cluster, property and session. It runs only when
    ''' enumerated, as the ToList in SaveDeductionsSelection does.
    ''' </summary>
    Public Function GetDeductionArrays(ClusterCode As String, PropertyCode As String, SessionID As String) As System.Linq.IQueryable(Of DeductionsArray) Implements ITK.GetDeductionArrays
        Dim pst As New DeductionsArrayPrst(DataContext)
        Dim nQuery = From i In pst.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID
        Return nQuery
    End Function
    ''' <summary>
    ''' Does the same as SaveAllowancesSelection, for deduction codes. For example, stored {X} and
    ''' requested {X, Y} inserts Y and deletes nothing. An empty DeductionCodes list deletes every
    ''' stored code for the session.
    ''' </summary>
    Public Sub SaveDeductionsSelection(ClusterCode As String, PropertyCode As String, SessionID As String, DeductionCodes As System.Collections.Generic.List(Of String)) Implements ITK.SaveDeductionsSelection
        Dim ExistDeductions = (
                               From i In GetDeductionArrays(ClusterCode, PropertyCode, SessionID)
                               Select i.DeductionCode
                               ).ToList

        Dim AddedDeductions = DeductionCodes.Except(ExistDeductions)
        Dim DeletedDeductions = ExistDeductions.Except(DeductionCodes)
        Dim pst As New DeductionsArrayPrst(DataContext)
        For DeductionsIndex = 0 To AddedDeductions.Count - 1
            Dim DeductionsArray = New DeductionsArray

            DeductionsArray.DeductionCode = AddedDeductions(DeductionsIndex)
            DeductionsArray.SessionID = SessionID
            DeductionsArray.ClusterCode = ClusterCode
            DeductionsArray.PropertyCode = PropertyCode
            pst.Insert(DeductionsArray, False)
        Next
        For DeductionsIndex = 0 To DeletedDeductions.Count - 1
            Dim DeletedCode = DeletedDeductions(DeductionsIndex)
            ' As in the allowance case, SingleOrDefault throws when more than one row matches
            ' session, code and ClusterCode.
            Dim DeductionsArray2 = pst.GetAll.Where(Function(R) R.SessionID = SessionID AndAlso R.DeductionCode = DeletedCode AndAlso R.ClusterCode = ClusterCode).SingleOrDefault
            pst.Delete(DeductionsArray2, False)
        Next

        SaveChanges()
    End Sub
#End Region

#Region "Array degrees"
    ''' <summary>
    ''' Filters by session and cluster only. The query is deferred and runs when the caller
    ''' enumerates it.
    ''' </summary>
    Public Function GetDegreesArray(ClusterCode As String, SessionID As String) As System.Linq.IQueryable(Of DegreesArray) Implements ITK.GetDegreesArray
        Dim pst As New DegreesArrayPrst(DataContext)
        Dim nQuery = From i In pst.GetAll
                     Where i.SessionID = SessionID AndAlso
                           i.ClusterCode = ClusterCode
                     Select i
        Return nQuery
    End Function
#End Region

End Class
End Namespace
