' Holds one allowance granted to an employee: the amount, a start date, an optional end date and
' an optional tax exemption amount, with references to the allowance and the employee. A read-only
' Amount property exposes the stored amount.
Namespace Bayan.Entities
Public Class EmployeeAllowance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property AllowanceCode As String
    Public Property AllowanceAmount As Decimal
    Public Property StartDate As Date
    ''' <summary>
    ''' Nullable, so an allowance can be left without an end date.
    ''' </summary>
    Public Property EndDate As Nullable(Of Date)
    Public Property TaxExemptionAmount As Nullable(Of Decimal)
    Public Overridable Property Allowance As Allowance
    Public Overridable Property Employee As Employee
    ''' <summary>
    ''' The amount of this allowance, read from AllowanceAmount.
    ''' </summary>
    Public ReadOnly Property Amount As Decimal
        Get
            ' There is no setter here, so changing the amount means setting AllowanceAmount.
            Return AllowanceAmount
        End Get
    End Property
End Class
End Namespace
