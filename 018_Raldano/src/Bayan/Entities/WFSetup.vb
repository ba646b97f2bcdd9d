' Holds per-property workflow settings: a flag for whether ticket requests are included in
' vacation requests, and the percent and day limits placed on advances.
Namespace Bayan.Entities
    Public Class WFSetup

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        '--- Special pay rules
        Public Property IncludeTicketRequestInVacationRequest As Boolean = False
        '--- Staff advancements rules
        Public Property AdvanceMaximumPercent As Decimal?
        Public Property AdvanceMaximumPercentWithLoans As Decimal?
        ''' <summary>
        ''' AdvanceMinimumDay and AdvanceMaximumDay are independent nullable values, and nothing in
        ''' this class checks that the minimum is not above the maximum.
        ''' </summary>
        Public Property AdvanceMinimumDay As Int32?
        Public Property AdvanceMaximumDay As Int32?
        Public Overridable Property [Property] As [Property]
    End Class
End Namespace
