' Builds the database queries and cost lists used for accrual vacation vouchers, as private
' helpers of the PR business manager that share its DataContext. The movement queries filter by
' cluster and property, and the partial-month variants narrow them to movements whose increase
' starts inside the month. The two cost helpers turn in-memory monthly payroll vacation rows into
' cost lines, one for added days and one for adjustment days, each priced through
' GetVacationDayCost. The IQueryable results stay deferred, so callers can add filters before the
' database runs them.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports System.Data.Entity
Imports System.Transactions
Imports Raldano.Core.Framework.Persistence.Criterias
Imports Raldano.Core.Framework.Persistence.Context
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Core.Framework.Persistence.UnitOfWork
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TK


Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

#Region "Private Methods"

    ''' <summary>
    ''' Selects salary decreases: movements whose linked increase record has a negative
    ''' IncreaseAmount and that are either still unposted or belong to the given pay month.
    ''' Movements with no increase record are excluded.
    ''' </summary>
    Private Function GetMonthlyDecreaseMovements(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of EmployeeMovement)

        Dim EmployeeMovementPrst As New EmployeeMovementPrst(DataContext)

        ' Required Decrease
        Return EmployeeMovementPrst.GetAll().Where(Function([M]) [M].ClusterCode = ClusterCode AndAlso [M].PropertyCode = PropertyCode AndAlso [M].EmployeeMovementIncreas IsNot Nothing AndAlso [M].EmployeeMovementIncreas.IncreaseAmount < Decimal.Zero AndAlso ([M].Posted = False OrElse [M].PayMonth = PayMonth))

    End Function
    Private Function GetMonthlyPartialIncreaseMovements(ClusterCode As String, PropertyCode As String, MonthFirstDate As Date, MonthLastDate As Date, PayMonth As String) As IQueryable(Of EmployeeMovement)

        Dim EmployeeMovementsForMonth As IQueryable(Of EmployeeMovement) = GetMonthlyIncreaseMovements(ClusterCode, PropertyCode, PayMonth)

        ' Keeps increases starting after the month's first day and on or before its last day, so a
        ' movement starting on the first counts as a full month. For March, a 1 March start is
        ' dropped, while starts on 15 March and 31 March are kept.
        Return EmployeeMovementsForMonth.Where(Function([M]) [M].EmployeeMovementIncreas.StartDate > MonthFirstDate AndAlso [M].EmployeeMovementIncreas.StartDate <= MonthLastDate)
    End Function
    Private Function GetMonthlyPartialDecreaseMovements(ClusterCode As String, PropertyCode As String, MonthFirstDate As Date, MonthLastDate As Date, PayMonth As String) As IQueryable(Of EmployeeMovement)

        Dim EmployeeMovementsForMonth As IQueryable(Of EmployeeMovement) = GetMonthlyDecreaseMovements(ClusterCode, PropertyCode, PayMonth)

        ' Applies the same date window as the increase variant, so the partial increase and
        ' partial decrease lists split the month the same way.
        Return EmployeeMovementsForMonth.Where(Function([M]) [M].EmployeeMovementIncreas.StartDate > MonthFirstDate AndAlso [M].EmployeeMovementIncreas.StartDate <= MonthLastDate)

    End Function

    Private Function GetEmployeesVacationEntitlement(Clustercode As String, PropertyCode As String) As IQueryable(Of EmployeeVacationEntitlement)

        Dim EmployeeVacationEntitlementPrst As New EmployeeVacationEntitlementPrst(DataContext)

        ' Returns a deferred query scoped only by cluster and property. Nothing is read until the
        ' caller enumerates it.
        Return EmployeeVacationEntitlementPrst.GetAll().Where(Function(E) E.ClusterCode = Clustercode AndAlso E.PropertyCode = PropertyCode)

    End Function

    ''' <summary>
    ''' Caps a voucher line description: text longer than 100 characters is cut to its first 99, so
    ''' 150 characters become 99, while 100 or fewer pass unchanged. The argument must not be
    ''' Nothing, because Length is read directly.
    ''' </summary>
    Private Function GetVoucherRecordDescription(Description As String) As String

        If Description.Length > 100 Then
            Description = Description.Substring(0, 99)
        End If

        Return Description
    End Function

    ''' <summary>
    ''' Prices the added vacation days of each payroll vacation row. Rows that carry an advance
    ''' header or detail difference, or whose total added amount is zero, are skipped. Each
    ''' remaining row gives one cost line of day cost times AddedDays, so 50 per day over 3 days
    ''' gives 150. A payroll with no Terminated value is treated as not terminated.
    ''' </summary>
    Private Function GetMonthlyPayrollVacationAddedCost(MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), Entitlements As List(Of EmployeeVacationEntitlement), MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
        Dim MonthlyPayrollVacationCosts = (From Detail In MonthlyPayrollVacations Where Detail.MonthlyPayrollVacationAdvanceHeaderDifference Is Nothing AndAlso Detail.MonthlyPayrollVacationAdvanceDetailDifference Is Nothing AndAlso CDec(Detail.TotalAddedAmount) <> Decimal.Zero
                     Let Entitlement = Entitlements.FirstOrDefault(Function(E) E.EmployeeCode = Detail.EmployeeCode)
                     Let EntitlementDaysCost = GetVacationDayCost(Detail, MonthDaysMode)
                     Select New MonthlyPayrollVacationCost With
            {
                .ClusterCode = Detail.ClusterCode,
                .PropertyCode = Detail.PropertyCode,
                .VacationTypeCode = Detail.VacationTypeCode,
                .VacationTypeName = Detail.VacationType.VacationTypeName,
                .EmployeeNumber = Detail.EmployeeNumber,
                .Terminated = CBool(If(Detail.MonthlyPayroll.Terminated, False)),
                .Cost = EntitlementDaysCost * Detail.AddedDays
            }).ToList()

        Return MonthlyPayrollVacationCosts
    End Function

    ''' <summary>
    ''' Uses the same skip rules as the added-cost helper, but tests TotalAdjustmentAmount and
    ''' multiplies the day cost by AdjustmentDays. A day cost of 50 with 2 adjustment days gives
    ''' 100.
    ''' </summary>
    Private Function GetMonthlyPayrollVacationAdjustmentCost(MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), Entitlements As List(Of EmployeeVacationEntitlement), MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)
        Dim MonthlyPayrollVacationCosts = (From Detail In MonthlyPayrollVacations Where Detail.MonthlyPayrollVacationAdvanceHeaderDifference Is Nothing AndAlso Detail.MonthlyPayrollVacationAdvanceDetailDifference Is Nothing AndAlso CDec(Detail.TotalAdjustmentAmount) <> Decimal.Zero
                     Let Entitlement = Entitlements.FirstOrDefault(Function(E) E.EmployeeCode = Detail.EmployeeCode)
                     Let EntitlementDaysCost = GetVacationDayCost(Detail, MonthDaysMode)
                     Select New MonthlyPayrollVacationCost With
            {
                .ClusterCode = Detail.ClusterCode,
                .PropertyCode = Detail.PropertyCode,
                .VacationTypeCode = Detail.VacationTypeCode,
                .VacationTypeName = Detail.VacationType.VacationTypeName,
                .EmployeeNumber = Detail.EmployeeNumber,
                .Terminated = CBool(If(Detail.MonthlyPayroll.Terminated, False)),
                .Cost = EntitlementDaysCost * Detail.AdjustmentDays
            }).ToList()

        Return MonthlyPayrollVacationCosts
    End Function

#End Region

End Class
End Namespace
