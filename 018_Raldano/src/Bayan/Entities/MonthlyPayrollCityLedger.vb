' An employee's city ledger charge for a pay month, identified by a document number, with an
' amount and free-text notes, linked to the monthly payroll row.
Namespace Bayan.Entities
Public Class MonthlyPayrollCityLedger

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property DocumentNumber As String
    Public Property CityLedgerAmount As Nullable(Of Decimal)
    Public Property Notes As String

    Public Overridable Property MonthlyPayroll As MonthlyPayroll
End Class

End Namespace
