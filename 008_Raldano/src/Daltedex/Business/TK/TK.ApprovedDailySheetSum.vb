' Builds a per-employee summary of approved daily timekeeping sheets for one cluster and property
' within a date range. The sheets are filtered in the query, then grouped in memory by employee
' number, and each group's hour columns are summed into a MonthlyLatencisView row. The unit filter
' reads the class-level UnitIDsList, which is filled before the query runs.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Concrete
Imports Raldano.Core.Framework.Utilities
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK
        Public Function GetSummationApprovedTKDailySheet(ClusterCode As String, PropertyCode As String, PayRollMonth As String, TkFromDate As Date, TkToDate As Date, AdminUnitID As Integer, OccupationCode As String, EmployeeTypeCode As String) As List(Of MonthlyLatencisView) Implements ITK.GetSummationApprovedTKDailySheet
            Dim dbTKDailySheets = New Persistence.DBContext.TKDailySheetPrst(DataContext)
            ' The admin unit is added first, then SetUnitIDsList extends the list; this method
            ' never clears it.
            UnitIDsList.Add(AdminUnitID)
            SetUnitIDsList(AdminUnitID)
            ' Only sheets with both ApprovedBy and ApprovedOn set count, and both date bounds are
            ' inclusive. Missing hours count as zero. TotalHours adds skip, early-departure and
            ' late-arrival hours but not deducted hours, so 1 + 0.5 + 2 gives 3.5.
            Return dbTKDailySheets.GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.TKDate >= TkFromDate AndAlso i.TKDate <= TkToDate AndAlso UnitIDsList.Contains(CInt(i.Employee.UnitID)) AndAlso If(Not String.IsNullOrEmpty(OccupationCode), i.Employee.OccupationCode = OccupationCode, True) AndAlso If(Not String.IsNullOrEmpty(EmployeeTypeCode), i.Employee.EmployeeTypeCode = EmployeeTypeCode, True) AndAlso i.ApprovedBy IsNot Nothing AndAlso i.ApprovedOn.HasValue).AsEnumerable().OrderBy(Function(i) i.EmployeeNumber).GroupBy(Function(i) i.EmployeeNumber, Function(EmployeeNumber, g) New With {EmployeeNumber, g}).Select(Function(grp) New MonthlyLatencisView() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = grp.g.FirstOrDefault().EmployeeNumber, .EmployeeName = grp.g.FirstOrDefault().Employee.EmployeeFullName, .EarlyDepartureHours = CStr(grp.g.Sum(Function(i) If(i.EarlyDepartureHours Is Nothing, 0, i.EarlyDepartureHours))), .DeductedHours = CStr(grp.g.Sum(Function(i) If(i.DeductedHours Is Nothing, 0, i.DeductedHours))), .SkipHours = CStr(grp.g.Sum(Function(i) If(i.SkipHours Is Nothing, 0, i.SkipHours))), .LateArrivalHours = CStr(grp.g.Sum(Function(i) If(i.LateArrivalHours Is Nothing, 0, i.LateArrivalHours))), .TotalHours = CStr(CDec(.SkipHours) + CDec(.EarlyDepartureHours) + CDec(.LateArrivalHours))}).ToList()
        End Function
    End Class
End Namespace
