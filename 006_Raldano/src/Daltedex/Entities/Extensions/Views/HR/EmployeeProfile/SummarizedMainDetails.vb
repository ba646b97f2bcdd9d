' Presents a condensed employee summary for display: a nested BasicDetails object, plus codes with
' resolved names and Alternate names for the unit, occupation, employee type and grade, and for
' two further unit levels.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Public Class SummarizedMainDetails
    ''' <summary>
    ''' Created with New, so EmployeeBasicDetails is not Nothing on a fresh instance.
    ''' </summary>
    Public Property EmployeeBasicDetails As BasicDetails = New BasicDetails
    Public Property StartDate As DateTime
    Public Property TerminationDate As Nullable(Of DateTime)
    Public Property UnitID As Integer
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    Public Property OccupationCode As String
    Public Property OccupationName As String
    Public Property OccupationNameAlternate As String
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeName As String
    Public Property EmployeeTypeNameAlternate As String
    Public Property GradeCode As String
    Public Property GradeName As String
    Public Property GradeNameAlternate As String
    ''' <summary>
    ''' The level IDs are nullable, and Nothing means no unit is recorded at that level.
    ''' </summary>
    Public Property Level1UnitID As Nullable(Of Integer)
    Public Property Level1UnitName As String
    Public Property Level1UnitNameAlternate As String
    Public Property Level2UnitID As Nullable(Of Integer)
    Public Property Level2UnitName As String
    Public Property Level2UnitNameAlternate As String
End Class
End Namespace
