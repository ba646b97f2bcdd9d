Namespace Daltedex.Entities
''' <summary>
''' The accrual type of an accrual payment (MonthlyPayrollAccrualPayment.AccrualType), read by its
''' Name in the sheet of PR.MonthlyAccrualPayments: no store table holds it, so it is kept in memory.
''' </summary>
Public Class AccrualType
    Public Property Name As String
End Class

''' <summary>
''' The payment type of an accrual payment (MonthlyPayrollAccrualPayment.PaymentType), read by its
''' Name in the sheet of PR.MonthlyAccrualPayments: no store table holds it, so it is kept in memory.
''' </summary>
Public Class PaymentType
    Public Property Name As String
End Class
End Namespace
