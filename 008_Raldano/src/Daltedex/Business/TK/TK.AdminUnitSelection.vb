' Keeps per-session selection rows, keyed by cluster code, property code and session ID, in the
' vacation-type and admin-unit array tables. SaveAdminUnitsSelection toggles each passed unit. If
' a row for the unit is already stored, RemoveAdminUnitArray deletes it; otherwise
' InsertAdminUnitArray adds one. Both helpers stage their changes without committing.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.TK

Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

#Region "VacationTypesArray"
        ''' <summary>
        ''' Finds the row matching all four key fields, and SingleOrDefault throws if more than one
        ''' matches. Commit is passed to Delete unchanged and defaults to False, so callers can
        ''' batch deletes.
        ''' </summary>
        Public Sub DeleteVacationTypeArray(ByVal VacationTypesArray As Entities.VacationTypesArray, Optional ByVal Commit As Boolean = False) Implements ITK.DeleteVacationTypeArray

            Dim PST As New Persistence.DBContext.VacationTypesArrayPrst(DataContext)
            Dim LstVacationTypeArray As Entities.VacationTypesArray

            LstVacationTypeArray = (From i In PST.GetAll Where i.ClusterCode = VacationTypesArray.ClusterCode AndAlso i.PropertyCode = VacationTypesArray.PropertyCode AndAlso i.VacationTypeCode = VacationTypesArray.VacationTypeCode AndAlso i.SessionID = VacationTypesArray.SessionID).SingleOrDefault

            PST.Delete(LstVacationTypeArray, Commit)
        End Sub

#End Region

    Public Sub SaveAdminUnitsSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal AdminUnitIDs As List(Of Integer)) Implements ITK.SaveAdminUnitsSelection
        Dim LstAdminUnitsArray As List(Of Entities.AdminUnitsArray)
        Dim LstExistingAdminUnitsArrayIDs, LstRemovedAdminUnitsArrayIDs As List(Of Integer)
        Dim Pst As Persistence.DBContext.AdminUnitsArrayPrst
        Pst = New Persistence.DBContext.AdminUnitsArrayPrst(Me.DataContext)

        LstAdminUnitsArray = (From i In Pst.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID Select i).ToList

        ' These are the passed IDs that are already stored, and despite the list name their rows
        ' get deleted. For example, with stored {1,2} and passed {2,3}, this gives {2}.
        LstExistingAdminUnitsArrayIDs = (From i In LstAdminUnitsArray Where AdminUnitIDs.Contains(i.UnitID) Select i.UnitID).ToList
        ' These are the passed IDs not yet stored, which get inserted. In the example this gives
        ' {3}, and stored unit 1 is left untouched. An ID passed twice is inserted twice.
        LstRemovedAdminUnitsArrayIDs = (From i In AdminUnitIDs Where Not (From j In LstAdminUnitsArray Select j.UnitID).Contains(i) Select i).ToList

        For Each UnitID As Integer In LstExistingAdminUnitsArrayIDs
            RemoveAdminUnitArray(ClusterCode, PropertyCode, SessionID, UnitID)
        Next

        For Each UnitID As Integer In LstRemovedAdminUnitsArrayIDs
            InsertAdminUnitArray(ClusterCode, PropertyCode, SessionID, UnitID)
        Next

        ' This is the only commit on this path, since both helpers pass False.
        Pst.Commit()
    End Sub

    Public Sub InsertAdminUnitArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal UnitID As Integer) Implements ITK.InsertAdminUnitArray
        Dim Pst As New Persistence.DBContext.AdminUnitsArrayPrst(Me.DataContext)
        Dim rst As New AdminUnitsArray
        With rst
            .UnitID = UnitID
            .ClusterCode = ClusterCode
            .PropertyCode = PropertyCode
            .SessionID = SessionID
        End With
        ' Passing False stages the row and leaves the commit to the caller.
        Pst.Insert(rst, False)
    End Sub

    Public Sub RemoveAdminUnitArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal UnitID As Integer) Implements ITK.RemoveAdminUnitArray
        Dim Pst As New Persistence.DBContext.AdminUnitsArrayPrst(Me.DataContext)
        Dim rst As Entities.AdminUnitsArray
        ' SingleOrDefault throws when more than one stored row shares this key.
        rst = (From i In Pst.GetAll() Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID AndAlso i.UnitID = UnitID Select i).SingleOrDefault
        Pst.Delete(rst, False)
    End Sub
End Class

End Namespace
