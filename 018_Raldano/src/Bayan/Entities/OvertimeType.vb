' Describes an overtime type for a cluster and property, carrying its code, names, rate and an
' optional rate divisor.
Namespace Bayan.Entities

Public Class OvertimeType

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property OTTypeCode As String
    Public Property OTTypeName As String
    Public Property OTTypeNameAlternate As String
    Public Property OTRate As Decimal

    Public Overridable Property [Property] As [Property]
    ''' <summary>
    ''' Starts as an empty set, so a new instance can be added to without a null check.
    ''' </summary>
    Public Overridable Property Overtimes As ICollection(Of Overtime) = New HashSet(Of Overtime)

    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.Overtime.vb.
    Public Property DivideRateBy As Nullable(Of Decimal)
End Class

End Namespace
