Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.ST

Namespace Daltedex.Business.ST

    Partial Public Class ST

#Region "Organization"

        ''' <summary>
        ''' Matched on ClusterCode alone, with no property scope. The result is Nothing when no
        ''' cluster has the code; if several rows share it, whichever row FirstOrDefault meets first
        ''' is returned.
        ''' </summary>
        Public Function GetCluster(ByVal ClusterCode As String) As Cluster Implements IST.GetCluster
            Return Records(Of Cluster)().FirstOrDefault(Function(C) C.ClusterCode = ClusterCode)
        End Function

        ''' <summary>
        ''' The cluster's database connection details (server, database, login).
        ''' </summary>
        Public Function GetDataBaseSchema(ByVal ClusterCode As String) As DBSchema Implements IST.GetDataBaseSchema
            ' Only one schema is taken per cluster, namely the first row whose ClusterCode
            ' matches. The result is Nothing when the cluster has none, so callers must check
            ' before reading the connection fields.
            Return Records(Of DBSchema)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode)
        End Function

        ''' <summary>
        ''' Returns a deferred query, so callers can add further filters or ordering before anything
        ''' is read. A cluster with no properties gives an empty sequence, not Nothing.
        ''' </summary>
        Public Function GetProperties(ByVal ClusterCode As String) As IQueryable(Of [Property]) Implements IST.GetProperties
            Return Records(Of [Property])().Where(Function(P) P.ClusterCode = ClusterCode)
        End Function

        ''' <summary>
        ''' Both codes are matched, so a property with the same PropertyCode in another cluster is
        ''' never picked up.
        ''' </summary>
        Public Function GetProperty(ByVal ClusterCode As String, ByVal PropertyCode As String) As [Property] Implements IST.GetProperty
            Return Records(Of [Property])().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Currencies are looked up by CurrencyCode alone, with no cluster or property scope,
        ''' unlike most lookups in this class.
        ''' </summary>
        Public Function GetCurrency(ByVal CurrencyCode As String) As Currency Implements IST.GetCurrency
            Return Records(Of Currency)().FirstOrDefault(Function(C) C.CurrencyCode = CurrencyCode)
        End Function

        ''' <summary>
        ''' Locations are scoped to the cluster only; no PropertyCode takes part in the match.
        ''' </summary>
        Public Function GetTKLocation(ByVal ClusterCode As String, ByVal LocationID As Integer) As TKLocation Implements IST.GetTKLocation
            Return Records(Of TKLocation)().FirstOrDefault(Function(L) L.ClusterCode = ClusterCode AndAlso L.LocationID = LocationID)
        End Function

#Region "Admin Units"

        ''' <summary>
        ''' Cluster, property and UnitID are all needed to identify a unit. GetParentAdminUnits
        ''' calls this once for each level it climbs.
        ''' </summary>
        Public Function GetAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As AdminUnit Implements IST.GetAdminUnit
            Return Records(Of AdminUnit)().FirstOrDefault(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso U.UnitID = UnitID)
        End Function

        ''' <summary>
        ''' The units above the given one, up to the top of its tree; the unit itself is not included.
        ''' </summary>
        Public Function GetParentAdminUnits(ByVal AdminUnit As AdminUnit) As IQueryable(Of AdminUnit) Implements IST.GetParentAdminUnits
            ' A Nothing AdminUnit fails here with a NullReferenceException. The codes are copied
            ' into locals so the final query's lambda captures plain strings.
            Dim ClusterCode As String = AdminUnit.ClusterCode
            Dim PropertyCode As String = AdminUnit.PropertyCode
            ' This list is both the visited set for the walk and the filter for the result.
            ' Example: unit 7 has parent 4, whose parent is 1, which has none; the list ends as
            ' {4, 1}.
            Dim ParentIDs As New List(Of Integer)
            Dim ParentID As Integer? = AdminUnit.ParentUnitID
            ' A unit seen twice ends the walk, so a cycle in the data cannot loop forever.
            While ParentID.HasValue AndAlso Not ParentIDs.Contains(ParentID.Value)
                ParentIDs.Add(ParentID.Value)
                ' Each level costs one lookup, so a deep tree means one query per ancestor.
                Dim Parent As AdminUnit = GetAdminUnit(ClusterCode, PropertyCode, ParentID.Value)
                ' A ParentUnitID that points at no stored unit ends the walk. Its ID is already in
                ' the list, but no row matches it in the final query, so it adds nothing to the
                ' result.
                If Parent Is Nothing Then Exit While
                ParentID = Parent.ParentUnitID
            End While
            ' No ordering is applied, so rows come in store order rather than nearest parent
            ' first.
            Return Records(Of AdminUnit)().Where(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso ParentIDs.Contains(U.UnitID))
        End Function

        ''' <summary>
        ''' All units below the given one, at every level; the unit itself is not included.
        ''' </summary>
        Public Function GetChildAdminUnits(ByVal AdminUnit As AdminUnit) As List(Of AdminUnit) Implements IST.GetChildAdminUnits
            ' Every unit of the property is loaded once. The breadth-first walk below then filters
            ' this in-memory list instead of querying the store for each parent.
            Dim Units As List(Of AdminUnit) = Records(Of AdminUnit)().Where(Function(U) U.ClusterCode = AdminUnit.ClusterCode AndAlso U.PropertyCode = AdminUnit.PropertyCode).ToList
            Dim Children As New List(Of AdminUnit)
            ' The queue gives breadth-first order. Example: unit 1 has children 2 and 3, and unit
            ' 2 has child 5; the result is [2, 3, 5].
            Dim Pending As New Queue(Of Integer)
            Pending.Enqueue(AdminUnit.UnitID)
            While Pending.Count > 0
                Dim ParentID As Integer = Pending.Dequeue()
                For Each Child In Units.Where(Function(U) U.ParentUnitID.HasValue AndAlso U.ParentUnitID.Value = ParentID)
                    ' Skipping the starting unit and units already collected stops a cycle in the
                    ' data from looping. Example: if 2's child is 1 (the start), it is left out
                    ' and never queued again.
                    If Child.UnitID <> AdminUnit.UnitID AndAlso Not Children.Contains(Child) Then
                        Children.Add(Child)
                        Pending.Enqueue(Child.UnitID)
                    End If
                Next
            End While
            Return Children
        End Function

#End Region

#Region "Occupations and Grades"

        Public Function GetOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As Occupation Implements IST.GetOccupation
            Return Records(Of Occupation)().FirstOrDefault(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode AndAlso O.OccupationCode = OccupationCode)
        End Function

        ''' <summary>
        ''' GradeCode comes before OccupationCode.
        ''' </summary>
        Public Function GetOccupationGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String, ByVal OccupationCode As String) As OccupationGrade Implements IST.GetOccupationGrade
            Return Records(Of OccupationGrade)().FirstOrDefault(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode AndAlso G.GradeCode = GradeCode AndAlso G.OccupationCode = OccupationCode)
        End Function

        Public Function GetGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String) As Grade Implements IST.GetGrade
            Return Records(Of Grade)().FirstOrDefault(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode AndAlso G.GradeCode = GradeCode)
        End Function

        Public Function GetUnitOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal OccupationCode As String) As UnitOccupation Implements IST.GetUnitOccupation
            Return Records(Of UnitOccupation)().FirstOrDefault(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso U.UnitID = UnitID AndAlso U.OccupationCode = OccupationCode)
        End Function

#End Region

#End Region

    End Class

End Namespace
