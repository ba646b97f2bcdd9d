' One prepayment of an employee for a pay month, tied to a vacation's dates, a SuspensionID and a
' WFRequestID, with its amount and a calculated flag.
Namespace Bayan.Entities.Extensions.Views.HR.Transactions
    Public Class Prepayment

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property PrepaymentID As Integer
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' The pay month is kept as a string, not a date.
        ''' </summary>
        Public Property PayMonth As String
        Public Property VacationStartDate As Date
        Public Property VacationEndDate As Date
        Public Property ExpectedReturnDate As Date
        ''' <summary>
        ''' The only nullable date here, so the actual return can stay unset while the other three
        ''' dates always hold a value.
        ''' </summary>
        Public Property ActualReturnDate As Date?
        Public Property SuspensionID As Integer
        Public Property WFRequestID As Integer
        Public Property Calculated As Boolean
        Public Property PrepaymentAmount As Decimal
    End Class
End Namespace
