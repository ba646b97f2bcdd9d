' HR operations that the Bayan reports (002) call on the HR service and that the Bayan HR class
' does not hold.
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.HR

    Partial Public Class HR

        ''' <summary>
        ''' The employee's balance of one vacation type after all its entries, as the balance rows
        ''' store it (the last closed month's closing balance plus every entry after it).
        ''' </summary>
        Public Function GetEmployeeVacationCurrentBalance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String) As Decimal
            Return GetEmployeeVacationBalanceBefore(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, Date.MaxValue)
        End Function

        ''' <summary>
        ''' The employee's warnings as views, with the names of their types and reasons and the
        ''' employee who asked for each.
        ''' </summary>
        Public Function GetEmployeeWarningsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.HR.Transactions.Warning)
            Dim Warnings = DataContext.EmployeeWarnings.Where(Function(W) W.ClusterCode = ClusterCode AndAlso W.PropertyCode = PropertyCode AndAlso W.EmployeeNumber = EmployeeNumber).ToList()
            Return Warnings.Select(Function(W) New Entities.Extensions.Views.HR.Transactions.Warning With {
                .ClusterCode = W.ClusterCode, .PropertyCode = W.PropertyCode, .EmployeeNumber = W.EmployeeNumber,
                .EmployeeShortName = W.Employee?.EmployeeShortName, .EmployeeStandardName = W.Employee?.EmployeeStandardName, .EmployeeFullName = W.Employee?.EmployeeFullName,
                .EmployeeShortNameAlternate = W.Employee?.EmployeeShortNameAlternate, .EmployeeStandardNameAlternate = W.Employee?.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = W.Employee?.EmployeeFullNameAlternate,
                .WarningID = W.WarningID, .WarningDate = W.WarningDate,
                .WarningTypeCode = W.WarningTypeCode, .WarningTypeName = W.WarningType?.WarningTypeName, .WarningTypeNameAlternate = W.WarningType?.WarningTypeNameAlternate,
                .WarningReasonCode = W.WarningReasonCode, .WarningReasonName = W.WarningReason?.WarningReasonName, .WarningReasonNameAlternate = W.WarningReason?.WarningReasonNameAlternate,
                .WarningDocument = W.WarningDocument, .WarningDocumentTypeCode = W.WarningDocumentType, .WarningDescription = W.WarningDescription,
                .WFRequestID = CInt(W.WFRequestID.GetValueOrDefault),
                .RequestedBy = If(W.RequestedBy Is Nothing, Nothing, New Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails(W.RequestedBy))}).ToList()
        End Function

    End Class

End Namespace
