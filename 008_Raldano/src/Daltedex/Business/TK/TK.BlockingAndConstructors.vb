' Maintains a per-property timekeeping block flag and keeps a cluster and session's stored
' degree-array selection in line with a requested list of codes. Blocking and releasing first
' check the user's CanBlockTimekeeping flag through an ST object built on this instance's
' DataContext, then set the property flag and update it. The degree-array sync queues inserts and
' deletes and commits them with one SaveChanges call. Each constructor either takes a connection
' string or reuses an existing context.
Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits Base.BusinessManagerBase
    Implements Interfaces.TK.ITK

    Private UnitIDsList As New List(Of Integer)
    Private RulesUnitIDsList As New List(Of Integer)

    Private VacationTypesDictionary As New Dictionary(Of String, Boolean)

#Region "Blocking"

    ''' <summary>
    ''' Works as a diff. Requested codes that are not stored are inserted, and stored codes that are
    ''' not requested are deleted, so rows that already match are left alone. For example, stored
    ''' {A,B} and requested {B,C} inserts C and deletes A. Except also collapses duplicate requested
    ''' codes.
    ''' </summary>
    Public Sub SaveDegreeArraysSelection(ClusterCode As String, SessionID As String, DegreeCodes As List(Of String)) Implements Interfaces.TK.ITK.SaveDegreeArraysSelection
        Dim DegreesArrayTobeSaved = (From i In GetDegreesArray(ClusterCode, SessionID) Select i.DegreeCode).ToList

        Dim ListToAdd = DegreeCodes.Except(DegreesArrayTobeSaved)
        Dim ListToDelete = DegreesArrayTobeSaved.Except(DegreeCodes)

        Dim DegreeArrayPrst As New Persistence.DBContext.DegreesArrayPrst(DataContext)

        ' Each Insert and Delete gets False, unlike the True passed to Update below. SaveChanges
        ' runs once, after both loops.
        For i = 0 To ListToAdd.Count - 1
            Dim NewDegreesArray As New Entities.DegreesArray
            NewDegreesArray.DegreeCode = ListToAdd.ElementAtOrDefault(i)
            NewDegreesArray.SessionID = SessionID
            NewDegreesArray.ClusterCode = ClusterCode
            DegreeArrayPrst.Insert(NewDegreesArray, False)
        Next

        For i = 0 To ListToDelete.Count - 1
            Dim DegreeCodeToDelete = ListToDelete.ElementAtOrDefault(i)
            ' SingleOrDefault throws if more than one stored row matches the session, degree and
            ' cluster.
            Dim DegreeArrayPrstToDelete = DegreeArrayPrst.GetAll.SingleOrDefault(
                Function(R) R.SessionID = SessionID AndAlso
                            R.DegreeCode = DegreeCodeToDelete AndAlso
                            R.ClusterCode = ClusterCode)
            DegreeArrayPrst.Delete(DegreeArrayPrstToDelete, False)
        Next

        SaveChanges()
    End Sub

    ''' <summary>
    ''' Returns True only when the property has TKBlocked or HRBlocked set and the user lacks
    ''' CanBlockTimekeeping. Users who can block are never reported as blocked. For example,
    ''' HRBlocked True with CanBlockTK False returns True.
    ''' </summary>
    Public Function TKBlocked(ClusterCode As String, PropertyCode As String, LoginUserID As Integer) As Boolean Implements Interfaces.TK.ITK.TKBlocked
        Dim Property_ = GetST.GetProperty(ClusterCode, PropertyCode)
        Dim CanBlockTK = GetST.GetUserFlags(ClusterCode, PropertyCode, LoginUserID).CanBlockTimekeeping

        If (Property_.TKBlocked Or Property_.HRBlocked) AndAlso Not CanBlockTK Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Ignores user rights: either flag alone makes the property blocked.
    ''' </summary>
    Public Function TKBlocked(ClusterCode As String, PropertyCode As String) As Boolean Implements Interfaces.TK.ITK.TKBlocked
        Dim Property_ = GetST.GetProperty(ClusterCode, PropertyCode)
        If Property_.TKBlocked Or Property_.HRBlocked Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Users without CanBlockTimekeeping get an exception carrying their user name. Only TKBlocked
    ''' is changed here; HRBlocked is never touched.
    ''' </summary>
    Public Sub BlockTK(ClusterCode As String, PropertyCode As String, UserId As Integer) Implements Interfaces.TK.ITK.BlockTK
        Dim CanBlockTK = GetST.GetUserFlags(ClusterCode, PropertyCode, UserId).CanBlockTimekeeping
        If CanBlockTK = False Then
            Dim Usr = GetST.GetUser(ClusterCode, UserId)
            Throw New Entities.Extensions.UserCantBlockTimeKeeping(Usr.UserName)
        End If
        Dim Property_ = GetST.GetProperty(ClusterCode, PropertyCode)
        Property_.TKBlocked = True
        Dim PropertyPrst As New Persistence.DBContext.PropertyPrst(DataContext)
        PropertyPrst.Update(Property_, True)
    End Sub

    ''' <summary>
    ''' Clearing TKBlocked alone still leaves the property reported as blocked while HRBlocked is
    ''' set.
    ''' </summary>
    Public Sub ReleaseTK(ClusterCode As String, PropertyCode As String, UserId As Integer) Implements Interfaces.TK.ITK.ReleaseTK
        Dim CanBlockTK = GetST.GetUserFlags(ClusterCode, PropertyCode, UserId).CanBlockTimekeeping
        If CanBlockTK = False Then
            Dim Usr = GetST.GetUser(ClusterCode, UserId)
            Throw New Entities.Extensions.UserCantReleaseTimeKeeping(Usr.UserName)
        End If
        Dim Property_ = GetST.GetProperty(ClusterCode, PropertyCode)
        Property_.TKBlocked = False
        Dim PropertyPrst As New Persistence.DBContext.PropertyPrst(DataContext)
        PropertyPrst.Update(Property_, True)
    End Sub

#End Region

#Region "Constructors"


    ''' <summary>
    ''' Stores the connection string so GetInstant can build another TK. The context-based overload
    ''' does not assign ConnStr.
    ''' </summary>
    Public Sub New(pmEFConnStr As String)
        MyBase.New(pmEFConnStr)
        ConnStr = pmEFConnStr
    End Sub

    Public Sub New(pmDataContext As EntityFramework.DaltedexEntities)
        MyBase.New(pmDataContext)
    End Sub

#End Region

    Private Function GetInstant() As TK
        Return New TK(ConnStr)
    End Function

    ''' <summary>
    ''' Builds a new ST on every call, sharing this instance's DataContext.
    ''' </summary>
    Private Function GetST() As Interfaces.ST.IST
        Return New Business.ST.ST(DataContext)
    End Function

    Public Sub SaveChanges()
        DataContext.SaveChanges()
    End Sub

    Private EarlyArrivalAddToAttendence = True
    Private LateDepartureAddToAttendence = True
    Private ExtendedAddToAttendence = True
    Private AddedToAttendence = True
    Private PreShiftAddToAttendence = True
    Private PostShiftToAttendence = True

    Private EarlyArrivalAddToExtras = True
    Private LateDepartureAddToExtras = True
    Private ExtendedAddToExtras = True
    Private AddedToExtras = True
    Private PreShiftAddToExtras = True
    Private PostShiftAddToExtras = True

End Class
End Namespace
