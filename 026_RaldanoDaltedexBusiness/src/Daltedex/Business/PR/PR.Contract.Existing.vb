Imports System.ServiceModel
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.PR

' IPR members that 003's PR holds under the same name and signature without an Implements clause: the contract reaches them here.
Namespace Daltedex.Business.PR
    Partial Public Class PR

        ''' <summary>
        ''' Private, so it is reachable only through an IPR reference. It hands the three keys to
        ''' the accessible GetEmployeeDeductionsView and returns that list unchanged.
        ''' </summary>
        Private Function IPR_GetEmployeeDeductionsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.Deduction) Implements IPR.GetEmployeeDeductionsView
            Return GetEmployeeDeductionsView(ClusterCode, PropertyCode, EmployeeNumber)
        End Function

        ''' <summary>
        ''' The deduction list is forwarded as the same reference. Any saving or validation is left
        ''' to UpdateEmployeeDeductions, and any exception it raises reaches the IPR caller.
        ''' </summary>
        Private Sub IPR_UpdateEmployeeDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal EmployeeDeductions As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.Deduction)) Implements IPR.UpdateEmployeeDeductions
            UpdateEmployeeDeductions(ClusterCode, PropertyCode, EmployeeNumber, EmployeeDeductions)
        End Sub

        ''' <summary>
        ''' CurrencyCode comes before EmployeeStateCode and both are String. If the two were swapped
        ''' in this forward, the code would still compile but would filter on the wrong values.
        ''' </summary>
        Private Function IPR_GetMonthlyLaborSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Labor) Implements IPR.GetMonthlyLaborSheetView
            Return GetMonthlyLaborSheetView(ClusterCode, PropertyCode, PayMonth, CurrencyCode, EmployeeStateCode, UserID)
        End Function

        ''' <summary>
        ''' UserID comes before CurrencyCode here, which is the reverse of the labor sheet's order.
        ''' The forward keeps the contract's own order exactly.
        ''' </summary>
        Private Function IPR_GetOvertimeSheetViewByDocumentNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements IPR.GetOvertimeSheetViewByDocumentNumber
            Return GetOvertimeSheetViewByDocumentNumber(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber, UserID, CurrencyCode)
        End Function

        ''' <summary>
        ''' Returns a single overtime row for the employee within the document rather than a list.
        ''' The date and document number pass through untouched.
        ''' </summary>
        Private Function IPR_GetOvertimeDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Overtime Implements IPR.GetOvertimeDocumentSheetViewByEmployeeNumber
            Return GetOvertimeDocumentSheetViewByEmployeeNumber(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber, EmployeeNumber)
        End Function

        ''' <summary>
        ''' Unlike the document variant, this one is keyed only by pay month and employee. It
        ''' returns every overtime row the target finds for that employee.
        ''' </summary>
        Private Function IPR_GetOvertimeSheetViewByEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements IPR.GetOvertimeSheetViewByEmployee
            Return GetOvertimeSheetViewByEmployee(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        End Function

        ''' <summary>
        ''' Lists the document numbers for one overtime date in the pay month. The target builds
        ''' that list; nothing here filters or sorts it.
        ''' </summary>
        Private Function IPR_GetOvertimeDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date) As List(Of String) Implements IPR.GetOvertimeDocuments
            Return GetOvertimeDocuments(ClusterCode, PropertyCode, PayMonth, OvertimeDate)
        End Function

        ''' <summary>
        ''' The Boolean comes straight from OvertimeDocumentExists, with no caching.
        ''' </summary>
        Private Function IPR_OvertimeDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String) As Boolean Implements IPR.OvertimeDocumentExists
            Return OvertimeDocumentExists(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber)
        End Function

        ''' <summary>
        ''' OvertimeRate is an input. The Decimal returned is whatever GetOvertimePayRate computes,
        ''' and this wrapper adds no rounding or checks.
        ''' </summary>
        Private Function IPR_GetOvertimePayRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal EmployeeNumber As String, ByVal OvertimeRate As Decimal) As Decimal Implements IPR.GetOvertimePayRate
            Return GetOvertimePayRate(ClusterCode, PropertyCode, PayMonth, OvertimeDate, EmployeeNumber, OvertimeRate)
        End Function

        ''' <summary>
        ''' Twelve arguments are forwarded by position. OvertimeRate, PayRate and OvertimeHours are
        ''' all Decimal, so a reordering would swap values without a compiler error. Commit is
        ''' passed on, so the target decides whether the change is saved.
        ''' </summary>
        Private Sub IPR_InsertOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal, ByVal PayRate As Decimal, ByVal OvertimeHours As Decimal, ByVal Accrued As Boolean, ByVal Commit As Boolean) Implements IPR.InsertOvertime
            InsertOvertime(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber, EmployeeNumber, OvertimeTypeCode, OvertimeRate, PayRate, OvertimeHours, Accrued, Commit)
        End Sub

        ''' <summary>
        ''' OriginalEmployeeNumber precedes NewEmployeeNumber, and both are String. The compiler
        ''' would not catch them if they were reversed, so their order must match the target's.
        ''' </summary>
        Private Sub IPR_UpdateOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal, ByVal PayRate As Decimal, ByVal OvertimeHours As Decimal, ByVal Accrued As Boolean, ByVal Commit As Boolean) Implements IPR.UpdateOvertime
            UpdateOvertime(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber, OriginalEmployeeNumber, NewEmployeeNumber, OvertimeTypeCode, OvertimeRate, PayRate, OvertimeHours, Accrued, Commit)
        End Sub

        ''' <summary>
        ''' Unlike insert and update, the contract's delete takes no PayMonth, and none is supplied
        ''' to the target.
        ''' </summary>
        Private Sub IPR_DeleteOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean) Implements IPR.DeleteOvertime
            DeleteOvertime(ClusterCode, PropertyCode, OvertimeDate, DocumentNumber, EmployeeNumber, Commit)
        End Sub

        ''' <summary>
        ''' Returns the accrual payment rows of a terminated employee for the pay month, exactly as
        ''' the target returns them.
        ''' </summary>
        Private Function IPR_GetTerminatedEmployeeAccrualPaymentsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.AccuralPayment) Implements IPR.GetTerminatedEmployeeAccrualPaymentsView
            Return GetTerminatedEmployeeAccrualPaymentsView(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        End Function

        ''' <summary>
        ''' The service charge figure comes from the target; zero and negative results pass back as
        ''' they are.
        ''' </summary>
        Private Function IPR_GetTerminatedEmployeeServiceChargeAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Decimal Implements IPR.GetTerminatedEmployeeServiceChargeAmount
            Return GetTerminatedEmployeeServiceChargeAmount(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        End Function

        ''' <summary>
        ''' BankCode narrows the branches. The selection for external interfaces is done entirely by
        ''' the target.
        ''' </summary>
        Private Function IPR_GetBankBranchesForExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankCode As String) As List(Of BankBranch) Implements IPR.GetBankBranchesForExternalInterfaces
            Return GetBankBranchesForExternalInterfaces(ClusterCode, PropertyCode, BankCode)
        End Function

        ''' <summary>
        ''' BankCode and BankBranchCode are forwarded in that order. The returned HR BasicDetails
        ''' rows come straight from the target.
        ''' </summary>
        Private Function IPR_GetEmployeeWithoutAccountNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BankCode As String, ByVal BankBranchCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IPR.GetEmployeeWithoutAccountNumber
            Return GetEmployeeWithoutAccountNumber(ClusterCode, PropertyCode, PayMonth, BankCode, BankBranchCode)
        End Function

    End Class
End Namespace
