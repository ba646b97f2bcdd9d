' Describes one recurring allowance for an employee. It holds the code, amount, date range, daily
' flag and dependant details.
Namespace Daltedex.Entities.Extensions.AnonymousTypes
    Public Class RecurringAllowance
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property AllowanceCode As String
        Public Property AllowanceAmount As Decimal
        ''' <summary>
        ''' StartDate and EndDate are nullable, so either bound may be absent.
        ''' </summary>
        Public Property StartDate As Date?
        Public Property EndDate As Date?
        ''' <summary>
        ''' Boolean? has three states: True, False and Nothing.
        ''' </summary>
        Public Property Daily As Boolean?
        Public Property DependantCount As Integer
        Public Property IsSchoolingAllowance As Boolean
        Public Property IncludedDependants As String
    End Class
End Namespace
