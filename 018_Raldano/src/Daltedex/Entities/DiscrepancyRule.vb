Namespace Daltedex.Entities
Public Class DiscrepancyRule

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property DiscrepancyTypeID As Int32
    Public Property VacationTypeCode As String
    Public Property DeductionCode As String
    ''' <summary>
    ''' Nullable, so a rule may have no default tolerance. Check HasValue before reading Value,
    ''' which throws when empty.
    ''' </summary>
    Public Property DefaultTolerance As Nullable(Of Int32)

    Public Overridable Property Deduction As Deduction
    Public Overridable Property [Property] As [Property]
    Public Overridable Property VacationType As VacationType
    Public Overridable Property DiscrepancyType As DiscrepancyType

    ''' <summary>
    ''' Read and written by attendance code; not a column of the store table.
    ''' </summary>
    Public Property CodeDiscrepancy As String
End Class
End Namespace
