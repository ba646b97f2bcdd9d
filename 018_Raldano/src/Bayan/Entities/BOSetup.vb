' Holds per-property BO settings: a system code and path, account numbers for net salary,
' unclaimed wages, voucher difference and wages receivable, a T-codes string, and three voucher
' switches.
Namespace Bayan.Entities
Public Class BOSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property BOSystemCode As String
    Public Property BOSystemPath As String
    Public Property NetSalaryAccountNumber As String
    Public Property NetSalaryTValues As String
    Public Property UnclaimedWagesAccountNumber As String
    Public Property UnclaimedWagesTValues As String
    ''' <summary>
    ''' Unlike the net salary and unclaimed wages accounts above, the voucher difference account has
    ''' no paired T-values column.
    ''' </summary>
    Public Property VouchDifferenceAccountNumber As String
    Public Property TCodes As String
    ''' <summary>
    ''' These three switches start False on a new instance, so a setup created in code has them off
    ''' until they are set.
    ''' </summary>
    Public Property GenerateVouchersByEmployeeType As Boolean = False
    Public Property ExcludeTerminatedEmployeesFromPayrollVoucher As Boolean = False
    Public Property ExportWorkingHoursInPayrollVoucher As Boolean = False
    Public Property WagesReceivableAccountNumber As String
    ''' <summary>
    ''' Four BOAccount references follow; three are named after account columns, and BOAccount3
    ''' carries a plain numbered name.
    ''' </summary>
    Public Overridable Property NetSalaryAccountAccount As BOAccount
    Public Overridable Property UnclaimedWagesAccount As BOAccount
    Public Overridable Property VouchDifferenceAccount As BOAccount
    Public Overridable Property [Property] As [Property]
    Public Overridable Property BOAccount3 As BOAccount
End Class
End Namespace
