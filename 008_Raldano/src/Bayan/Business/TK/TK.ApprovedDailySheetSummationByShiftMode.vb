' Builds per-employee summaries of approved daily timesheet rows for one cluster and property over
' an inclusive date range, restricted to the unit IDs produced by SetRulesUnitIDsList. Occupation
' and employee type filters apply only when given. Rows are grouped by employee number, and their
' lateness, early-leave, outing, penalty and off-day figures are summed. Only employees with some
' late arrival or early leave are returned. Option Strict Off lets the String ShiftMode be
' compared with the number 3 through numeric conversion.
Option Strict Off
Imports Raldano.Core.Common.Utilities
Imports Raldano.Core.Framework
Imports Raldano.Core.Framework.Common.Entities
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Bayan
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Namespace Bayan.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK
#Region "Local Methods"

    ''' <summary>
    ''' GetSummationApprovedTKDailySheetByShiftMode
    ''' </summary>
    ''' <returns>List(Of MonthlyLatencisView)</returns>
    Public Function GetSummationApprovedTKDailySheetByShiftMode(ClusterCode As String, PropertyCode As String, PayRollMonth As String, TkFromDate As Date _
                                                                , TkToDate As Date, AdminUnitID As Integer, OccupationCode As String, EmployeeTypeCode As String _
                                                                , ShiftMode As String, UserID As Integer) As List(Of MonthlyLatencisView) _
                                                                Implements ITK.GetSummationApprovedTKDailySheetByShiftMode

        ' UnitIDsList is a shared field, so it must be set here before either query reads it
        ' through Contains.
        Dim tkDailySheetPersistence As New TKDailySheetPrst(DataContext)
        'Call SetRulesUnitIDsList
        UnitIDsList = SetRulesUnitIDsList(AdminUnitID, ClusterCode, PropertyCode, UserID)

        ' Both branches filter, group and sum the same way. Only mode 3 sorts by employee number
        ' before grouping, and Group By keeps the order in which keys first appear, so only that
        ' mode returns employees in number order.
        If ShiftMode = 3 Then
            ' An empty or Nothing OccupationCode or EmployeeTypeCode turns its condition into
            ' True, so that filter is skipped. ToList loads the matching rows, and the grouping
            ' below then runs in memory.
            Dim InnerData = (From i In tkDailySheetPersistence.GetAll() Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso
                        i.TKDate >= TkFromDate AndAlso i.TKDate <= TkToDate AndAlso UnitIDsList.Contains(i.Employee.UnitID) AndAlso
                         (If(Not String.IsNullOrEmpty(OccupationCode), i.Employee.OccupationCode = OccupationCode, True)) AndAlso
                        (If(Not String.IsNullOrEmpty(EmployeeTypeCode), i.Employee.EmployeeTypeCode = EmployeeTypeCode, True)) _
                          AndAlso i.Approved).OrderBy(Function(i) i.EmployeeNumber).Select(Function(i) i).ToList()

            ' DutyDayName holds the branch name of the first row's employee. OffDayWork values
            ' that are Nothing count as 0. The total penalty is the sum, per row, of late-come
            ' plus early-leave penalty hours.
            Dim GroupData = (From i In InnerData
                             Group By i.EmployeeNumber Into g = Group
                             Select New MonthlyLatencisView With {
                                 .EmployeeNumber = EmployeeNumber,
                                 .DutyDayName = g.FirstOrDefault.Employee.BranchName,
                                 .Sum_LateCome = g.Sum(Function(i) i.LateCome),
                                 .Sum_EarlyLeave = g.Sum(Function(i) i.EarlyLeave),
                                 .Sum_Outing = g.Sum(Function(i) i.Outing),
                                 .Sum_LateComePenaltyHours = g.Sum(Function(i) i.LateComePenaltyHours),
                                 .Sum_EarlyLeavePenaltyHours = g.Sum(Function(i) i.EarlyLeavePenaltyHours),
                                 .Sum_TotalPenaltyHours = g.Sum(Function(i) i.LateComePenaltyHours + i.EarlyLeavePenaltyHours),
                                 .Sum_OffDayWork = g.Sum(Function(i) If(i.OffDayWork, 0))}).ToList()
            ' For example, an employee whose rows have LateCome values 10 and 0 and EarlyLeave
            ' values 0 and 5 is kept with sums of 10 and 5. One with only outing time, such as 30,
            ' is dropped.
            Return (From i In GroupData Where (i.Sum_LateCome > 0 OrElse i.Sum_EarlyLeave > 0) Select i).ToList()
        Else
            ' Same filters as the mode 3 query, but without sorting, so rows stay in the order
            ' GetAll returns them.
            Dim InnerData = (From i In tkDailySheetPersistence.GetAll() Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso
                        i.TKDate >= TkFromDate AndAlso i.TKDate <= TkToDate AndAlso UnitIDsList.Contains(i.Employee.UnitID) AndAlso
                         (If(Not String.IsNullOrEmpty(OccupationCode), i.Employee.OccupationCode = OccupationCode, True)) AndAlso
                        (If(Not String.IsNullOrEmpty(EmployeeTypeCode), i.Employee.EmployeeTypeCode = EmployeeTypeCode, True)) _
                          AndAlso (i.Approved = True)).ToList()

            ' Sums are identical to the mode 3 grouping.
            Dim GroupData = (From i In InnerData
                             Group By i.EmployeeNumber Into g = Group
                             Select New MonthlyLatencisView With {
                                 .EmployeeNumber = EmployeeNumber,
                                 .DutyDayName = g.FirstOrDefault.Employee.BranchName,
                                 .Sum_LateCome = g.Sum(Function(i) i.LateCome),
                                 .Sum_EarlyLeave = g.Sum(Function(i) i.EarlyLeave),
                                 .Sum_Outing = g.Sum(Function(i) i.Outing),
                                 .Sum_LateComePenaltyHours = g.Sum(Function(i) i.LateComePenaltyHours),
                                 .Sum_EarlyLeavePenaltyHours = g.Sum(Function(i) i.EarlyLeavePenaltyHours),
                                 .Sum_TotalPenaltyHours = g.Sum(Function(i) i.LateComePenaltyHours + i.EarlyLeavePenaltyHours),
                                 .Sum_OffDayWork = g.Sum(Function(i) If(i.OffDayWork, 0))}).ToList()
            ' Employees with no late arrival and no early leave are excluded here too, even if
            ' they have outing or off-day work.
            Return (From i In GroupData Where (i.Sum_LateCome > 0 OrElse i.Sum_EarlyLeave > 0) Select i).ToList()
        End If
    End Function
#End Region

End Class
End Namespace
