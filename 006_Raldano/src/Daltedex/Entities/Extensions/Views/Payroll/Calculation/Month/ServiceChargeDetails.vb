' Summarizes the service charge for one pay month of a property: the total amount, the sum of
' points and the number of employees with points. PayMonth is kept as text.
Namespace Daltedex.Entities.Extensions.Views.Payroll.Calculation.Month

    Public Class ServiceChargeDetails

#Region "Properties"

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property PayMonth As String
        Public Property ServiceChargeAmount As Decimal
        Public Property TotalServiceChargePoints As Decimal
        Public Property EmployeesWithServiceChargePointsCount As Integer

#End Region

    End Class

End Namespace
