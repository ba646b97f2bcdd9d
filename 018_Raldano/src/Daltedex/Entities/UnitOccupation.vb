' An occupation placed in an admin unit, with an optional parent unit occupation named by the four
' Parent fields, so the rows form a tree.
Namespace Daltedex.Entities
Public Class UnitOccupation

    ''' <summary>
    ''' New rows start active, with empty child, budget and employee sets.
    ''' </summary>
    Public Sub New()
        Active = True
        UnitOccupations_ParentUnitOccupation = New HashSet(Of UnitOccupation)()
        Budgets = New HashSet(Of Budget)()
        Employees = New HashSet(Of Employee)()
    End Sub

    ''' <summary>
    ''' Needs AdminUnit loaded, or reading it throws; it joins the unit's key and OccupationCode
    ''' with a bar, so unit key A and code X give A|X.
    ''' </summary>
    Public ReadOnly Property CompositeKey As String
        Get
            Return AdminUnit.CompositeKey + "|" + OccupationCode
        End Get
    End Property

    ''' <summary>
    ''' Built the same way from AdminUnit.ParentCompositeKey and this row's OccupationCode; a
    ''' Nothing code adds nothing after the bar.
    ''' </summary>
    Public ReadOnly Property ParentCompositeKey As String
        Get
            Return AdminUnit.ParentCompositeKey + "|" + OccupationCode
        End Get
    End Property

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property UnitID As Integer
    Public Property OccupationCode As String
    Public Property Active As Boolean
    Public Property ParentClusterCode As String
    Public Property ParentPropertyCode As String
    Public Property ParentUnitID As Nullable(Of Integer)
    Public Property ParentOccupationCode As String

    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property Occupation As Occupation
    Public Overridable Property UnitOccupations_ParentUnitOccupation As ICollection(Of UnitOccupation)
    Public Overridable Property ParentUnitOccupation As UnitOccupation
    Public Overridable Property Budgets As ICollection(Of Budget)
    Public Overridable Property Employees As ICollection(Of Employee)
End Class
End Namespace
