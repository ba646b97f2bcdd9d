' Plain data holder for one row of an organizational chart: a property, unit and occupation with
' their names, then the same set again for a parent, plus a list of employees. It has no logic of
' its own, so whatever fills it decides how rows link to their parents.
Namespace Bayan.Entities.Extensions.Views.Setup.Organization
    Public Class OrganizationalChart
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property PropertyName As String
        Public Property PropertyNameAlternate As String
        Public Property UnitID As Integer
        Public Property UnitName As String
        Public Property UnitNameAlternate As String
        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property OccupationNameAlternate As String
        Public Property ParentPropertyCode As String
        Public Property ParentPropertyName As String
        Public Property ParentPropertyNameAlternate As String
        ''' <summary>
        ''' Unlike UnitID, this is Nullable, so a row can have no parent unit.
        ''' </summary>
        Public Property ParentUnitID As Nullable(Of Integer)
        Public Property ParentUnitName As String
        Public Property ParentUnitNameAlternate As String
        Public Property ParentOccupationCode As String
        Public Property ParentOccupationName As String
        Public Property ParentOccupationNameAlternate As String
        ''' <summary>
        ''' Starts as Nothing, since no list is created here.
        ''' </summary>
        Public Property Employees As List(Of AnonymousTypes.EmployeeShortView)
    End Class
End Namespace
