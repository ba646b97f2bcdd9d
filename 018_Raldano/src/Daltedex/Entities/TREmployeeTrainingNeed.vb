' Names a course an employee needs, with a nullable AppraisalDate, and links to that employee and
' that course.
Namespace Daltedex.Entities
Partial Public Class TREmployeeTrainingNeed
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property CourseCode As String
    Public Property AppraisalDate As Nullable(Of Date)

    Public Overridable Property Employee As Employee
    Public Overridable Property TRCours As TRCours

End Class
End Namespace
