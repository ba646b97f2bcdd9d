' Describes one bank's share of a payroll bank export: the bank name, its branches joined into one
' string, the export file path, and the totals of amount and employees.
Namespace Daltedex.Entities.Extensions.Views.Payroll.Postcalculation.BankExport

    Public Class Details


#Region "Properties"

        Public Property BankName As String
        Public Property BankBranches As String
        Public Property FilePath As String
        Public Property TotalTransferAmount As Decimal
        Public Property TotalEmployeeCount As Integer

#End Region

    End Class

End Namespace
