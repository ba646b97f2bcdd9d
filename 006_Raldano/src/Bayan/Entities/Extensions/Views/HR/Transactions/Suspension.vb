' A suspension of one employee, keyed by cluster, property and SuspensionID, with a required start
' date.
Namespace Bayan.Entities.Extensions.Views.HR.Transactions

    Public Class Suspension

        Public Property ClusterCode As String
        Public Property PropertyCode As String

        Public Property SuspensionID As Integer

        Public Property EmployeeNumber As String
        Public Property StartDate As System.DateTime
        ''' <summary>
        ''' Nullable, so Nothing leaves the suspension with no end date.
        ''' </summary>
        Public Property EndDate As Nullable(Of System.DateTime)

    End Class
End Namespace
