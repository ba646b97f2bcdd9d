' Describes one MIClass under a cluster and property and lists its employees, age-based share rows
' (MIClassAge), dependant share rows (MIClassDependant) and exception rules (MIClassException).
' Each collection starts as an empty HashSet.
Imports System.Collections.Generic

Namespace Daltedex.Entities
Public Class MIClass

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property MIClassCode As String
    Public Property MIClassName As String
    Public Property MIClassNameAlternate As String

    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)
    Public Overridable Property MIClassAges As ICollection(Of MIClassAge) = New HashSet(Of MIClassAge)
    Public Overridable Property MIClassDependants As ICollection(Of MIClassDependant) = New HashSet(Of MIClassDependant)


    ''' <summary>
    ''' Without an access modifier these class properties are Public, the same as the ones above.
    ''' </summary>
    Overridable Property [Property] As [Property]
    Overridable Property MIClassExceptions As ICollection(Of MIClassException) = New HashSet(Of MIClassException)

End Class
End Namespace
