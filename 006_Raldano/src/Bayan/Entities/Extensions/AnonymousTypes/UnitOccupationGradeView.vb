' A plain data holder that places an employee in a unit, an occupation and a grade. Each is given
' by an ID or code with a name and an alternate name. UnitID is nullable, so a row may have no
' unit.
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class UnitOccupationGradeView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property UnitID As Nullable(Of Integer)
        Public Property UnitName As String
        Public Property UnitNameAlternate As String
        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property OccupationNameAlternate As String
        Public Property GradeCode As String
        Public Property GradeName As String
        Public Property GradeNameAlternate As String
    End Class
End Namespace
