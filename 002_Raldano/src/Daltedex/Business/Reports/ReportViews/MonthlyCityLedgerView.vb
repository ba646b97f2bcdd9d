' An employee row for the monthly city ledger report. It adds a document number, notes, the ledger
' amount and basic salary, plus the currency name and format for display.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business.HR.ListViews

Namespace Daltedex.Business.Reports.ReportViews


    Public Class MonthlyCityLedgerView
        Inherits EmployeeView

        Public Property CurrencyName As String
        Public Property CurrencyFormat As String
        Public Property DocumentNumber As String
        Public Property Notes As String
        Public Property CityLedgerAmount As Decimal
        Public Property BasicSalary As Decimal

    End Class

End Namespace
