' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/TerminationRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow
Public Class TerminationRequest
    Property ClusterCode As String
    Property PropertyCode As String
    Property RequestID As Integer
    Property EmployeeNumber As String
    Property RequestDate As Date
    ''' <summary>
    ''' TerminationDate and InformDate may be Nothing; RequestDate is a non-nullable Date, so it
    ''' always holds a value.
    ''' </summary>
    Property TerminationDate As Date?
    Property InformDate As Date?
    Property Description As String
    Property TerminationReasonCode As String
    Property TerminationReasonName As String
    Property TerminationReasonNameAlternate As String
    Property EligibleForRehiring As Boolean
    Property Voluntary As Boolean
    Property InternalRelocation As Boolean
    Property ExternalRelocation As Boolean
End Class
End Namespace
