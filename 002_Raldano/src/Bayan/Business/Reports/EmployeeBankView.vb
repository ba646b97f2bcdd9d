' Holds one employee's bank details for reports, keyed by cluster, property and employee number,
' with primary and alternate bank and branch names.
Namespace Bayan.Business.Reports
Public Class EmployeeBankView
    Property ClusterCode As String
    Property PropertyCode As String
    Property EmployeeNumber As String
    Property BankBranchCode As String
    Property BankCode As String
    Property BankBranchName As String
    Property BankBranchNameAlternate As String
    Property BankName As String
    Property BankNameAlternate As String
    Property BankAccountNumber As String
End Class
End Namespace
