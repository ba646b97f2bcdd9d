' Builds the accrual vacation voucher view for one cluster, property and pay month. It loads the
' voucher stored under type code "V", then turns each of its detail lines into one view row. Each
' row combines the line's first detail view, a job title from the employee's profile, and the T
' codes and first account matched on the voucher's type, year and month and the line's five cost
' centres.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.PR
  Partial Public Class PR
    Inherits BusinessManagerBase
    Implements Interfaces.PR.IPR

#Region " Methods "

#Region "Accrual Ticket Voucher"

    Public Function GetAccrualTicketVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Views.Payroll.Voucher.MainDetails) Implements Interfaces.PR.IPR.GetAccrualTicketVoucherView
    End Function

    Public Sub CreateAccrualTicketVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements Interfaces.PR.IPR.CreateAccrualTicketVoucher
    End Sub

#End Region

#Region "Accrual Vacation Voucher"

    Public Function GetAccrualVacationVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Views.Payroll.Voucher.AccrualVacation) Implements Interfaces.PR.IPR.GetAccrualVacationVoucherView
      Dim resultView As List(Of Views.Payroll.Voucher.AccrualVacation)
      Dim leaveVoucher As Entities.BOVoucher = Me.GetBOVoucher(ClusterCode, PropertyCode, "V", PayMonth)
      ' Each detail line runs its own profile, admin-unit, T code and account lookups. The root
      ' unit is the parent unit when that parent is a group, otherwise the unit named by the first
      ' 8 characters of the parent's UNITPATH, which must therefore be at least 8 characters long.
      ' A group root takes the title from BasicDetails, any other from EmployeeProperty. JobTitle
      ' and Account are Nothing when their lookup finds nothing.
      resultView = (From d in leaveVoucher.BOVoucherDetails
                    Select MainDetails = (From m In d.GetVoucherDetailsView Select m).FirstOrDefault,
                     JobTitle = (From ep In Me.GetEmployeeProfilesView(ClusterCode, PropertyCode, d.OBJECTID, d.EMPLOYEENUMBER)
                                 Let parentUnit = Me.GetAdminUnit(ep.BasicDetails.PARENTADMINUNIT)
                                 Let rootUnit = CType(If(parentUnit.UNITTYPE = SharedGeneralSetupServices.ENTITIES_ADMINUNITTYPE_UNITTYPE_GROUP, parentUnit, Me.GetAdminUnit(parentUnit.UNITPATH.Substring(0, 8))), Entities.AdminUnit)
                                 Select (If(rootUnit.UNITTYPE = SharedGeneralSetupServices.ENTITIES_ADMINUNITTYPE_UNITTYPE_GROUP, ep.BasicDetails, ep.BasicDetails.EmployeeProperty)).JOBTITLE).FirstOrDefault,
                    TCodes = (From x In Me.GetTCodesForVoucher(ClusterCode, PropertyCode, d.OBJECTID, d.EMPLOYEENUMBER,
                                                               leaveVoucher.VOUCHERTYPE, leaveVoucher.YEAR, leaveVoucher.MONTH,
                                                               d.COSTCENTER1, d.COSTCENTER2, d.COSTCENTER3, d.COSTCENTER4,
                                                               d.COSTCENTER5)
                              Select x).ToList,
                    Account = (From g In Me.GetVoucherAccount(ClusterCode, PropertyCode, d.OBJECTID, d.EMPLOYEENUMBER,
                                                               leaveVoucher.VOUCHERTYPE, leaveVoucher.YEAR, leaveVoucher.MONTH,
                                                               d.COSTCENTER1, d.COSTCENTER2, d.COSTCENTER3, d.COSTCENTER4,
                                                               d.COSTCENTER5)
                               Select g).FirstOrDefault
                    Select New Views.Payroll.Voucher.AccrualVacation With {
                           .MainDetails = MainDetails,
                           .JobTitle = JobTitle,
                           .TCodes = TCodes,
                           .Account = Account}).ToList
      ' ToList has already run every lookup, giving one row per detail line in detail order, or an
      ' empty list when the voucher has no details.
      Return resultView
    End Function

#End Region

#End Region

  End Class
End Namespace
