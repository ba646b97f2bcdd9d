' Turns per-session selection rows into plain lists of keys for reports. Each function wraps the
' data context in the persistence object for one table, keeps the rows whose cluster and session
' match the arguments, and projects one key column. The result is enumerated with ToList before it
' is returned, so callers get a filled list. No match yields an empty list, and duplicate rows
' give duplicate entries because nothing removes them.
Imports System.Linq.Expressions
Imports EntityFramework.Extensions
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.Reports
Partial Public Module Helper

#Region "Arrays"
    Public Function GetDegreesArray(ByRef DataContext As DaltedexEntities, ClusterCode As String, SessionID As String) As List(Of String)
        ' Degree rows are matched on cluster and session only.
        Return (New DegreesArrayPrst(DataContext).GetAll.Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.SessionID = SessionID).Select(Function(E) E.DegreeCode)).ToList
    End Function

    Public Function GetAdminUnitsArray(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of Integer)
        ' Rows must match cluster, property and session together, and unit IDs come back as
        ' integers, unlike the string codes of most other lists.
        Return (New AdminUnitsArrayPrst(DataContext).GetAll.Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID).Select(Function(E) E.UnitID)).ToList
    End Function

    Public Function GetDependantTypesArray(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        ' Rows are narrowed by cluster and session only.
        Return (New DependantTypeArrayPrst(DataContext).GetAll.Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.SessionID = SessionID).Select(Function(E) E.DependantTypeCode)).ToList
    End Function

    Public Function GetBankBranchesArray(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        ' Branch codes must match cluster, property and session together.
        Return (New BankBranchesArrayPrst(DataContext).GetAll.Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID).Select(Function(E) E.BankBranchCode)).ToList
    End Function

    Public Function GetTKErrorArray(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of Short)
        ' Rows are narrowed by cluster and session, and the error codes are returned as Short
        ' values.
        Return (New TKErrorsArrayPrst(DataContext).GetAll.Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.SessionID = SessionID).Select(Function(E) E.TKErrorCode)).ToList
    End Function

#End Region

End Module
End Namespace
