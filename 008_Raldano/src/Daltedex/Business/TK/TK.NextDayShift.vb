Imports System.Data.Entity
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Extensions
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext


Namespace Daltedex.Business.TK

    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "TKs"

#Region "Validations"

#End Region

#Region "Others"

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Returns True when the shift in force for the employee on the given day ends at an
        ''' earlier clock hour than it starts, which means it runs past midnight into the next day.
        ''' Returns False when no matching employee, daily sheet and shift row is found.
        ''' </summary>
        Private Function IsNextDayShift(ClusterCode As String,
                                        PropertyCode As String,
                                        EmployeeNumber As String,
                                        TKDate As Date) As Boolean
            Dim employeePersistence As New EmployeePrst(DataContext)

            Dim dailySheetPersistence As New TKDailySheetPrst(DataContext)
            Dim shiftPersistence As New TKShiftPrst(DataContext)

            ' The daily sheet's ShiftCode takes priority, and the employee's DefaultShiftCode is
            ' used only when that is Nothing. TKDate.Date drops any time part of the argument.
            ' FirstOrDefault keeps only the first match, so any further sheets for that date are
            ' ignored.
            Dim query = (From i In employeePersistence.GetAll
                         Join s In dailySheetPersistence.GetAll
                             On New With {.Key0 = i.PropertyCode, .Key1 = i.ClusterCode, .Key2 = i.EmployeeNumber} _
                             Equals
                             ' Anonymous-type join keys pair by property name, so Key0 to Key2
                             ' must carry the same fields on both sides. The same holds for the
                             ' shift join below, where cluster comes first.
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
                ' Only the hours are compared. For example, 22:00 to 06:00 gives 6 < 22 and
                ' returns True, while 08:00 to 17:00 returns False.
                If query.EndTime.Hour < query.StartTime.Hour Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

#End Region


#End Region

    End Class

End Namespace
