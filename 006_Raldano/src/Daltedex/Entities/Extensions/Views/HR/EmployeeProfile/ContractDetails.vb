' An employee's contract record: contract code, marital state, period, sponsor, reference and
' comments.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
    Public Class ContractDetails

        Property ClusterCode() As String

        Property PropertyCode() As String

        Property EmployeeNumber() As String

        Property ContractCode() As String

        Property ContractMaritalStateCode() As String

        ''' <summary>
        ''' Both dates may be Nothing, so readers must handle a contract without a start or end.
        ''' </summary>
        Property ContractStartDate() As System.Nullable(Of Date)

        Property ContractEndDate() As System.Nullable(Of Date)

        Property SponsorCode() As String

        Property ContractReference() As String

        Property ContractComments() As String

    End Class
End Namespace
