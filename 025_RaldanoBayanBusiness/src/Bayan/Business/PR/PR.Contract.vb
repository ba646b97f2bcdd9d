Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.PR

Namespace Bayan.Business.PR

    ''' <summary>
    ''' IPR members that PR calls through GetPR() and that the first commit's PR files do not hold.
    ''' </summary>
    Partial Public Class PR

#Region "Called, not yet written (open: see the helper's report)"

        Public Function GetAdditionalTCodes() As List(Of Entities.Extensions.Views.Setup.BackOffice.Mapping.TCode) Implements IPR.GetAdditionalTCodes
            Throw New NotImplementedException()
        End Function

        Public Function GetBOVoucherDetails() As IQueryable(Of BOVoucherDetail) Implements IPR.GetBOVoucherDetails
            Return DataContext.Set(Of BOVoucherDetail)()
        End Function

        Public Function GetClustersCodesbyCompanyGrouping(CompanyGrouping As Guid) As List(Of String) Implements IPR.GetClustersCodesbyCompanyGrouping
            Throw New NotImplementedException()
        End Function

        Public Function GetPropertiesCodesbyCompanyGrouping(CompanyGrouping As Guid) As List(Of String) Implements IPR.GetPropertiesCodesbyCompanyGrouping
            Throw New NotImplementedException()
        End Function

        Public Function GetResharingDetails() As IQueryable(Of BOVoucherDetail) Implements IPR.GetResharingDetails
            Throw New NotImplementedException()
        End Function

        ' The document numbers of the overtime entered for the pay month, each once.
        Public Function GetSalaryOvertimeDocumentsByPayrollMonth(PayrollMonth As String) As List(Of String) Implements IPR.GetSalaryOvertimeDocumentsByPayrollMonth
            Return DataContext.Set(Of Overtime)().Where(Function(O) O.PayMonth = PayrollMonth).Select(Function(O) O.DocumentNumber).Distinct().ToList()
        End Function

#End Region

    End Class

End Namespace
