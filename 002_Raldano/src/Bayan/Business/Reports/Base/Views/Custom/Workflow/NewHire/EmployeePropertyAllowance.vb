' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/NewHire/EmployeePropertyAllowance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.NewHire
''' <summary>
''' One allowance line for a new hire, keyed by cluster, property and employee number.
''' </summary>
Public Class EmployeePropertyAllowance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property AllowanceCode As String
    Public Property AllowanceName As String
    Public Property AllowanceNameAlternate As String
    ''' <summary>
    ''' Decimal, not nullable, so an unset amount reads as zero rather than empty.
    ''' </summary>
    Public Property AllowanceAmount As Decimal
    Public Property InKind As Boolean
End Class
End Namespace
