' Defines a warning reason of one property, with names and descriptions in main and alternate
' forms. It lists the employee warnings that cite this reason.
Imports System.Collections.Generic

Namespace Daltedex.Entities
Public Class WarningReason
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property WarningReasonCode As String 

    Public Property WarningReasonName As String 

    Public Property WarningReasonNameAlternate As String 

    Public Property ReasonDescription As String 

    Public Property ReasonDescriptionAlternate As String 
    Public Overridable Property [Property] As [Property]
    Public Overridable Property EmployeeWarnings As ICollection(Of EmployeeWarning) = New HashSet(Of EmployeeWarning)
End Class
End Namespace
