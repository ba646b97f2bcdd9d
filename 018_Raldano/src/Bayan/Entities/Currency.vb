Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
''' <summary>
''' Holds a currency within a cluster, together with the number of decimal places its amounts use.
''' </summary>
Public Class Currency

    Public Property ClusterCode As String

    Public Property CurrencyCode As String

    Public Property CurrencyName As String

    Public Property CurrencyNameAlternate As String

    ''' <summary>
    ''' This count drives FormatString: 2 gives "#,##0.00", while 0 leaves the string ending in a
    ''' bare "#,##0." with no digits after the dot.
    ''' </summary>
    Public Property CurrencyDecimals As Integer

    Public Overridable Property Cluster As Cluster

    ''' <summary>
    ''' Every collection here starts as an empty HashSet, so a new Currency can be enumerated or
    ''' added to before Entity Framework loads anything. Overridable lets Entity Framework proxies
    ''' lazy-load them.
    ''' </summary>
    Public Overridable Property Countries As ICollection(Of Country) = New HashSet(Of Country)

    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)

    Public Overridable Property MonthlyExchangeRates As ICollection(Of MonthlyExchangeRate) = New HashSet(Of MonthlyExchangeRate)

    Public Overridable Property MonthlyPayrolls As ICollection(Of MonthlyPayroll) = New HashSet(Of MonthlyPayroll)

    Public Overridable Property PayrollSetups As ICollection(Of PayrollSetup) = New HashSet(Of PayrollSetup)

    Public Overridable Property PropertyCurrencies As ICollection(Of PropertyCurrency) = New HashSet(Of PropertyCurrency)

    Public Overridable Property BOVoucherDetails As ICollection(Of BOVoucherDetail) = New HashSet(Of BOVoucherDetail)

    ''' <summary>
    ''' Builds a custom numeric format from CurrencyDecimals, for example 2 gives "#,##0.00" and 3
    ''' gives "#,##0.000".
    ''' </summary>
    Public ReadOnly Property FormatString()

        Get
            ' A negative CurrencyDecimals makes PadRight throw ArgumentOutOfRangeException; the
            ' "0" string is converted to a Char.
            Return "#,##0." & "".PadRight(CurrencyDecimals, "0")
        End Get

    End Property

End Class
End Namespace
