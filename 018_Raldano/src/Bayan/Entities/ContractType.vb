' Defines a contract type for a cluster and property: its code, names, optional start and end
' dates, optional duration, an interface code, and the employees holding it.
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
Public Class ContractType

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property ContractCode As String

    Public Property ContractName As String

    Public Property ContractNameAlternate As String

    ''' <summary>
    ''' The dates and Duration are nullable, so a contract type may leave any of them unset.
    ''' </summary>
    Public Property StartDate As Date?

    Public Property EndDate As Date?

    Public Property Duration As Decimal?

    Public Property InterfaceCode As String

    Public Overridable Property [Property] As [Property]

    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)

End Class
End Namespace
