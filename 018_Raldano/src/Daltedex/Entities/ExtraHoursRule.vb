' Holds, for one discrepancy type under a cluster and property, whether its hours go to extra
' hours and to attendance hours, plus an optional default tolerance.
Namespace Daltedex.Entities
    Public Class ExtraHoursRule

#Region "Properties"

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property DiscrepancyTypeID As Integer

        ''' <summary>
        ''' The two flags are independent and both start False, so a rule may add to both, one or
        ''' neither.
        ''' </summary>
        Public Property AddtoExtraHours As Boolean = False

        Public Property AddtoAttendanceHours As Boolean = False

        ''' <summary>
        ''' Nullable, so Nothing means no default tolerance is set.
        ''' </summary>
        Public Property DefaultTolerance As Nullable(Of Integer)

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Qualified as Entities.Property to refer to the entity type rather than the Property
        ''' keyword.
        ''' </summary>
        Public Overridable Property [Property] As Entities.Property

        Public Overridable Property DiscrepancyType As Entities.DiscrepancyType

#End Region

        ''' <summary>
        ''' Read and written by attendance code; not a column of the store table.
        ''' </summary>
        Public Property CodeExtraHours As String

    End Class
End Namespace
