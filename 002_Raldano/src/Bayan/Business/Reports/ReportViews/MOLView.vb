' Extends EmployeeBaseView with property contact, degree, occupation, marital, gender and salary
' details, keeping each item as a code and name pair where both exist.
Namespace Bayan.Business.Reports.ReportViews
Public Class MOLView
    Inherits EmployeeBaseView
    Public Property PropertyName As String
    Public Property PropertyPhone As String

    Public Property DegreeCode As String
    Public Property DegreeName As String
    Public Property Specialty As String

    Public Property OccupationCode As String
    Public Property OccupationName As String

    Public Property AlternateLanguageCode As String
    Public Property NationalNumber As String
    Public Property EmployeeFullName As String
    Public Property MaritalStateCode As String
    Public Property MaritalStateName As String
    Public Property GenderCode As String
    Public Property CurrencyFormat As String
    ''' <summary>
    ''' BasicSalary and StartDate are not nullable, so unset values read as zero and
    ''' DateTime.MinValue instead of Nothing.
    ''' </summary>
    Public Property BasicSalary As Decimal
    Public Property StartDate As DateTime

End Class
End Namespace
