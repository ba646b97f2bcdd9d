' Plain data shape for one course definition in a cluster and property, with its subject, flags,
' goals, an optional attached document and optional duration and cost.
Namespace Bayan.Entities.Extensions.Views.Training.Courses

    Public Class Course
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property CourseCode As String
        Public Property CourseName As String
        Public Property CourseNameAlternate As String
        Public Property SubjectID As Integer
        Public Property SubjectName As String
        Public Property SubjectNameAlternate As String
        Public Property Certified As Boolean
        Public Property CourseGoals As String
        Public Property Notes As String
        Public Property ExternalCourse As Boolean
        Public Property OnJob As Boolean
        ''' <summary>
        ''' Raw document bytes; CourseDocumentType sits beside them because the byte array alone
        ''' carries no format.
        ''' </summary>
        Public Property CourseDocument As Byte()
        Public Property CourseDocumentType As String
        Public Property Duration As Nullable(Of Decimal)
        Public Property Cost As Nullable(Of Decimal)
    End Class
End Namespace
