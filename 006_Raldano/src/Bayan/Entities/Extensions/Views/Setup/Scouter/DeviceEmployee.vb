' Data holder pairing a device number in a cluster with one employee, keyed by property code and
' employee number. It carries the property name and the employee's short, standard and full names,
' each in a main and an alternate form.
Namespace Bayan.Entities.Extensions.Views.Setup.Scouter

    Public Class DeviceEmployee
        Public Property ClusterCode As String
        Public Property DeviceNumber As Integer
        Public Property PropertyCode As String
        Public Property PropertyName As String
        Public Property PropertyNameAlternate As String
        Public Property EmployeeNumber As String
        Public Property EmployeeShortName As String
        Public Property EmployeeShortNameAlternate As String
        Public Property EmployeeStandardName As String
        Public Property EmployeeStandardNameAlternate As String
        Public Property EmployeeFullName As String
        Public Property EmployeeFullNameAlternate As String
    End Class

End Namespace
