' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Extensions
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK

    Partial Public Class TK

        ''' <summary>
        ''' The method joins the employee, the employee's daily sheet on TKDate and that sheet's
        ''' shift. It then reports whether the shift's end hour comes before its start hour.
        ''' </summary>
        Private Function IsNextDayShift(ClusterCode As String,
                                        PropertyCode As String,
                                        EmployeeNumber As String,
                                        TKDate As Date) As Boolean
            Dim employeePersistence As New EmployeePrst(DataContext)

            Dim dailySheetPersistence As New TKDailySheetPrst(DataContext)
            Dim shiftPersistence As New TKShiftPrst(DataContext)

            ' Each join matches anonymous-type keys, whose member names and order must agree on
            ' both sides. The first join lists PropertyCode before ClusterCode on both sides, and
            ' the second lists ClusterCode first on both.
            Dim query = (From i In employeePersistence.GetAll
                         Join s In dailySheetPersistence.GetAll
                             On New With {.Key0 = i.PropertyCode, .Key1 = i.ClusterCode, .Key2 = i.EmployeeNumber} _
                             Equals
                             New With {.Key0 = s.PropertyCode, .Key1 = s.ClusterCode, .Key2 = s.EmployeeNumber}
                         Join x In shiftPersistence.GetAll
                             On New With {.Key0 = i.ClusterCode, .Key1 = i.PropertyCode,
                                          .Key2 = If(s.ShiftCode Is Nothing, i.DefaultShiftCode, s.ShiftCode)} _
                             Equals
                             New With {.Key0 = x.ClusterCode, .Key1 = x.PropertyCode, .Key2 = x.ShiftCode}
                         Where i.ClusterCode = ClusterCode AndAlso
                             i.PropertyCode = PropertyCode AndAlso
                             i.EmployeeNumber = EmployeeNumber AndAlso
                             s.TKDate = TKDate.Date
                         Select New With
                            {
                                .EndTime = x.EndTime,
                                .StartTime = x.StartTime
                            }).FirstOrDefault
            If query Is Nothing Then
                Return False
            Else
                ' Only the hour parts are compared. For example, 22:00–06:00 gives 6 < 22 and so
                ' True, while 08:00–16:00 gives False.
                If query.EndTime.Hour < query.StartTime.Hour Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

    End Class

End Namespace
