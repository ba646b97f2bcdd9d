''' <summary>
''' Describes the current session's context: the user's identity and permission group, menu rights
''' and flags as key/value pairs, the company, cluster, property and brand codes, the GMT offset and
''' the default page size.
''' </summary>
Public Interface ICurrentInfo

    Property UserID As Integer
    Property UserName As String
    Property PermissionGroupName As String

    Property UserMenuRights As List(Of KeyValuePair(Of String, String))

    Property UserFlags As List(Of KeyValuePair(Of String, String))

    Property CompanyCode As String
    Property ClusterCode As String
    Property PropertyCode As String
    Property BrandID As Integer
    Property DefaultProperties() As List(Of String)
    Property GMTOffset() As Integer
    Property DefaultPageSize() As Integer

End Interface
