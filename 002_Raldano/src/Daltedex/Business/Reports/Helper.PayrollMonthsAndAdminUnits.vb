' Reporting helpers that load a property's payroll months and administrative units for report data
' sources. Each function filters by the same cluster code and property code pair. Payroll months
' come back sorted by first date, and one function reuses that list to find the earliest month of
' each year. Level names come back keyed by level number. Admin units from ST are flattened into
' fixed three-level rows, using the dictionary from GetThreeLevelAdminUnits to look up ancestors.
Imports System.Data.Entity
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports
  Partial Public Module Helper

    Public Function GetPayRollMonthDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Entities.PayrollMonth)

      Dim PayrollMonthPR As New Persistence.DBContext.PayrollMonthPrst(DataContext)

      ' The list is ordered by FirstDate so callers can take the earliest month of a period
      ' straight from the front.
      Dim lstPayrollMonth = (From PM In PayrollMonthPR.GetAll()
                       Where PM.ClusterCode = ClusterCode And
                             PM.PropertyCode = PropertyCode).OrderBy(Function(PM) PM.FirstDate).ToList()

      Return lstPayrollMonth

    End Function

    Public Function GetFirstPayRollMonthOfYearsDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of String)

      ' Year values from GetYearDS are converted to Integer and sorted ascending, so the result
      ' comes out in chronological year order.
      Dim lstYears As List(Of Integer) = (From grpDS In GetYearDS(DataContext, ClusterCode, PropertyCode)
                                          Order By grpDS Ascending
                                          Select CType(grpDS, Integer)).ToList()

      ' The months are loaded once and then filtered in memory for each year, instead of querying
      ' once per year.
      Dim lstPayRollMonth As List(Of Entities.PayrollMonth) = GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode)

      Dim lstFPayRollMonthDS As New List(Of String)

      For Each lstYear As Integer In lstYears

        ' This takes the FullCode of the month with the smallest FirstDate in the year. If a year
        ' has no months, FirstOrDefault gives Nothing.
        Dim FPayRollMonthDS = (From PM In lstPayRollMonth
                               Where PM.RecordYear = lstYear
                               Order By PM.FirstDate
                               Select PM.FullCode).FirstOrDefault()

        ' Nothing is still added for an empty year, so the position of each entry matches its year
        ' in lstYears.
        lstFPayRollMonthDS.Add(FPayRollMonthDS)


      Next

      Return lstFPayRollMonthDS

    End Function

    Public Function GetLevelNames(ByRef DataContext As EntityFramework.DaltedexEntities,
                                  ByVal ClusterCode As String, ByVal PropertyCode As String,
                                  ByVal DisplayAlternateNames As Boolean) As Dictionary(Of Integer, ReportViews.AdminUnitsLevelNameView)

      Dim HRPR As New Persistence.DBContext.AdminUnitLevelPrst(DataContext)

      ' The flag picks LevelNameAlternate or LevelName. ToDictionary throws if two rows share a
      ' LevelNumber, so each level may appear only once for the cluster and property.
      Dim lstUnits = (From L In HRPR.GetAll()
                      Where L.ClusterCode = ClusterCode AndAlso
                        L.PropertyCode = PropertyCode
                      Select New ReportViews.AdminUnitsLevelNameView With {
                        .ClusterCode = L.ClusterCode,
                        .PropertyCode = L.PropertyCode,
                        .LevelNumber = L.LevelNumber,
                        .LevelName = If(DisplayAlternateNames, L.LevelNameAlternate, L.LevelName)
                      }).ToDictionary(Function(K) K.LevelNumber)

      Return lstUnits

    End Function

    Public Function GetAdminUnitInThreeLevelView(ByVal ST As Business.ST.ST,
                                                 ByRef DataContext As EntityFramework.DaltedexEntities,
                                                 ByVal ClusterCode As String, ByVal PropertyCode As String,
                                                 ByVal DisplayAlternateNames As Boolean) As List(Of ReportViews.AdminUnitThreeLevelView)

      Dim lstUnits As List(Of ReportViews.AdminUnitThreeLevelView)

      Dim lstLevelUnit = ST.GetLastLevelAdminUnits(ClusterCode, PropertyCode)
      ' Only the units returned by GetLastLevelAdminUnits become rows. The flag picks which name
      ' goes into UnitName.
      lstUnits = (From A In lstLevelUnit
                  Select New ReportViews.AdminUnitThreeLevelView() With {
                        .ClusterCode = A.ClusterCode,
                        .PropertyCode = A.PropertyCode,
                        .UnitID = A.UnitID,
                        .UnitCode = A.UnitCode,
                        .UnitName = If(DisplayAlternateNames, A.UnitNameAlternate, A.UnitName),
                        .RecordOrder = A.RecordOrder,
                        .ParentUnitID = A.ParentUnitID
                      }).ToList()

      ' The flag is passed on here too, so the ancestor names copied below follow the same naming
      ' choice. Every lookup into this dictionary throws if a UnitID or ParentUnitID is missing
      ' from it.
      Dim dicAllUnits As Dictionary(Of Integer, ReportViews.AdminUnitView) = GetThreeLevelAdminUnits(DataContext, ClusterCode, PropertyCode, DisplayAlternateNames)
      Dim UnitView, ParentView, FirstView, SecondView As ReportViews.AdminUnitView

      For Each U In lstUnits

        UnitView = dicAllUnits(U.UnitID)

        ' A level-1 unit fills only the Level1 fields. A UnitLevel below 1 matches no branch, so
        ' all level fields stay unset.
        If UnitView.UnitLevel = 1 Then

          U.Level1UnitCode = U.UnitCode
          U.Level1UnitName = U.UnitName
          U.Level1RecordOrder = U.RecordOrder

        ElseIf UnitView.UnitLevel = 2 Then

          ' For a level-2 unit, the direct parent fills the Level1 slot.
          FirstView = dicAllUnits(U.ParentUnitID)

          U.Level1UnitCode = FirstView.UnitCode
          U.Level1UnitName = FirstView.UnitName
          U.Level1RecordOrder = FirstView.RecordOrder

          U.Level2UnitCode = U.UnitCode
          U.Level2UnitName = U.UnitName
          U.Level2RecordOrder = U.RecordOrder

        ElseIf UnitView.UnitLevel = 3 Then

          ' For a level-3 unit, the parent fills Level2 and the grandparent, reached through the
          ' parent's ParentUnitID, fills Level1.
          ParentView = dicAllUnits(U.ParentUnitID)
          SecondView = dicAllUnits(ParentView.ParentUnitID)

          U.Level1UnitCode = SecondView.UnitCode
          U.Level1UnitName = SecondView.UnitName
          U.Level1RecordOrder = SecondView.RecordOrder

          U.Level2UnitCode = ParentView.UnitCode
          U.Level2UnitName = ParentView.UnitName
          U.Level2RecordOrder = ParentView.RecordOrder

          U.Level3UnitCode = U.UnitCode
          U.Level3UnitName = U.UnitName
          U.Level3RecordOrder = U.RecordOrder

        ElseIf UnitView.UnitLevel > 3 Then

          ' For a deeper unit, UnitView.ParentLevelUnit goes into Level3, its parent into Level2,
          ' and that unit's parent into Level1. The unit's own code and name are not written to
          ' any level field.
          ParentView = UnitView.ParentLevelUnit
          SecondView = dicAllUnits(ParentView.ParentUnitID)
          FirstView = dicAllUnits(SecondView.ParentUnitID)

          U.Level1UnitCode = FirstView.UnitCode
          U.Level1UnitName = FirstView.UnitName
          U.Level1RecordOrder = FirstView.RecordOrder

          U.Level2UnitCode = SecondView.UnitCode
          U.Level2UnitName = SecondView.UnitName
          U.Level2RecordOrder = SecondView.RecordOrder

          U.Level3UnitCode = ParentView.UnitCode
          U.Level3UnitName = ParentView.UnitName
          U.Level3RecordOrder = ParentView.RecordOrder

        End If

      Next


      Return lstUnits

    End Function

  End Module
End Namespace
