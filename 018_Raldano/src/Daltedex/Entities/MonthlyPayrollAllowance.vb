Namespace Daltedex.Entities
Public Class MonthlyPayrollAllowance

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property AllowanceCode As String

    Public Property AllowanceDays As Nullable(Of Decimal)
    ''' <summary>
    ''' New records start at 0 rather than Nothing; loaded rows keep whatever the database holds.
    ''' </summary>
    Public Property AllowanceAmount As Nullable(Of Decimal) = 0

    ''' <summary>
    ''' Calculated days and amount sit beside the entered pair, so both stay available.
    ''' </summary>
    Public Property CalculatedAllowanceDays As Nullable(Of Decimal)
    Public Property CalculatedAmount As Nullable(Of Decimal) = 0
    Public Property TotalAmount As Nullable(Of Decimal)
    Public Property OriginalAmount As Nullable(Of Decimal)
    Public Property ForMonth As String

    Public Overridable Property Allowance As Allowance
    Public Overridable Property MonthlyPayroll As MonthlyPayroll
    Public Overridable Property PayrollMonth As PayrollMonth

    ''' <summary>
    ''' The payroll amount of this allowance line: the entered amount plus the calculated one.
    ''' </summary>
    Public ReadOnly Property Amount As Decimal
        Get
            Return AllowanceAmount.GetValueOrDefault + CalculatedAmount.GetValueOrDefault
        End Get
    End Property

    ''' <summary>
    ''' Read and written by payroll code; not a column of the store table.
    ''' </summary>
    Public Property AllowanceID As Integer
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property FixedIncomeTax As Boolean
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property MonthlyAmount As Nullable(Of Decimal)
    ' Read by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb. 0 until set, as in the Bayan line.
    Public Property FixedValue As Decimal
    ' Read by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb. 0 until set, as in the Bayan line.
    Public Property FixedTaxableValue As Decimal
End Class

End Namespace
