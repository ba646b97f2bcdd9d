' Holds one employee row of a monthly employer contribution report, with local and expat share
' amounts, two share percents, a record status and a currency format.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.HR.ListViews

Namespace Bayan.Business.Reports.ReportViews


    Public Class MonthlyEmployerContributionView
        Inherits EmployeeView

        ''' <summary>
        ''' Pay month is text, not a date, so sorting by it follows string order.
        ''' </summary>
        Public Property PayMonth As String
        Public Property RecordStatus As String
        Public Property CurrencyFormat As String
        Public Property LocalEmployerShareAmount As Decimal
        Public Property ExpatEmployerShareAmount As Decimal
        Public Property EmployerSharePercent As Decimal
        Public Property SSEmployerSharePercentForeigner As Decimal

    End Class

End Namespace
