' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/StatusChange/VacationEntitlement.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.StatusChange
Public Class VacationEntitlement
    Property ClusterCode As String
    Property PropertyCode As String
    Property RequestID As Integer
    Property VacationTypeCode As String
    Property VacationTypeName As String
    Property VacationTypeNameAlternate As String
    ''' <summary>
    ''' Both are Decimal, so fractional days and part-years are kept.
    ''' </summary>
    Property EntitlementDays As Decimal
    Property ServiceYears As Decimal
End Class
End Namespace
