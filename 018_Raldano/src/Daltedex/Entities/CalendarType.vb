' A calendar type of a cluster, numbered by CalendarTypeID. MainSetup and PropertyPreference rows
' refer to it through the two collections, which start empty and are separate sets, and Cluster
' lists it in CalendarTypes.
Namespace Daltedex.Entities

Public Class CalendarType

    Public Property ClusterCode As String

    Public Property CalendarTypeID As Integer

    Public Property CalendarTypeName As String

    Public Property CalendarTypeNameAlternate As String

    ' Navigation properties
    Public Overridable Property Cluster As Cluster

    Public Overridable Property MainSetups_SystemCalendarTypeID As ICollection(Of MainSetup) = New HashSet(Of MainSetup)

    Public Overridable Property PropertyPreferences_DisplayCalendarTypeID As ICollection(Of PropertyPreference) = New HashSet(Of PropertyPreference)

End Class

End Namespace
