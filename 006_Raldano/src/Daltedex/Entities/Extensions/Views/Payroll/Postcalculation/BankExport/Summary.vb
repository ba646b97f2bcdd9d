' Totals a bank export across banks and holds the per-bank Details list; the totals are plain
' properties and are not computed from that list.
Namespace Daltedex.Entities.Extensions.Views.Payroll.Postcalculation.BankExport

    Public Class Summary


#Region "Properties"

        Public Property TotalTransferAmount As Decimal
        Public Property TotalEmployeeCount As Integer
        Public Property Details As System.Collections.Generic.List(Of Details)

#End Region

    End Class

End Namespace
