' Holds one bank branch together with its Bank, ExternalInterface and Property references and the
' collections of records that point back to it. It carries ClusterCode, PropertyCode and
' BankBranchCode, the same three codes that BankBranchesArray repeats. Each collection starts as
' an empty HashSet, so a new branch accepts Add calls before anything assigns the property.
' Assigning one of these properties later replaces the whole set.
Namespace Daltedex.Entities
Public Class BankBranch

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property BankBranchCode As String

    Public Property BankBranchName As String

    Public Property BankBranchNameAlternate As String

    Public Property BankCode As String

    Public Property InterfaceCode As String

    Public Property BankAccountNumber As String

    Public Property BankPropertyCode As String

    Public Property IBAN As String

    Public Overridable Property Bank As Bank

    Public Overridable Property ExternalInterface As ExternalInterface

    Public Overridable Property [Property] As [Property]

    Public Overridable Property BankBranchesArrays As ICollection(Of BankBranchesArray) = New HashSet(Of BankBranchesArray)

    Public Overridable Property EmployeeBanks As ICollection(Of EmployeeBank) = New HashSet(Of EmployeeBank)

    Public Overridable Property MonthlyPayrolls As ICollection(Of MonthlyPayroll) = New HashSet(Of MonthlyPayroll)

    ''' <summary>
    ''' PayrollSetups_TerminationBankBranchCode, PayrollSetups_CashBankBranchCode and
    ''' PayrollSetups_CheckBankBranchCode are three separate sets of the same type, so adding a
    ''' setup to one leaves the other two unchanged.
    ''' </summary>
    Public Overridable Property PayrollSetups_TerminationBankBranchCode As ICollection(Of PayrollSetup) = New HashSet(Of PayrollSetup)

    Public Overridable Property MonthlyPayrollBankTransfers As ICollection(Of MonthlyPayrollBankTransfer) = New HashSet(Of MonthlyPayrollBankTransfer)

    Public Overridable Property PayrollSetups_CashBankBranchCode As ICollection(Of PayrollSetup) = New HashSet(Of PayrollSetup)

    Public Overridable Property PayrollSetups_CheckBankBranchCode As ICollection(Of PayrollSetup) = New HashSet(Of PayrollSetup)

End Class
End Namespace
