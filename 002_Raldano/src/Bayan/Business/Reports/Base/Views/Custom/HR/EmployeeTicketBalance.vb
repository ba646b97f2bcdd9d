' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/EmployeeTicketBalance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.HR

Public Class EmployeeTicketBalance
    Public Property ClusterCode As String
    Public Property PropertyCode As String 
    Public Property EmployeeNumber As String
    Public Property AgeGroupCode As String
    Public Property AgeGroupName As String
    Public Property AgeGroupNameAlternate As String
    ''' <summary>
    ''' Decimal like the vacation balance, so partial ticket counts are kept, and negatives are not
    ''' blocked.
    ''' </summary>
    Public Property CurrentBalance As Decimal
End Class

End Namespace
