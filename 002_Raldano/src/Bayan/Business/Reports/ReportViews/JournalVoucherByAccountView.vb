' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/JournalVoucherByAccountView.vb (the sibling line's report view), in the Bayan types.
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping

Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' One journal voucher line for an account in a pay month, with currency details for formatting its
''' amounts.
''' </summary>
Public Class JournalVoucherByAccountView

#Region "Properties"
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CurrencyCode As String
    Public Property CurrencyName As String
    Public Property CurrencyFormat As String

    Public Property AccountNumber As String
    Public Property AccountName As String
    Public Property RecordDescription As String
    ''' <summary>
    ''' Both sides are nullable, so a line can leave one side as Nothing instead of 0.
    ''' </summary>
    Public Property DBAmount As Nullable(Of Decimal)
    Public Property CRAmount As Nullable(Of Decimal)
    Public Property PayMonth As String
    Public Property TValues As String
    ''' <summary>
    ''' The list of TCode items sits beside the flat TValues string and the T0Code to T5Code
    ''' columns, and the class does not keep them in sync.
    ''' </summary>
    Public Property TCodes As List(Of TCode)
    Public Property T0Code As String
    Public Property T1Code As String
    Public Property T2Code As String
    Public Property T3Code As String
    Public Property T4Code As String
    Public Property T5Code As String


#End Region


End Class
End Namespace
