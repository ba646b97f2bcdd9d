' An error code, stored as a Short, with its descriptions per cluster. The log entries and the
' session arrays that cite the code gather in two collections, and both start empty.
Imports System
Imports System.Collections.Generic

Namespace Daltedex.Entities
Partial Public Class TKError
    Public Property ClusterCode As String
    Public Property TKErrorCode As Short
    Public Property TKErrorDescription As String
    Public Property TKErrorDescriptionAlternate As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property TKErrorLogs As ICollection(Of TKErrorLog) = New HashSet(Of TKErrorLog)
    Public Overridable Property TKErrorsArrays As ICollection(Of TKErrorsArray) = New HashSet(Of TKErrorsArray)

End Class
End Namespace
