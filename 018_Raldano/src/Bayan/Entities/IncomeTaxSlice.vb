' A numbered income tax slice per cluster and property, for one employee type and payment
' duration, pairing a slice amount with a tax percent and linking those records.
Namespace Bayan.Entities
Public Class IncomeTaxSlice

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property SliceNumber As Integer

    Public Property EmployeeTypeCode As String

    Public Property SliceAmount As Decimal

    Public Property TaxPercent As Decimal

    Public Property PaymentDurationCode As String

    Public Overridable Property EmployeeType As EmployeeType

    Public Overridable Property [Property] As [Property]

    Public Overridable Property PaymentDuration As PaymentDuration

End Class
End Namespace
