' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK

    Partial Public Class TK

    Private Sub RecordUpdatedinClosedMonth(ClusterCode As String, Propertycode As String, StartDate_ As DateTime?, EndDate_ As DateTime?)


      ' Loads the start and end of every posted payroll month of the cluster and property into
      ' memory.
      Dim da = (From i In New PayrollMonthPrst(Me.DataContext).GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = Propertycode Where i.Posted Select New With {i.StartDate, i.EndDate}).ToList

      Dim isClosedMonth = False
      If Not EndDate_.HasValue Then
        ' Months are compared as Year * 12 + Month; for example, March 2024 gives 24291. Without
        ' EndDate_, a posted month blocks only if it both starts and ends in StartDate_'s month.
        ' StartDate_ must have a value here and in the branch below.
        isClosedMonth = da.Where(Function(i) (i.StartDate.Year * 12 + i.StartDate.Month >= StartDate_.Value.Year * 12 + StartDate_.Value.Month) AndAlso
                               (i.EndDate.Year * 12 + i.EndDate.Month <= StartDate_.Value.Year * 12 + StartDate_.Value.Month)).Any


      Else
        ' With EndDate_, a posted month blocks only when it lies wholly inside the months from
        ' StartDate_ through EndDate_.
        isClosedMonth = da.Where(Function(i) (i.StartDate.Year * 12 + i.StartDate.Month >= StartDate_.Value.Year * 12 + StartDate_.Value.Month) AndAlso
                               (i.EndDate.Year * 12 + i.EndDate.Month <= EndDate_.Value.Year * 12 + EndDate_.Value.Month)).Any
      End If
      If isClosedMonth Then
        Throw New Exception("Updating in closed month is prevented")
      End If
    End Sub

    End Class

End Namespace
