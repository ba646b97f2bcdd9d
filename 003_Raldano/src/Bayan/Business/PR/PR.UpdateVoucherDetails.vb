' Turns payroll figures into voucher detail lines and reads a stored voucher back as view rows.
' UpdateVoucherDetails builds one detail line from an employee's mapping rule and its monthly
' payroll, then appends it to the voucher the caller passes in. Callers keep one RecordNumber
' counter across calls, so the lines of a voucher are numbered in sequence.
' GetHeadCountVoucherView loads the voucher of type "C" for a cluster, property and pay month. It
' pairs each detail line with the employee's summarized details, T codes and account.
Imports Raldano.Bayan.Business.ST
Imports Raldano.Core
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions.Classes
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence
Imports System.Data.Entity
Imports System.Transactions

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

#Region "Voucher"

    ''' <summary>
    ''' Appends one line to BOVoucher and returns nothing else. RecordNumber is passed ByRef because
    ''' it is the running line counter shared by successive calls for the same voucher.
    ''' </summary>
    Private Sub UpdateVoucherDetails(ByVal StManager As IST,
                                     ByVal EmployeeRule As BOVoucherEmployeeMappingRule,
                                     ByVal IsCreditAmount As Boolean,
                                     ByVal IsCreditAccount As Boolean,
                                     ByVal Amount As Decimal,
                                     ByVal Description As String,
                                     ByRef RecordNumber As Integer,
                                     ByRef BOVoucher As BOVoucher,
                                     ByVal VacationTypeCode As String,
                                     ByVal BOTCodeSources As List(Of BOTCodeSource),
                                     Optional ByVal DeductionCode As String = Nothing,
                                     Optional ByVal AllowanceCode As String = Nothing,
                                     Optional ByVal WorkingHours As Decimal? = Nothing,
                                     Optional ByVal IsDeductionEmployerShare As Boolean = False)
        ' The counter is increased before it is used. A caller that starts at 0 gets record
        ' numbers 1, 2, 3 on three calls.
        RecordNumber += 1

        Dim BOVoucherDetail As New BOVoucherDetail

        ' Cluster, property, month, employee and currency all come from
        ' EmployeeRule.MonthlyPayroll, so that object must be set on the rule before this call.
        BOVoucherDetail.ClusterCode = EmployeeRule.MonthlyPayroll.ClusterCode
        BOVoucherDetail.PropertyCode = EmployeeRule.MonthlyPayroll.PropertyCode
        BOVoucherDetail.RecordNumber = RecordNumber
        BOVoucherDetail.PayMonth = EmployeeRule.MonthlyPayroll.PayMonth
        BOVoucherDetail.EmployeeNumber = EmployeeRule.MonthlyPayroll.EmployeeNumber
        BOVoucherDetail.VoucherTypeCode = BOVoucher.VoucherTypeCode

        ' The sign of Amount is dropped and the flag alone picks the column. For example, -250
        ' with IsCreditAmount True gives CRAmount 250, and DBAmount is not assigned.
        If IsCreditAmount = True Then
            BOVoucherDetail.CRAmount = Math.Abs(Amount)
        Else
            BOVoucherDetail.DBAmount = Math.Abs(Amount)
        End If

        ' Two flags choose one of four account and T-value pairs. IsCreditAccount picks the CR or
        ' DB side, and IsDeductionEmployerShare swaps in the Employer variants. The account side
        ' is set independently of the amount column chosen above.
        If IsCreditAccount = True Then
            If IsDeductionEmployerShare = True Then
                BOVoucherDetail.AccountNumber = EmployeeRule.EmployerCRAccountNumber
                BOVoucherDetail.TValues = GetTcodeString(StManager, EmployeeRule.MonthlyPayroll.ClusterCode, EmployeeRule.MonthlyPayroll.PropertyCode, EmployeeRule.EmployerCRTvalues, BOTCodeSources, EmployeeRule.MonthlyPayroll)
            Else
                BOVoucherDetail.AccountNumber = EmployeeRule.CRAccountNumber
                BOVoucherDetail.TValues = GetTcodeString(StManager, EmployeeRule.MonthlyPayroll.ClusterCode, EmployeeRule.MonthlyPayroll.PropertyCode, EmployeeRule.CRTvalues, BOTCodeSources, EmployeeRule.MonthlyPayroll)
            End If
        Else
            If IsDeductionEmployerShare = True Then
                BOVoucherDetail.AccountNumber = EmployeeRule.EmployerDBAccountNumber
                BOVoucherDetail.TValues = GetTcodeString(StManager, EmployeeRule.MonthlyPayroll.ClusterCode, EmployeeRule.MonthlyPayroll.PropertyCode, EmployeeRule.EmployerDBTvalues, BOTCodeSources, EmployeeRule.MonthlyPayroll)
            Else
                BOVoucherDetail.AccountNumber = EmployeeRule.DBAccountNumber
                BOVoucherDetail.TValues = GetTcodeString(StManager, EmployeeRule.MonthlyPayroll.ClusterCode, EmployeeRule.MonthlyPayroll.PropertyCode, EmployeeRule.DBTValues, BOTCodeSources, EmployeeRule.MonthlyPayroll)
            End If
        End If

        ' Description goes through GetVoucherRecordDescription rather than being stored as given.
        BOVoucherDetail.RecordDescription = GetVoucherRecordDescription(Description)

        ' Vacation, allowance and deduction codes and working hours are copied as passed. The
        ' optional ones stay Nothing unless the caller supplies them.
        BOVoucherDetail.VacationTypeCode = VacationTypeCode
        BOVoucherDetail.AllowanceCode = AllowanceCode
        BOVoucherDetail.DeductionCode = DeductionCode
        BOVoucherDetail.CurrencyCode = EmployeeRule.MonthlyPayroll.CurrencyCode
        BOVoucherDetail.WorkingHours = WorkingHours

        ' The line is only added to the in-memory collection of the caller's voucher. Nothing is
        ' saved here.
        BOVoucher.BOVoucherDetails.Add(BOVoucherDetail)
    End Sub

    ''' <summary>
    ''' Get the headcount voucher, to be shared with views.
    ''' </summary>
    Public Function GetHeadCountVoucherView(ByVal ClusterCode As String,
                                            ByVal PropertyCode As String,
                                            ByVal PayMonth As String) As List(Of Views.Payroll.Voucher.MainDetails) Implements IPR.GetHeadCountVoucherView

        ' Only the voucher of type "C" for this cluster, property and month is read.
        Dim BOVoucher = GetBOVoucher(ClusterCode:=ClusterCode,
                                       PropertyCode:=PropertyCode,
                                       VoucherTypeCode:="C",
                                       PayMonth:=PayMonth)

        ' With no voucher the result is an empty list rather than Nothing, so callers can iterate
        ' without a null check.
        If BOVoucher Is Nothing Then
            Return New List(Of Views.Payroll.Voucher.MainDetails)
        End If

        ' Each detail line triggers three lookups: summarized employee details by employee number,
        ' and T codes and account by account number. New joiners get CreditDebit None. Otherwise a
        ' NetCostToCompany of 0 or more gives Credit and a negative value gives Debit, so 0 yields
        ' Credit and -10 yields Debit.
        Dim BOVoucherDetailsView = _
                    From BOVoucherDetail In BOVoucher.BOVoucherDetails
                    Let SummarizedMainDetails = GetSummarizedMainDetailsObject_IndependentMonth(ClusterCode:=ClusterCode,
                                                          PropertyCode:=PropertyCode,
                                                          PayMonth:=PayMonth,
                                                          EmployeeNumber:=BOVoucherDetail.EmployeeNumber)
                    Let TCodes = GetTCodes(ClusterCode:=ClusterCode,
                                           PropertyCode:=PropertyCode,
                                           AccountNumber:=BOVoucherDetail.AccountNumber)
                    Let Account = GetAccount(ClusterCode:=ClusterCode,
                                             PropertyCode:=PropertyCode,
                                             AccountNumber:=BOVoucherDetail.AccountNumber)
                    Select New Views.Payroll.Voucher.MainDetails(EmployeeProfileView:=SummarizedMainDetails,
                                                                 BOVoucherDetail:=BOVoucherDetail,
                                                                 CreditDebit:=If(SummarizedMainDetails.IsNewJoiner, Enums.CreditDebit.None, If(SummarizedMainDetails.NetCostToCompany >= 0, Enums.CreditDebit.Credit, Enums.CreditDebit.Debit)),
                                                                 TCodes:=TCodes,
                                                                 Account:=Account)
        ' ToList runs the query, so all the per-line lookups happen here, before the method
        ' returns.
        Return BOVoucherDetailsView.ToList

    End Function

#End Region

End Class
End Namespace
