Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

    Partial Public Class MonthlySubtractiveHoursReport

        ''' <summary>
        ''' Fills the report's two lists from the timekeeping sheet of the period: per day the late
        ''' arrival, skip, early departure and deducted hours of each employee of the filter (days
        ''' without any left out), and per employee their totals, the actual subtractive hours being
        ''' the subtractive hours less those already deducted.
        ''' </summary>
        Private Sub PopulateMonthlySubtractiveHours()
            Dim Rows = TKDailySheet(FromDate.Value, ToDate.Value, Helper.GetEmployeeStatus(FilterCriteiraObj), True)
            DetailQry = Rows.Where(Function(R) R.LateArrivalHours + R.SkipHours + R.EarlyDepartureHours + R.DeductedHours <> 0).
                Select(Function(R)
                           Dim Detail = CopyEmployeeView(Of MonthlySubtractiveHoursDetailsView)(R)
                           Detail.TKDate = R.TKDate
                           Detail.LateArrivalHours = R.LateArrivalHours
                           Detail.SkipHours = R.SkipHours
                           Detail.EarlyDeparture = R.EarlyDepartureHours
                           Detail.DeductedHours = R.DeductedHours
                           Detail.TotalSubtractiveHours = R.LateArrivalHours + R.SkipHours + R.EarlyDepartureHours
                           Return Detail
                       End Function).ToList()
            SummarizedQry = DetailQry.GroupBy(Function(D) D.EmployeeNumber).
                Select(Function(G)
                           Dim Total = CopyEmployeeView(Of MonthlySubtractiveHoursView)(G.First())
                           Total.TotalLateArrivalHours = G.Sum(Function(D) D.LateArrivalHours)
                           Total.TotalSkipHours = G.Sum(Function(D) D.SkipHours)
                           Total.TotalEarlyDeparture = G.Sum(Function(D) D.EarlyDeparture)
                           Total.TotalDeductedHours = G.Sum(Function(D) D.DeductedHours)
                           Total.TotalSubtractiveHours = G.Sum(Function(D) D.TotalSubtractiveHours)
                           Total.ActualTotalSubtractiveHours = Total.TotalSubtractiveHours - Total.TotalDeductedHours
                           Return Total
                       End Function).ToList()
        End Sub

    End Class

    Partial Public MustInherit Class BayanReportBase

        ''' <summary>A new row of type T holding the employee columns of another employee row.</summary>
        Protected Shared Function CopyEmployeeView(Of T As {EmployeeView, New})(Source As EmployeeView) As T
            Dim Row As New T
            For Each P In GetType(EmployeeView).GetProperties().Where(Function(X) X.CanRead And X.CanWrite)
                P.SetValue(Row, P.GetValue(Source, Nothing), Nothing)
            Next
            Return Row
        End Function

    End Class

End Namespace
