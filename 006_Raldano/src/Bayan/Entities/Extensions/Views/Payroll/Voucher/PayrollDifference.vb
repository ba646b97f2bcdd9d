Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Entities.Extensions.Views.Payroll.Voucher
    Public Class PayrollDifference
        Public Property EmployeeBasicDetails() As BasicDetails
        Public Property CurrencyCode() As String
        Public Property CurrencyName() As String
        Public Property CurrencyNameAlternate() As String
        Public Property CRAmount() As Decimal
        Public Property DBAmount() As Decimal
        ''' <summary>
        ''' Difference is stored separately, and nothing here derives it from CRAmount and DBAmount,
        ''' so whoever fills this object keeps all three in step.
        ''' </summary>
        Public Property Difference() As Decimal
    End Class
End Namespace
