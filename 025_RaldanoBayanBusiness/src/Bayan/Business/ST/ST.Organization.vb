Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.ST

    Partial Public Class ST

#Region "Organization"

#Region "Properties"

        ''' <summary>
        ''' Looks up organization setup records, each scoped to one cluster and, below the property
        ''' level, to one property: properties, administrative units, occupations, occupation
        ''' grades, grades and unit occupations. List methods return a query filtered from Records,
        ''' and single lookups return the first match or Nothing. The admin unit methods treat units
        ''' as a tree linked from child to parent through ParentUnitID. Parent walks, the
        ''' breadth-first child walk, the level number and the set of units a user may see all build
        ''' on GetAdminUnit and GetAdminUnits within one cluster and property. Each walk tracks the
        ''' units or IDs it has seen, so cyclic data ends the walk instead of looping.
        ''' </summary>
        Public Function GetProperties(ByVal ClusterCode As String) As IQueryable(Of [Property]) Implements IST.GetProperties
            Return Records(Of [Property])().Where(Function(P) P.ClusterCode = ClusterCode)
        End Function

        Public Function GetProperty(ByVal ClusterCode As String, ByVal PropertyCode As String) As [Property] Implements IST.GetProperty
            Return Records(Of [Property])().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
        End Function

#End Region

#Region "Admin Units"

        Public Function GetAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit) Implements IST.GetAdminUnits
            Return Records(Of AdminUnit)().Where(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' The units of the property whose Active flag matches (all units when Active is Nothing),
        ''' together with every unit above them, each unit once.
        ''' </summary>
        Public Function GetAdminUnitsWithParents(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Active As Boolean?) As List(Of AdminUnit) Implements IST.GetAdminUnitsWithParents
            ' The units are loaded into memory once, so each step up the tree searches this list
            ' instead of running a new query per parent.
            Dim Units As List(Of AdminUnit) = GetAdminUnits(ClusterCode, PropertyCode).ToList
            Dim Result As New List(Of AdminUnit)
            ' Only the starting units are filtered by Active; the parents are looked up in the
            ' full Units list. With Active = True, an inactive parent of an active unit is still
            ' returned.
            For Each Unit In Units.Where(Function(U) Not Active.HasValue OrElse U.Active = Active.Value)
                Dim Current As AdminUnit = Unit
                ' A unit seen twice ends the walk, so a cycle in the data cannot loop forever.
                While Current IsNot Nothing AndAlso Not Result.Contains(Current)
                    Result.Add(Current)
                    Dim ParentID As Integer? = Current.ParentUnitID
                    ' A ParentUnitID that matches no unit of this property gives Nothing, which
                    ' ends the walk at that unit.
                    Current = If(ParentID.HasValue, Units.FirstOrDefault(Function(U) U.UnitID = ParentID.Value), Nothing)
                End While
            Next
            ' Each selected unit is followed by those of its ancestors not already present, so the
            ' list is neither sorted nor grouped by level.
            Return Result
        End Function

        Public Function GetAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As AdminUnit Implements IST.GetAdminUnit
            Return Records(Of AdminUnit)().FirstOrDefault(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso U.UnitID = UnitID)
        End Function

        ''' <summary>
        ''' The level of the unit in its tree: 1 for a unit with no parent, 2 for its children, and so on.
        ''' 0 when the unit does not exist.
        ''' </summary>
        Public Function GetAdminUnitLevelNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As Integer Implements IST.GetAdminUnitLevelNumber
            ' Example: unit 7 has parent 3, and unit 3 has no parent. The parent query finds {3},
            ' so the count is 1 and the level is 2.
            Dim Unit As AdminUnit = GetAdminUnit(ClusterCode, PropertyCode, UnitID)
            If Unit Is Nothing Then Return 0
            Return GetParentAdminUnits(Unit).Count + 1
        End Function

        Public Function GetParentAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As IQueryable(Of AdminUnit) Implements IST.GetParentAdminUnits
            Dim Unit As AdminUnit = GetAdminUnit(ClusterCode, PropertyCode, UnitID)
            ' An empty query rather than Nothing, so callers can chain or count without a null
            ' check.
            If Unit Is Nothing Then Return New List(Of AdminUnit)().AsQueryable
            Return GetParentAdminUnits(Unit)
        End Function

        ''' <summary>
        ''' The units above the given one, up to the top of its tree; the unit itself is not included.
        ''' </summary>
        Public Function GetParentAdminUnits(ByVal AdminUnit As AdminUnit) As IQueryable(Of AdminUnit) Implements IST.GetParentAdminUnits
            ' The walk and the final query stay inside the unit's own cluster and property.
            Dim ClusterCode As String = AdminUnit.ClusterCode
            Dim PropertyCode As String = AdminUnit.PropertyCode
            Dim ParentIDs As New List(Of Integer)
            Dim ParentID As Integer? = AdminUnit.ParentUnitID
            ' A unit seen twice ends the walk, so a cycle in the data cannot loop forever.
            While ParentID.HasValue AndAlso Not ParentIDs.Contains(ParentID.Value)
                ParentIDs.Add(ParentID.Value)
                Dim Parent As AdminUnit = GetAdminUnit(ClusterCode, PropertyCode, ParentID.Value)
                ' A missing parent ends the walk. Its ID is already in ParentIDs, but the final
                ' query finds no unit for it, so the count is unaffected.
                If Parent Is Nothing Then Exit While
                ParentID = Parent.ParentUnitID
            End While
            ' The result is a fresh query over the collected IDs, and Where keeps the source
            ' order, so the units do not come nearest-parent first.
            Return Records(Of AdminUnit)().Where(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso ParentIDs.Contains(U.UnitID))
        End Function

        ''' <summary>
        ''' All units below the given one, at every level; the unit itself is not included.
        ''' </summary>
        Public Function GetChildAdminUnits(ByVal AdminUnit As AdminUnit) As List(Of AdminUnit) Implements IST.GetChildAdminUnits
            ' One in-memory load of the property's units; every level of the walk searches this
            ' list.
            Dim Units As List(Of AdminUnit) = GetAdminUnits(AdminUnit.ClusterCode, AdminUnit.PropertyCode).ToList
            Dim Children As New List(Of AdminUnit)
            ' A queue of unit IDs still to expand makes the walk breadth-first: all children of a
            ' unit are collected before any grandchildren.
            Dim Pending As New Queue(Of Integer)
            Pending.Enqueue(AdminUnit.UnitID)
            While Pending.Count > 0
                Dim ParentID As Integer = Pending.Dequeue()
                ' Units without a ParentUnitID are top-level units and can never match here.
                For Each Child In Units.Where(Function(U) U.ParentUnitID.HasValue AndAlso U.ParentUnitID.Value = ParentID)
                    ' This skips the starting unit if a cycle leads back to it, and skips any unit
                    ' already collected. Example: with A under B and B under A, starting from A
                    ' collects B, and the walk then stops.
                    If Child.UnitID <> AdminUnit.UnitID AndAlso Not Children.Contains(Child) Then
                        Children.Add(Child)
                        Pending.Enqueue(Child.UnitID)
                    End If
                Next
            End While
            ' Nearest levels come first, and within a level the units keep the order of Units.
            Return Children
        End Function

        ''' <summary>
        ''' The units of the property that the user may see: the user's default unit and every unit
        ''' below it. A user with no default unit, or one in another property, sees all the units.
        ''' </summary>
        Public Function GetAdminUnitsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As IQueryable(Of AdminUnit) Implements IST.GetAdminUnitsByUserID
            Dim User As User = GetUser(ClusterCode, UserID)
            Dim DefaultUnit As AdminUnit = Nothing
            ' The default unit is looked up in the requested property. A default unit that belongs
            ' to another property is not found, which leads to the fallback below.
            If User IsNot Nothing AndAlso User.DefaultUnitID.HasValue Then DefaultUnit = GetAdminUnit(ClusterCode, PropertyCode, User.DefaultUnitID.Value)
            ' No user, no default unit, or a default unit outside this property gives every unit
            ' of the property.
            If DefaultUnit Is Nothing Then Return GetAdminUnits(ClusterCode, PropertyCode)
            Dim UnitIDs As List(Of Integer) = GetChildAdminUnits(DefaultUnit).Select(Function(U) U.UnitID).ToList
            ' Example: default unit 5 with children 8 and 9, and 12 below 8, gives the IDs {8, 12,
            ' 9, 5}.
            UnitIDs.Add(DefaultUnit.UnitID)
            ' The in-memory ID list is captured by the query's filter, which is applied when the
            ' query is enumerated.
            Return GetAdminUnits(ClusterCode, PropertyCode).Where(Function(U) UnitIDs.Contains(U.UnitID))
        End Function

#End Region

#Region "Occupations"

        Public Function GetOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Occupation) Implements IST.GetOccupations
            Return Records(Of Occupation)().Where(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode)
        End Function

        Public Function GetOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As Occupation Implements IST.GetOccupation
            Return Records(Of Occupation)().FirstOrDefault(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode AndAlso O.OccupationCode = OccupationCode)
        End Function

        ''' <summary>
        ''' GradeCode comes before OccupationCode.
        ''' </summary>
        Public Function GetOccupationGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String, ByVal OccupationCode As String) As Entities.OccupationGrade Implements IST.GetOccupationGrade
            Return Records(Of OccupationGrade)().FirstOrDefault(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode AndAlso G.GradeCode = GradeCode AndAlso G.OccupationCode = OccupationCode)
        End Function

#End Region

#Region "Grades"

        Public Function GetGrades(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Grade) Implements IST.GetGrades
            Return Records(Of Grade)().Where(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode)
        End Function

        Public Function GetGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String) As Grade Implements IST.GetGrade
            Return Records(Of Grade)().FirstOrDefault(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode AndAlso G.GradeCode = GradeCode)
        End Function

#End Region

#Region "Unit Occupations"

        Public Function GetUnitOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal OccupationCode As String) As UnitOccupation Implements IST.GetUnitOccupation
            Return Records(Of UnitOccupation)().FirstOrDefault(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso U.UnitID = UnitID AndAlso U.OccupationCode = OccupationCode)
        End Function

#End Region

#End Region

    End Class

End Namespace
