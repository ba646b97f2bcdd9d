' One recurring allowance of an employee, keyed by cluster, property, employee number and
' allowance code, with its amount, an optional date range, a daily flag and dependant details.
' TotalAmount gives it the same total property that the calculation detail lines carry.
Namespace Bayan.Entities.Extensions.Views.Payroll.Calculation
Public Class EmployeeRecurringAllowance
  Public Property ClusterCode As String
  Public Property PropertyCode As String
  Public Property EmployeeNumber As String
  Public Property AllowanceCode As String
  Public Property AllowanceAmount As Decimal
  Public Property StartDate As Date?
  Public Property EndDate As Date?
  Public Property Daily As Boolean
  Public Property DependantCount As Integer
  Public Property IsSchoolingAllowance As Boolean
  Public Property IncludedDependants As String
  Public Property AllowanceDays As Decimal
  ''' <summary>
  ''' Kept beside AllowanceAmount; TotalAmount does not read it.
  ''' </summary>
  Public Property OriginalAmount As Decimal
    ''' <summary>
    ''' The recurring allowance's amount, read as its total by the income tax calculation.
    ''' </summary>
    Public ReadOnly Property TotalAmount As Decimal
        Get
            ' Nothing is added, so for an AllowanceAmount of 150.00 TotalAmount is 150.00 whatever
            ' OriginalAmount holds.
            Return AllowanceAmount
        End Get
    End Property
End Class
End Namespace
