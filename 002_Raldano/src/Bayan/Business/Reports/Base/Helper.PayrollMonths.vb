' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Helper.PayrollMonthsAndAdminUnits.vb (the sibling line's report helpers), in the Bayan types: the payroll month lists.
Imports System.Data.Entity
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
  Partial Public Module Helper

    Public Function GetPayRollMonthDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Entities.PayrollMonth)

      Dim PayrollMonthPR As New Persistence.DBContext.PayrollMonthPrst(DataContext)

      ' Sorted by FirstDate, so callers get the payroll months in chronological order.
      Dim lstPayrollMonth = (From PM In PayrollMonthPR.GetAll()
                       Where PM.ClusterCode = ClusterCode And
                             PM.PropertyCode = PropertyCode).OrderBy(Function(PM) PM.FirstDate).ToList()

      Return lstPayrollMonth

    End Function

End Module
End Namespace
