Namespace Daltedex.Entities
''' <summary>
''' Describes a cluster-level language by code and names, linked to its Cluster and its
''' EmployeeLanguage rows.
''' </summary>
Public Class Language
    Public Property ClusterCode As String
    Public Property LanguageCode As String
    Public Property LanguageName As String
    Public Property LanguageNameAlternate As String

#Region "Navigation Properites"
    ''' <summary>
    ''' Starts as an empty set, so it is never Nothing on a new instance.
    ''' </summary>
    Public Overridable Property EmployeeLanguages As ICollection(Of EmployeeLanguage) = New HashSet(Of EmployeeLanguage)
    Public Overridable Property Cluster As Cluster

#End Region
End Class
End Namespace
