' Names one kind of external interface at cluster level and lists the ExternalInterface records of
' that kind.
Namespace Daltedex.Entities
    Public Class ExternalInterfaceType

#Region "Properties"

        ''' <summary>
        ''' There is no PropertyCode, so each type is shared by all properties of the cluster.
        ''' </summary>
        Public Property ClusterCode As String

        Public Property InterfaceTypeCode As String

        Public Property InterfaceTypeName As String

        Public Property InterfaceTypeNameAlternate As String

#End Region

#Region "Navigation Properties"

        Public Overridable Property Cluster As Cluster

        ''' <summary>
        ''' Starts as an empty HashSet, so it is never Nothing on a new instance.
        ''' </summary>
        Public Overridable Property ExternalInterfaces As ICollection(Of ExternalInterface) = New HashSet(Of ExternalInterface)

#End Region

    End Class
End Namespace
