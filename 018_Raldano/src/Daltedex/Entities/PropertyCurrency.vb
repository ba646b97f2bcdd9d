' Holds one currency and its exchange rate for a property, with navigation to both.
Imports System

Namespace Daltedex.Entities


Public Class PropertyCurrency
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CurrencyCode As String
    ''' <summary>
    ''' A Double, unlike the Decimal AllowanceAmount, so conversions go through binary floating
    ''' point.
    ''' </summary>
    Public Property ExchangeRate As Double
    Public Overridable Property [Property] As [Property]
    Public Overridable Property Currency As Currency

    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/HR/HR.BayanLineHelpers.vb.
    Public Property DefaultExchangeRate As Boolean
End Class


End Namespace
