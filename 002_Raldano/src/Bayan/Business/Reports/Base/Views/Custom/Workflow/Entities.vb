' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/Entities.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow


    ''' <summary>
    ''' Minimal request row; RequestID is a non-nullable Integer, so an unset value reads as zero.
    ''' </summary>
    Public Class CustomRequest
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
    End Class

    ''' <summary>
    ''' Both dates are Nullable, while LoanAmount and MonthlyPayment are plain Decimals that read
    ''' zero when unset; nothing here ties MonthlyPayment to LoanAmount or RecoveryPeriod.
    ''' </summary>
    Public Class LoanRequest

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        Public Property InstallmentStartDate As Nullable(Of Date)
        Public Property ToDate As Nullable(Of Date)
        Public Property LoanTypeID As Integer
        Public Property RecoveryPeriod As Integer
        Public Property Description As String
        Public Property LoanTypeName As String
        Public Property LoanTypeNameAlternate As String
        Public Property LoanAmount As Decimal
        Public Property MonthlyPayment As Decimal

    End Class
End Namespace
