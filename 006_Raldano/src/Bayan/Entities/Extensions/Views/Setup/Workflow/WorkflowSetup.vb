' Holds workflow settings for one cluster and property: a ticket-in-vacation flag and two optional
' advance-day bounds.
Namespace Bayan.Entities.Extensions.Views.Setup.Workflow
    Public Class WorkflowSetup
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property IncludeTicketRequestInVacationRequest As Boolean
        ''' <summary>
        ''' Nullable, so either bound may be left unset.
        ''' </summary>
        Public Property AdvanceMinimumDay As Integer?
        Public Property AdvanceMaximumDay As Integer?

    End Class
End Namespace
