' Assigns one Deduction to one Employee at a fixed DeductionAmount, carrying a StartDate and a
' Nullable EndDate, so a row may have a start without any end date.
Namespace Bayan.Entities
Public Class EmployeeDeduction
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DeductionCode As String
    Public Property DeductionAmount As Decimal
    Public Overridable Property Deduction As Deduction
    Public Overridable Property Employee As Employee
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property StartDate As Date
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property EndDate As Nullable(Of Date)
End Class
End Namespace
