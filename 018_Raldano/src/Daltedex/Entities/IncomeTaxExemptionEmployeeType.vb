' Links one income tax exemption type to one employee type through ExemptionTypeID and
' EmployeeTypeCode under a cluster and property.
Namespace Daltedex.Entities
Partial Public Class IncomeTaxExemptionEmployeeType
    Public Property ClusterCode As String
    Public Property ExemptionTypeID As Integer
    Public Property PropertyCode As String
    Public Property EmployeeTypeCode As String

    Public Overridable Property EmployeeType As EmployeeType

    Public Overridable Property IncomeTaxExemptionType As IncomeTaxExemptionType

End Class
End Namespace
