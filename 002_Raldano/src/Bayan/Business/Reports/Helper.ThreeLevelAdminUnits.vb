Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.Reports
Partial Public Module Helper
    ''' <summary>
    ''' Gets the Three level admin units.
    ''' </summary>
    ''' <param name="DataContext">The data context.</param>
    ''' <param name="ClusterCode">The cluster code.</param>
    ''' <param name="PropertyCode">The property code.</param>
    ''' <param name="DisplayAlternateNames">if set to <c>true</c> [display alternate names].</param>
    Public Function GetThreeLevelAdminUnits(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, DisplayAlternateNames As Boolean) As Dictionary(Of Integer, AdminUnitView)
        Dim Prst As New AdminUnitPrst(DataContext)
        ' A level of 0 marks a unit whose depth is not yet known; units without a parent are top
        ' level and start at 1.
        Dim AdminQuery = From U In Prst.GetAll Where U.ClusterCode = ClusterCode And U.PropertyCode = PropertyCode Select New AdminUnitView With {.UnitID = U.UnitID, .ParentUnitID = U.ParentUnitID, .UnitCode = U.UnitCode, .UnitLevel = If(U.ParentUnitID.HasValue = True, 0, 1), .UnitName = If(DisplayAlternateNames = True, U.UnitNameAlternate, U.UnitName), .RecordOrder = U.RecordOrder}
        Dim AdminUnits As Dictionary(Of Integer, AdminUnitView) = AdminQuery.ToDictionary(Function(U) U.UnitID)
        ' Order does not matter, because each unit resolves its ancestors first and skips any unit
        ' already given a level.
        For Each U In AdminUnits.Values
            Call AddUnitLevel(U, AdminUnits)
        Next
        Return AdminUnits
    End Function

    ''' <summary>
    ''' Adds the level of the unit.
    ''' </summary>
    ''' <param name="Unit">The unit.</param>
    ''' <param name="AdminUnits">The admin units.</param>
    Public Sub AddUnitLevel(ByRef Unit As AdminUnitView, ByRef AdminUnits As Dictionary(Of Integer, AdminUnitView))
        If Unit.UnitLevel = 0 Then
            ' The parent must be among the same cluster and property's units, or the lookup
            ' throws.
            Dim ParentUnit As AdminUnitView = AdminUnits(Unit.ParentUnitID)
            If ParentUnit.UnitLevel = 0 Then
                Call AddUnitLevel(ParentUnit, AdminUnits)
            End If
            ' For example, a level 4 unit links to its level 3 parent, and a level 5 child
            ' inherits that same link.
            If ParentUnit.UnitLevel = 3 Then
                Unit.ParentLevelUnit = ParentUnit
            ElseIf ParentUnit.UnitLevel > 3 Then
                Unit.ParentLevelUnit = ParentUnit.ParentLevelUnit
            End If
            Unit.UnitLevel = ParentUnit.UnitLevel + 1
        End If
    End Sub
End Module
End Namespace
