' Holds a property code and pay month with a first and last date; nothing checks their order.
Namespace Daltedex.Business.Reports

    Public Class PayRollMonthView

        Public Property PropertyCode As String
        Public Property PayMonth As String
        Public Property FirstDate As Date
        Public Property LastDate As Date

    End Class
End Namespace
