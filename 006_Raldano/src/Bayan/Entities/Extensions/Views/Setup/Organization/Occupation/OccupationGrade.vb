' Plain data holder for one grade of an occupation, carrying cluster, property and occupation
' codes beside the grade code, two names and two Boolean flags.
Namespace Bayan.Entities.Extensions.Views.Setup.Organization.Occupation
    Public Class OccupationGrade
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property OccupationCode As String
        Public Property GradeCode As String
        Public Property GradeName As String
        Public Property GradeNameAlternate As String
        Public Property Selected As Boolean
        Public Property Active As Boolean
    End Class
End Namespace
