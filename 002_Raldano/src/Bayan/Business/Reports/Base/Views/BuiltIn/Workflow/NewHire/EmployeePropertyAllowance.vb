' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/NewHire/EmployeePropertyAllowance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow.NewHire
Public Class EmployeePropertyAllowance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property AllowanceCode As String
    Public Property AllowanceName As String
    Public Property AllowanceNameAlternate As String
    ''' <summary>
    ''' Decimal keeps exact currency values; an unset amount reads as 0, not missing.
    ''' </summary>
    Public Property AllowanceAmount As Decimal
    Public Property Inkind As Boolean
End Class
End Namespace
