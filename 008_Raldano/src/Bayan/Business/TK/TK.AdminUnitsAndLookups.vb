' Supplies time-keeping lookups (employee types, marital states, shifts, admin units), mostly
' scoped by cluster and property codes and sorted by name. It also walks the admin-unit tree to
' collect leaf units, then keeps only those the user is assigned.
Imports Raldano.Core
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.TK
Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK
        ''' <summary>
        ''' Leaf unit IDs gathered by SetUnitIDsList; entries accumulate across calls on the same
        ''' instance.
        ''' </summary>
        Private UnitIDsList As New List(Of Int32)
        ''' <summary>
        ''' Recursive descent: if units 2 and 3 sit under 1, and 4 under 3, calling with 1 adds 2,
        ''' then recurses into 3 and adds 4, giving [2, 4].
        ''' </summary>
        Private Sub SetUnitIDsList(ByVal UnitIDPrm As Integer)
            Dim childUnits = From i In New AdminUnitPrst(DataContext).GetAll Where i.ParentUnitID = UnitIDPrm Select i
            ' A unit with no children counts as its own leaf.
            If (childUnits.Count = 0) Then UnitIDsList.Add(UnitIDPrm)
            For Each item In childUnits
                If item.AdminUnits_ParentUnitID.Count > 0 Then
                    SetUnitIDsList(item.UnitID)
                Else
                    UnitIDsList.Add(item.UnitID)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Returns the leaf units under the given unit that the user also holds; with leaves [2, 4]
        ''' and user units {1, 4}, the result is [4].
        ''' </summary>
        Private Function SetRulesUnitIDsList(ByVal UnitIDPrm As Integer, ByVal ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Int32)
            SetUnitIDsList(UnitIDPrm)
            Dim tmp = New ST.ST(DataContext).GetAdminUnitsByUserID(ClusterCode, PropertyCode, UserID).Select(Function(i) i.UnitID).ToList
            ' Intersect keeps UnitIDsList's order and drops duplicates.
            tmp = UnitIDsList.Intersect(tmp).ToList
            Return tmp
        End Function


        Function GetEmployesTypes(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeType) Implements ITK.GetEmployesTypes
            Return From i In New EmployeeTypePrst(DataContext).GetAll Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode) Select i Order By i.EmployeeTypeName
        End Function

        Function GetMaritalStates() As IQueryable(Of MaritalState) Implements ITK.GetMaritalStates
            Return From i In New MaritalStatePrst(DataContext).GetAll Select i Order By i.MaritalStateNameM
        End Function

        Public Function GetShifts(ClusterCode As String, PropertyCode As String) As IQueryable(Of TKShift) Implements ITK.GetShifts
            Return From i In New TKShiftPrst(DataContext).GetAll Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode) Select i Order By i.ShiftName
        End Function
        Function GetAdminUnits(ClusterCode As String, PropertyCode As String) As IQueryable(Of AdminUnit) Implements ITK.GetAdminUnits
            Return From i In New AdminUnitPrst(DataContext).GetAll Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode) Select i Order By i.UnitName
        End Function
        Function GetAdminUnit(ClusterCode As String, PropertyCode As String, UnitID As Integer) As AdminUnit Implements ITK.GetAdminUnit
            ' SingleOrDefault gives Nothing when no unit matches and throws if several match.
            Return (From i In New AdminUnitPrst(DataContext).GetAll Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.UnitID = UnitID) Select i).SingleOrDefault
        End Function
    End Class
End Namespace
