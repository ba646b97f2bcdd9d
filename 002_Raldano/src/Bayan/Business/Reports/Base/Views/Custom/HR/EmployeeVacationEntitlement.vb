' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/EmployeeVacationEntitlement.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.HR

Public Class EmployeeVacationEntitlement
    Public Property ClusterCode As String
    Public Property PropertyCode As String 
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    ''' <summary>
    ''' Decimal, so fractional entitlement days are kept as they are rather than rounded.
    ''' </summary>
    Public Property EntitlementDays As Decimal
    Public Property Fixed As Boolean
End Class

End Namespace
