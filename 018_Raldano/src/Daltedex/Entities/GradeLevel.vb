' Describes one grade level under a cluster and property and lists the grades, vacation
' entitlements and extra vacation entitlements that refer to it.
Namespace Daltedex.Entities
Partial Public Class GradeLevel

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property LevelCode As String
    Public Property LevelName As String
    Public Property LevelNameAlternate As String

    ''' <summary>
    ''' The empty parentheses declare no parameters, so this is an ordinary property; it starts as
    ''' an empty HashSet.
    ''' </summary>
    Public Overridable Property Grades() As ICollection(Of Grade) = New HashSet(Of Grade)

    Public Overridable Property VacationEntitlements() As ICollection(Of VacationEntitlement) = New HashSet(Of VacationEntitlement)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property VacationEntitlementsExtras() As ICollection(Of VacationEntitlementsExtra) = New HashSet(Of VacationEntitlementsExtra)

End Class
End Namespace
