Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.ST

    ''' <summary>
    ''' Settings operations whose body the HR, PR or TK class holds under the
    ''' same parameters; each is served by that body, on this service's context.
    ''' </summary>
    Partial Public Class ST

        ''' <summary>
        ''' Bank branches for a cluster and property come from the HR body. A new HR object is built
        ''' on each call around the same DataContext and is not kept, so no HR state carries over
        ''' from one call to the next.
        ''' </summary>
        Public Function GetBankBranchs(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BankBranch) Implements IST.GetBankBranchs
            Return New HR.HR(DataContext).GetBankBranchs(ClusterCode, PropertyCode)
        End Function

        ''' <summary>
        ''' Only the cluster code narrows these roles. No property code is passed on to HR.
        ''' </summary>
        Public Function GetRolesByClusterCode(ByVal ClusterCode As String) As IQueryable(Of Role) Implements IST.GetRolesByClusterCode
            Return New HR.HR(DataContext).GetRolesByClusterCode(ClusterCode)
        End Function

        ''' <summary>
        ''' Shifts come from the TK body, and this is the only operation here that goes to TK. The
        ''' TKShift type is named in full through Entities.
        ''' </summary>
        Public Function GetShifts(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.TKShift) Implements IST.GetShifts
            Return New TK.TK(DataContext).GetShifts(ClusterCode, PropertyCode)
        End Function

        ''' <summary>
        ''' The four income-tax lookups below all go to the PR body. Exemption types are keyed by
        ''' cluster code alone, while slices, salary exemptions and personal exemptions also take a
        ''' property code.
        ''' </summary>
        Public Function GetIncomeTaxSlices(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxSlice) Implements IST.GetIncomeTaxSlices
            Return New PR.PR(DataContext).GetIncomeTaxSlices(ClusterCode, PropertyCode)
        End Function

        Public Function GetIncomeTaxExemptionTypes(ByVal ClusterCode As String) As IQueryable(Of IncomeTaxExemptionType) Implements IST.GetIncomeTaxExemptionTypes
            Return New PR.PR(DataContext).GetIncomeTaxExemptionTypes(ClusterCode)
        End Function

        Public Function GetIncomeTaxSalaryExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxSalaryExemption) Implements IST.GetIncomeTaxSalaryExemptions
            Return New PR.PR(DataContext).GetIncomeTaxSalaryExemptions(ClusterCode, PropertyCode)
        End Function

        Public Function GetIncomeTaxPersonalExemptions(ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxPersonalExemption) Implements IST.GetIncomeTaxPersonalExemptions
            Return New PR.PR(DataContext).GetIncomeTaxPersonalExemptions(ClusterCode, PropertyCode)
        End Function

        ''' <summary>
        ''' Commit is passed to PR unchanged, and this method does no save of its own. Any
        ''' persisting of the prepared sheets happens inside the PR call.
        ''' </summary>
        Public Sub PrepareEmployeeMonthlyPayrollForSheets(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean) Implements IST.PrepareEmployeeMonthlyPayrollForSheets
            Call New PR.PR(DataContext).PrepareEmployeeMonthlyPayrollForSheets(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, Commit)
        End Sub

        ''' <summary>
        ''' This is a Sub with no return value, so the HR body's checks reach the caller only
        ''' through what that call does or throws.
        ''' </summary>
        Public Sub ValidatePayrollMonthTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) Implements IST.ValidatePayrollMonthTransaction
            Call New HR.HR(DataContext).ValidatePayrollMonthTransaction(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        End Sub

        ''' <summary>
        ''' The user's employee types of HR (GetUsersEmployeeTypes) as views: their fields, and the names
        ''' of their employee types.
        ''' </summary>
        Public Function GetUserEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Setup.Security.UserEmployeeType) Implements IST.GetUserEmployeeTypes
            ' AsEnumerable runs the Select in memory over the HR rows, so the ?. and
            ' GetValueOrDefault calls work on loaded objects. A row with no EmployeeType gets
            ' Nothing for both names. A null CanViewSalaries or CanModifySalaries becomes False,
            ' so a row with CanViewSalaries Nothing yields CanViewSalaries False. CanAddSalaries
            ' is copied as it is.
            Return New HR.HR(DataContext).GetUsersEmployeeTypes(ClusterCode, PropertyCode, UserID).AsEnumerable().Select(Function(U) New Setup.Security.UserEmployeeType With {
                .ClusterCode = U.ClusterCode, .UserID = U.UserID, .PropertyCode = U.PropertyCode, .EmployeeTypeCode = U.EmployeeTypeCode,
                .EmployeeTypeName = U.EmployeeType?.EmployeeTypeName, .EmployeeTypeNameAlternate = U.EmployeeType?.EmployeeTypeNameAlternate,
                .CanViewSalaries = U.CanViewSalaries.GetValueOrDefault, .CanModifySalaries = U.CanModifySalaries.GetValueOrDefault, .CanAddSalaries = U.CanAddSalaries}).ToList
        End Function

    End Class

End Namespace
