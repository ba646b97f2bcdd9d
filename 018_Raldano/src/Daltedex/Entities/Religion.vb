' Names a religion per cluster with an interface code and collects the employees that refer to it.
Namespace Daltedex.Entities
Public Class Religion
    ''' <summary>
    ''' Sets Employees to an empty HashSet so that enumerating or adding on a new object does not
    ''' fail on Nothing.
    ''' </summary>
    Public Sub New()
        Me.Employees = New HashSet(Of Employee)
    End Sub

    Public Property ClusterCode As String
    Public Property ReligionCode As String
    Public Property ReligionName As String
    Public Property ReligionNameAlternate As String
    Public Property InterfaceCode As String
    Public Overridable Property Employees As ICollection(Of Employee)
End Class
End Namespace
