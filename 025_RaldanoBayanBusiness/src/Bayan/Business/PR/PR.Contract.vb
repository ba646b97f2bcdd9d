Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.PR

Namespace Bayan.Business.PR

    ''' <summary>
    ''' IPR members that PR calls through GetPR().
    ''' </summary>
    Partial Public Class PR

#Region "Called through GetPR()"

        ''' <summary>
        ''' The back-office T-codes that take their value from no source (TCodeSourceID empty): those the
        ''' voucher carries beside the sourced ones (admin unit, occupation, grade, employee type, employee),
        ''' which the voucher writer fills from the payroll line. Each with its admin unit level and its
        ''' default fund and project; the value is the line's own, so it stays empty here.
        ''' </summary>
        Public Function GetAdditionalTCodes() As List(Of Entities.Extensions.Views.Setup.BackOffice.Mapping.TCode) Implements IPR.GetAdditionalTCodes
            Return (From Setup In DataContext.Set(Of BOTCodeSetup)()
                    Where Setup.TCodeSourceID Is Nothing
                    Order By Setup.ClusterCode, Setup.PropertyCode, Setup.TCode).AsEnumerable _
                   .Select(Function(Setup) New Entities.Extensions.Views.Setup.BackOffice.Mapping.TCode With {
                               .TCodeName = Setup.TCode,
                               .SetupLevelNumber = Setup.AdminUnitLevelNumber,
                               .DefaultFund = Setup.DefaultFund,
                               .DefaultProject = Setup.DefaultProject}).ToList
        End Function

        ''' <summary>
        ''' The voucher lines, loaded: the voucher report (PR.MonthlyPayrollReports) reads each line's payroll month and
        ''' admin unit parents through members and calls that the store cannot run.
        ''' </summary>
        Public Function GetBOVoucherDetails() As IQueryable(Of BOVoucherDetail) Implements IPR.GetBOVoucherDetails
            Return DataContext.Set(Of BOVoucherDetail)().ToList().AsQueryable()
        End Function

        ''' <summary>
        ''' The clusters of the companies of the grouping (Company.CompanyGrouping), each once. The
        ''' companies are read whole and their grouping compared here (the SQLite stand-in stores a Guid
        ''' as a blob but passes a Guid parameter as text, so the store cannot compare them).
        ''' </summary>
        Public Function GetClustersCodesbyCompanyGrouping(CompanyGrouping As Guid) As List(Of String) Implements IPR.GetClustersCodesbyCompanyGrouping
            Dim CompanyCodes As List(Of String) = DataContext.Set(Of Company)().AsEnumerable() _
                .Where(Function(Company) Company.CompanyGrouping = CompanyGrouping).Select(Function(Company) Company.CompanyCode).ToList()
            Return (From Cluster In DataContext.Set(Of Cluster)()
                    Where CompanyCodes.Contains(Cluster.CompanyCode)
                    Select Cluster.ClusterCode).Distinct().ToList()
        End Function

        ''' <summary>
        ''' The properties of the clusters of the grouping, each code once.
        ''' </summary>
        Public Function GetPropertiesCodesbyCompanyGrouping(CompanyGrouping As Guid) As List(Of String) Implements IPR.GetPropertiesCodesbyCompanyGrouping
            Dim ClusterCodes As List(Of String) = GetClustersCodesbyCompanyGrouping(CompanyGrouping)
            Return (From [Property] In DataContext.Set(Of [Property])()
                    Where ClusterCodes.Contains([Property].ClusterCode)
                    Select [Property].PropertyCode).Distinct().ToList()
        End Function

        ''' <summary>
        ''' The voucher lines of the payroll lines whose cost is charged to a payroll unit other than the
        ''' employee's own: the payroll unit (PayrollUnitPropertyCode, PayrollUnitID) defaults to the
        ''' employee's property and unit, and a payroll line that names another one re-shares its cost there.
        ''' Loaded, as GetBOVoucherDetails.
        ''' </summary>
        Public Function GetResharingDetails() As IQueryable(Of BOVoucherDetail) Implements IPR.GetResharingDetails
            Return DataContext.Set(Of BOVoucherDetail)().Where(Function(Detail) Detail.MonthlyPayroll.PayrollUnitPropertyCode <> Detail.MonthlyPayroll.PropertyCode OrElse
                                                                              Detail.MonthlyPayroll.PayrollUnitID <> Detail.MonthlyPayroll.UnitID).ToList().AsQueryable()
        End Function

        ' The document numbers of the overtime entered for the pay month, each once.
        Public Function GetSalaryOvertimeDocumentsByPayrollMonth(PayrollMonth As String) As List(Of String) Implements IPR.GetSalaryOvertimeDocumentsByPayrollMonth
            Return DataContext.Set(Of Overtime)().Where(Function(O) O.PayMonth = PayrollMonth).Select(Function(O) O.DocumentNumber).Distinct().ToList()
        End Function

#End Region

    End Class

End Namespace
