' One checklist item for an employee: its integer code, names in two languages and whether it is
' checked.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
    Public Class CheckList
        Property ClusterCode() As String
        Property PropertyCode() As String
        Property EmployeeNumber() As String
        Property CLCode() As Int32
        Property CLName() As String
        Property CLNameAlternate() As String
        Property Checked() As Boolean
    End Class
End Namespace
