' Links a country code in a cluster to one interface code, with a back reference to the Country.
Namespace Bayan.Entities
Public Class CountryInterfaceCode

    Public Property CountryCode As String

    Public Property InterfaceCode As String

    Public Property ClusterCode As String

    Public Overridable Property Country As Country

End Class
End Namespace
