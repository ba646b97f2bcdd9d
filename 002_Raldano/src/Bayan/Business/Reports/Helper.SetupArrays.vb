' Most of these functions build a persistence object on the caller's context, keep the rows whose
' cluster, property and session all match the arguments, and return only their code column as a
' list. The filter is composed first and run by ToList, so nothing is read until then. No ordering
' is applied, so list order is whatever the source yields. When nothing matches, the result is an
' empty list rather than Nothing.
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports
Partial Public Module Helper

    Public Function GetVacationTypesArray(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        Dim prst As New Persistence.DBContext.VacationTypesArrayPrst(DataContext)
        ' Matching needs all three keys equal, so rows from another session of the same cluster
        ' and property are excluded.
        Dim qry = From E In prst.GetAll Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID
        Return (From E In qry Select E.VacationTypeCode).ToList
    End Function

    Public Function GetOccupationsArray(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        Return New List(Of String)
    End Function

    Public Function GetAllowancesArray(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        Dim prst As New Persistence.DBContext.AllowancesArrayPrst(DataContext)
        Dim qry = From E In prst.GetAll Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID
        Return (From E In qry Select E.AllowanceCode).ToList
    End Function

    Public Function GetDeductionsArray(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        Dim prst As New Persistence.DBContext.DeductionsArrayPrst(DataContext)
        Dim qry = From E In prst.GetAll Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID
        Return (From E In qry Select E.DeductionCode).ToList
    End Function

    ''' <summary>
    ''' Unlike the other lists, checklist codes come back as integers, so callers must compare them
    ''' as numbers.
    ''' </summary>
    Public Function GetPreEmploymentCheckListArray(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of Integer)
        Dim prst As New Persistence.DBContext.EmploymentChecklistArrayPrst(DataContext)
        Dim qry = From E In prst.GetAll Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID
        Return (From E In qry Select E.CLCode).ToList
    End Function

    ''' <summary>
    ''' Custody items are matched on cluster and session only, so rows for every property in the
    ''' cluster are returned together.
    ''' </summary>
    Public Function GetCustodyItemsArray(ByRef DataContext As BayanEntities, ClusterCode As String, SessionID As String) As List(Of String)
        Dim prst As New Persistence.DBContext.CustodyItemsArrayPrst(DataContext)
        Dim qry = From E In prst.GetAll Where E.ClusterCode = ClusterCode AndAlso E.SessionID = SessionID
        Return (From E In qry Select E.CustItemCode).ToList
    End Function

End Module
End Namespace
