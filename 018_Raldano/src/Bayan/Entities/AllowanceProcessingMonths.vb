Namespace Bayan.Entities
''' <summary>
''' The months in which a separately paid allowance is processed (Allowance.SeparateProcessingMonths,
''' read by PR.MonthlyPayrollTaxCalculation): no store table holds them, so the list is kept in memory.
''' </summary>
Public Class SeparateProcessingMonth
    Public Property ProcessingMonth As String
End Class

''' <summary>
''' The months of an allowance's fixed prorated values (Allowance.FixedProratedValues, read by PR.MonthlyPayrollTaxCalculation).
''' </summary>
Public Class FixedProratedValue
    Public Property Month As String
End Class

''' <summary>
''' A list that tells whether it holds any item, as PR.MonthlyPayrollTaxCalculation asks it.
''' </summary>
Public Class AllowanceMonthList(Of T)
    Inherits List(Of T)

    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return Count = 0
        End Get
    End Property
End Class
End Namespace
