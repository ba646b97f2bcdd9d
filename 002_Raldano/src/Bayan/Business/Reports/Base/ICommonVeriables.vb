' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ICommonVeriables.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Session values a report reads: cluster and property scope, user, session and how employee
    ''' names display.
    ''' </summary>
    Public Interface ICommonVeriables

        ReadOnly Property ClusterCode As String
        ReadOnly Property PropertyCode As String
        ReadOnly Property UserID As Integer
        ReadOnly Property SessionID As String
        ReadOnly Property DisplayAlternateNames As Boolean
        ReadOnly Property EmployeeNamesMode As Entities.Extensions.Constants.EmployeeNamesModeEnum
        ReadOnly Property EmployeeNumber As String
    End Interface
End Namespace
