' Links one occupation to one grade within a cluster and property, with an active flag defaulting
' to True, and holds the employees assigned to that pair.
Namespace Bayan.Entities
Partial Public Class OccupationGrade
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property OccupationCode As String
    Public Property GradeCode As String
    Public Property Active As Boolean = True


    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)

    Public Overridable Property Grade As Grade

    Public Overridable Property Occupation As Occupation

End Class
End Namespace
