' Describes one property offered to an employee, with a nullable group ID, a Selected flag and
' EnabledForLogedinEmployee.
Namespace Bayan.Entities.Extensions.Views.Setup.Security.AuthorizedEmployee
''' <summary>
''' The brackets let the class take the Visual Basic keyword Property as its name.
''' </summary>
Public Class [Property]
    Public Property ClusterCode As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeeNumber As String
    Public Property PropertyCode As String
    Public Property PropertyName As String
    Public Property PropertyNameAlternate As String
    Public Property GroupID As Nullable(Of Integer)
    Public Property Selected As Boolean
    Public Property EnabledForLogedinEmployee As Boolean

End Class
End Namespace
