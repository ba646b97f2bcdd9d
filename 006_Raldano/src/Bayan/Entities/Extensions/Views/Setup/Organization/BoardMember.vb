' Extends an employee's basic details with the unit, occupation and grade the member belongs to.
' Each of these is given as an ID or code, a name and an alternate name.
Namespace Bayan.Entities.Extensions.Views.Setup.Organization
Public Class BoardMember
    Inherits HR.EmployeeProfile.BasicDetails

    Public Property UnitID As Integer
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
