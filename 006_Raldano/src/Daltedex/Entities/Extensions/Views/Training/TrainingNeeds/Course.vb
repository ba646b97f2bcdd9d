' Plain auto-property holder for one course within a cluster and property, with a Selected flag
' and an alternate course name.
Imports System
Imports Constants = Raldano.Daltedex.Entities.Constants
Namespace Daltedex.Entities.Extensions.Views.Training.TrainingNeeds
    Public Class Course
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property Selected As Boolean
        Public Property CourseCode As String
        Public Property CourseName As String
        Public Property CourseNameAlternate As String
    End Class
End Namespace
