' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/StatusChange/TicketChangeDetails.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.StatusChange
Public Class TicketChangeDetails
    Property ClusterCode As String
    Property PropertyCode As String
    Property RequestID As Integer
    Property EmployeeNumber As String
    Property DependantName As String
    Property DependantNumber As String
    ''' <summary>
    ''' New and old values sit on one row, so the change is readable without a join.
    ''' </summary>
    Property MonthsPerTicketEntitlementsNew As Integer
    Property MonthsPerTicketEntitlementsOld As Integer
End Class
End Namespace
