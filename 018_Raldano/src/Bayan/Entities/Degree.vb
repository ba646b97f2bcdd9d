' Describes a degree in a cluster with its names and an interface code, and links it to employee
' degrees and the session arrays that list it.
Namespace Bayan.Entities
Public Class Degree

#Region "Columns Mapping"
    Public Property ClusterCode As String

    Public Property DegreeCode As String
    Public Property DegreeName As String
    Public Property DegreeNameAlternate As String

    Public Property IntefaceCode As String
#End Region

#Region "Relationship Mapping"
    Public Overridable Property Cluster As Cluster

    Public Overridable Property EmployeeDegrees As ICollection(Of EmployeeDegree) = New HashSet(Of EmployeeDegree)

    ''' <summary>
    ''' DegreesArrays holds the session-tagged rows that name this degree.
    ''' </summary>
    Public Overridable Property DegreesArrays As ICollection(Of DegreesArray) = New HashSet(Of DegreesArray)

#End Region
End Class
End Namespace
