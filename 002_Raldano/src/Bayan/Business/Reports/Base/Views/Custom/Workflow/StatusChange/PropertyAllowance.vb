' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/StatusChange/PropertyAllowance.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports.Views.Custom.Workflow.StatusChange


    Public Class PropertyAllowance
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        ''' <summary>
        ''' Decimal is not nullable, so an unset amount reads as 0, the same as a zero allowance.
        ''' </summary>
        Public Property AllowanceAmount As Decimal
    End Class
End Namespace
