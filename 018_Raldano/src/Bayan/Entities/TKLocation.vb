' Describes a location's database connection and master address, the properties it covers and its
' AutoPostTime rows. The two child classes point back to TKLocation and repeat its ClusterCode and
' LocationID. TKLocation starts its three collections empty through property initializers.
Namespace Bayan.Entities
Public Class TKLocation

    Public Property ClusterCode As String

    Public Property LocationID As Integer

    Public Property LocationName As String

    Public Property LocationNameAlternate As String

    Public Property DatabaseServerName As String

    Public Property DatabaseName As String

    Public Property DatabaseLoginName As String

    Public Property DatabaseLoginPassword As String

    Public Property MasterIPAddress As String

    ''' <summary>
    ''' MasterIPPortNumber is nullable, so Nothing means no port is set. The other connection values
    ''' are plain strings.
    ''' </summary>
    Public Property MasterIPPortNumber As Nullable(Of Integer)

    '''<Summary>
    ''' Navigation Properties
    '''</Summary>
    Public Overridable Property Cluster As Cluster

    Public Overridable Property TKDevices As ICollection(Of TKDevice) = New HashSet(Of TKDevice)

    Public Overridable Property TKLocationProperties As ICollection(Of TKLocationProperty) = New HashSet(Of TKLocationProperty)

    Public Overridable Property TKLocationAutoPostTimes As ICollection(Of TKLocationAutoPostTime) = New HashSet(Of TKLocationAutoPostTime)

End Class

Public Class TKLocationAutoPostTime

    Public Property ClusterCode As String

    Public Property LocationID As Integer

    ''' <summary>
    ''' AutoPostTime is a non-nullable TimeSpan, so an unset row reads TimeSpan.Zero.
    ''' </summary>
    Public Property AutoPostTime As TimeSpan

    '''<Summary>
    ''' Navigation Properties
    '''</Summary>
    Public Overridable Property TKLocation As TKLocation

End Class

''' <summary>
''' Links one location to one property by PropertyCode. [Property] is bracketed because Property is
''' a Visual Basic keyword.
''' </summary>
Public Class TKLocationProperty

    Public Property ClusterCode As String

    Public Property LocationID As Integer

    Public Property PropertyCode As String

    '''<Summary>
    ''' Navigation Properties
    '''</Summary>
    Public Overridable Property [Property] As [Property]

    Public Overridable Property TKLocation As TKLocation

End Class
End Namespace
