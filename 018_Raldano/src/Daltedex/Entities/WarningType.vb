' Defines a warning type of one property, named in main and alternate forms, and lists the
' employee warnings of that type.
Imports System.Collections.Generic

Namespace Daltedex.Entities
Public Class WarningType
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property WarningTypeCode As String 

    Public Property WarningTypeName As String 

    Public Property WarningTypeNameAlternate As String 
    Public Overridable Property [Property] As [Property]
    Public Overridable Property EmployeeWarnings As ICollection(Of EmployeeWarning) = New HashSet(Of EmployeeWarning)
End Class
End Namespace
