Imports Raldano.Bayan.Domains
Imports Raldano.Static.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Employee.Bank
''' <summary>
''' Describes one bank entry that can point to another through ParentBankCode. Nothing here checks
''' that the parent exists or that the chain ends, so code walking the hierarchy should guard
''' against missing codes and loops. BankType holds the enum's zero value until set.
''' </summary>
Public Class HirarchicalBank

#Region "Basic Properties"

    ''' <summary>
    ''' Gets or Sets the Cluster Code
    ''' </summary>
    Public Property ClusterCode As String

    ''' <summary>
    ''' Gets or Sets the Property Code
    ''' </summary>
    Public Property PropertyCode As String

    ''' <summary>
    ''' Gets or Sets the Bank Code
    ''' </summary>
    Public Property BankCode As String

    ''' <summary>
    ''' Gets or sets the Bank Name
    ''' </summary>
    Public Property BankName As String

    ''' <summary>
    ''' Gets or Sets the Bank Name Alternate
    ''' </summary>
    Public Property BankNameAlternate As String

    ''' <summary>
    ''' Gets or Sets the Parent Bank Code
    ''' </summary>
    Public Property ParentBankCode As String

    ''' <summary>
    ''' Gets or Sets the Original Bank Code
    ''' </summary>
    Public Property OriginalBankCode As String

    ''' <summary>
    ''' Gets or Sets the Bank Type
    ''' </summary>
    Public Property BankType As Constants.BankTypes

    ''' <summary>
    ''' Gets or Sets the Interface Code
    ''' </summary>
    Public Property InterfaceCode As String

    ''' <summary>
    ''' Gets or Sets the Bank Account Number
    ''' </summary>
    Public Property BankAcountNumber As String

    ''' <summary>
    ''' Gets or Sets the Bank Property Code
    ''' </summary>
    Public Property BankPropertyCode As String

    ''' <summary>
    ''' Gets or Sets the IBAN
    ''' </summary>
    Public Property IBAN As String

#End Region

End Class
End Namespace
