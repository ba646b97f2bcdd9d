Imports Raldano.Bayan.Domains
Imports Raldano.Static.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Employee.EmployementInformation
''' <summary>
''' Lists one allowance under a contract for a cluster and property. AllowanceAmount is nullable, so
''' an unset amount stays Nothing rather than 0, and code that totals amounts has to decide how to
''' treat Nothing. Selected starts as False.
''' </summary>
Public Class ContractAllowance

    ''' <summary>
    ''' Gets or Sets the cluster code
    ''' </summary>
    Public Property ClusterCode As String

    ''' <summary>
    ''' Gets or Sets the property code
    ''' </summary>
    Public Property PropertyCode As String

    ''' <summary>
    ''' Gets or Sets Contract Code
    ''' </summary>
    Public Property ContractCode As String

    ''' <summary>
    ''' Gets or Sets the allowance code
    ''' </summary>
    Public Property AllowanceCode As String

    ''' <summary>
    ''' Gets or Sets the Allowance Name
    ''' </summary>
    Public Property AllowanceName As String
    ''' <summary>
    ''' Gets or Sets the allowance name in the alternate language
    ''' </summary>
    Public Property AllowanceNameAlternate As String
    ''' <summary>
    ''' Gets or Sets the Allowance Type Name
    ''' </summary>
    Public Property AllowanceTypeName As String

    ''' <summary>
    ''' Gets or Sets the Allowance Amount
    ''' </summary>
    ''' <value>represents the allowance amount</value>
    Public Property AllowanceAmount As Nullable(Of Decimal)

    ''' <summary>
    ''' Gets or Sets the Selected Flag
    ''' </summary>
    Public Property Selected As Boolean
End Class
End Namespace
