' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/CurrencyView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews


''' <summary>
''' Describes one currency; CurrencyDecimals reads 0 when never set.
''' </summary>
Public Class CurrencyView

#Region "Properties"

    Public Property CurrencyCode As String

    Public Property CurrencyName As String

    Public Property CurrencyDecimals As Integer

    Public Property CurrencyFormat As String

    ' The report helpers fill and read the same four values under these shorter names.
    Public Property Code As String
        Get
            Return CurrencyCode
        End Get
        Set(value As String)
            CurrencyCode = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return CurrencyName
        End Get
        Set(value As String)
            CurrencyName = value
        End Set
    End Property

    Public Property Decimals As Integer
        Get
            Return CurrencyDecimals
        End Get
        Set(value As Integer)
            CurrencyDecimals = value
        End Set
    End Property

    Public Property NumberFormat As String
        Get
            Return CurrencyFormat
        End Get
        Set(value As String)
            CurrencyFormat = value
        End Set
    End Property

    ''' <summary>True for the payroll setup's master currency.</summary>
    Public Property IsMaster As Boolean

    ''' <summary>True for the property's local currency.</summary>
    Public Property IsLocal As Boolean

#End Region

End Class


End Namespace
