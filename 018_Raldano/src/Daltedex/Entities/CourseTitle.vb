Namespace Daltedex.Entities
''' <summary>
''' Entity for one training course title, identified by its Progressive number.
''' </summary>
Public Class CourseTitle
    Public Property Progressive As Integer
End Class
End Namespace
