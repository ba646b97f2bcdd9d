' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/StatusChange/AllowanceChangeDetails.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.StatusChange
Public Class AllowanceChangeDetails
    Public Property ClusterCode As String 
    public Property PropertyCode As String 
    public Property RequestID As Integer 
    public Property EmployeeNumber As String 
    public Property AllowanceCode As String 
    public Property AllowanceName As String 
    public Property AllowanceNameAlternate As String 
    ''' <summary>
    ''' Old, increase and new amounts are stored separately; nothing here derives one from the
    ''' others.
    ''' </summary>
    public Property AllowanceAmountOld As Decimal 
    public Property AllowanceIncreaseAmount As Decimal 
    public Property AllwoanceAmountNew As Decimal 
End Class
End Namespace
