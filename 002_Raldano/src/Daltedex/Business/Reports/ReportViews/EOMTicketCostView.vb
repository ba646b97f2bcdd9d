' Plain data holder for one report row of ticket amounts and balances, extending the members
' inherited from EmployeeView.
Namespace Daltedex.Business.Reports.ReportViews
Public Class EOMTicketCostView
    Inherits EmployeeView

#Region "Properties"

    Public Property RecordTypeCode As String
    Public Property RecordTypeName As String
    ''' <summary>
    ''' Nullable amounts: Nothing means absent, and any sum using a Nothing operand yields Nothing.
    ''' </summary>
    Public Property TicketAmount As Nullable(Of Decimal)
    Public Property OpenBalance As Nullable(Of Decimal)
    Public Property CloseBalance As Nullable(Of Decimal)
    Public Property Added As Nullable(Of Decimal)
    Public Property Taken As Nullable(Of Decimal)
    Public Property Adjust As Nullable(Of Decimal)
    Public Property AgeGroupCode As String
    Public Property AgeGroupName As String

    Public Property MasterCurrencyFormat As String


#End Region

End Class
End Namespace
