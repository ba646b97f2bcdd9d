' Builds a detailed view of one back-office voucher, chosen by cluster, property, pay month and
' voucher type, by pairing each voucher detail with its admin unit, parent admin unit, employee
' basic details, summarized main details, T-code details and account. Two private helpers fetch
' one voucher by its four keys and insert a voucher, each through a BOVoucherPrst on the manager's
' DataContext.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Storage
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Voucher
Imports Raldano.Bayan.Entities.Extensions.Views.Setup
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Persistence
Imports System.Linq.Expressions
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Arrear
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Vacation
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
Imports Raldano.Bayan.Entities.Setup.BackOffice
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.PR

  Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

#Region " Retrieval Methods "

#Region " Bank Statement "

#End Region

#End Region

#Region " Get Detailed BO Voucher View "

    Public Function GetBOVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String, VoucherTypeCode As String) As List(Of MainDetails) Implements IPR.GetBOVoucherView

      ' SingleOrDefault gives Nothing when no voucher of this type exists for the month, and
      ' throws if more than one matches.
      Dim BOVoucher As BOVoucher = Me.GetBOVouchersByPayMonth(ClusterCode, PropertyCode, PayMonth).Where(Function(V) V.VoucherTypeCode = VoucherTypeCode).SingleOrDefault

      Dim ST As ST.ST = GetST()

      If BOVoucher IsNot Nothing

        ' The query is deferred and runs only at ToList; for each detail, admin units are narrowed
        ' to the same cluster and property, and the parent is then looked up among those same
        ' units by ParentCode.
        Dim BOVoucherDetailsREST = From BOVD In BOVoucher.BOVoucherDetails
                                   Let AdminUnits = ST.AdminUnits.Where(Function(y) y.ClusterCode = ClusterCode AndAlso y.PropertyCode = PropertyCode)
                                   Let AdminUnit = AdminUnits.SingleOrDefault(Function(y) y.Code = BOVD.AdminUnitCode)
                                   Let ParentAdminUnit = AdminUnits.SingleOrDefault(Function(y) y.Code = AdminUnit.ParentCode)
                                   Let BasicDetails = ST.GetBasicDetails(ClusterCode, PropertyCode, BOVD.EmployeeCode)
                                   Let SummarizedMainDetails = BOVD.MainDetailsSummarized
                                   Let BOVoucherDetailsTCode = BOVD.BOVoucherDetailsTCodeListOf(ClusterCode, PropertyCode)
                                   Let Account = AdminUnit.Account
                                   Select New MainDetails(AdminUnit, ParentAdminUnit, BasicDetails, SummarizedMainDetails, BOVoucherDetailsTCode, Account)

        Return BOVoucherDetailsREST.ToList

      Else

        ' An empty list, not Nothing, so callers can iterate without a null check.
        Return New List(Of MainDetails)

      End If

    End Function

    ''' <summary>
    ''' The parameter order here puts VoucherTypeCode before PayMonth, unlike GetBOVoucherView, so
    ''' positional calls must follow it.
    ''' </summary>
    Private Function GetBOVoucher(ClusterCode As String, PropertyCode As String, VoucherTypeCode As String, PayMonth As String) As BOVoucher

      Dim BOVoucherPrst As New BOVoucherPrst(Me.DataContext)

      Dim GUPGs = From Voucher In BOVoucherPrst.GetAll
                  Where Voucher.ClusterCode = ClusterCode AndAlso Voucher.PropertyCode = PropertyCode AndAlso Voucher.VoucherTypeCode = VoucherTypeCode AndAlso Voucher.PayMonth = PayMonth

      Return GUPGs.SingleOrDefault

    End Function

    Private Sub InsertBOVoucher(BOVoucher As BOVoucher, Commit As Boolean)

      Dim BOVoucherPrst As New BOVoucherPrst(Me.DataContext)

      ' Commit is passed unchanged to BOVoucherPrst.Insert.
      BOVoucherPrst.Insert(BOVoucher, Commit)

    End Sub

#End Region

  End Class

End Namespace
