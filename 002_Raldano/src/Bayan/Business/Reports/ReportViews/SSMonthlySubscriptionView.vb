' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/SSMonthlySubscriptionView.vb (the sibling line's report view), in the Bayan types.
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Bayan.Business.Reports.ReportViews
    ''' <summary>
    ''' Monthly subscription row that pairs the previous and current pay month's employee counts and
    ''' balances for one employer number.
    ''' </summary>
    Public Class SSMonthlySubscriptionView
        Inherits EmployeeBaseView


        Public Property SSEmployerNumber As String
        Public Property PayMonth As String
        Public Property SSCompanyName As String
        Public Property PrevPayMonth As String
        Public Property LocalCurrencyCode As String
        Public Property LocalCurrencyFormat As String
        ''' <summary>
        ''' The counts and balances are independent properties. Nothing here enforces, for example,
        ''' that the previous balance plus added minus removed equals the current balance.
        ''' </summary>
        Public Property CurrentEmpCount As Integer
        Public Property AddedEmpCount As Integer
        Public Property RemovedEmpCount As Integer
        Public Property PrevBalanceAmount As Decimal
        Public Property CurrentBalanceAmount As Decimal
        Public Property AddedSSBalances As Decimal
        Public Property RemovedSSBalances As Decimal

    End Class
End Namespace
