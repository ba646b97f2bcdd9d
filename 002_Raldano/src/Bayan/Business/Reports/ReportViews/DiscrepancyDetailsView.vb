' Plain data row with cluster, property, employee, pay month and type identifiers, plus a current
' salary total and count.
Namespace Bayan.Business.Reports.ReportViews
Public Class DiscrepancyDetailsView

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property EmployeeName As String
    Public Property PayMonth As String
    Public Property TypeCode As String
    Public Property TypeName As String
    Public Property CurrencyFormat As String
    ''' <summary>
    ''' Decimal keeps exact money values and reads zero when unset.
    ''' </summary>
    Public Property CurrentSalaries As Decimal
    Public Property CurrentCount As Integer

End Class
End Namespace
