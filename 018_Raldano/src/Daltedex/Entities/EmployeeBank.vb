' Holds one employee's bank transfer setup: the destination account details, an optional transfer
' amount, an active flag and an optional link to a workflow request.
Namespace Daltedex.Entities
Public Class EmployeeBank
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property TransferID As Int32
    Public Property EmployeeNumber As String
    Public Property BankBranchCode As String
    Public Property BankAccountNumber As String
    Public Property BeneficiaryName As String
    Public Property SwiftCode As String
    Public Property TransferAmount As Nullable(Of Decimal)
    ''' <summary>
    ''' Starts as True, so a new instance counts as active until it is set otherwise.
    ''' </summary>
    Public Property Active As Boolean = True
    Public Property WFRequestID As Nullable(Of Int64)
    Public Property IBAN As String
    Public Overridable Property Employee As Employee
    Public Overridable Property WFRequest As WFRequest
    Public Overridable Property BankBranch As BankBranch
    ''' <summary>
    ''' Whether this bank transfer is active, read from Active.
    ''' </summary>
    Public ReadOnly Property IsActive As Boolean
        Get
            ' Has no logic of its own: it mirrors Active and cannot be set.
            Return Active
        End Get
    End Property
End Class
End Namespace
