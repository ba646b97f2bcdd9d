' Describes one month days mode at cluster level and lists the MainSetup rows that use it through
' their MonthDaysModeCode.
Imports System.Collections.Generic

Namespace Daltedex.Entities
Public Class MonthDaysMode

    Public Property ClusterCode As String
    Public Property MonthDaysModeCode As String
    Public Property MonthDaysModeName As String
    Public Property MonthDaysModeNameAlternate As String

    ''' <summary>
    ''' Without an access modifier this class property is Public.
    ''' </summary>
    Overridable Property Cluster As Cluster

    Public Overridable Property MainSetups As ICollection(Of MainSetup) = New HashSet(Of MainSetup)

End Class
End Namespace
