' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/EmployeeVacationBalance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.HR

Public Class EmployeeVacationBalance
    Public Property ClusterCode As String
    Public Property PropertyCode As String 
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    ''' <summary>
    ''' Decimal, so fractional balances are kept, and nothing here stops a negative value.
    ''' </summary>
    Public Property CurrentBalance As Decimal
End Class

End Namespace
