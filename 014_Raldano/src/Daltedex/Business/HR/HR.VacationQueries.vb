' Answers vacation questions for one employee: which vacations fall in a payroll month, how many
' days were taken, whether a requested number of days fits the allowed balance, and whether dates
' clash with another vacation type. It also builds a per-year vacation view with running balances.
' For that view, each vacation type is handled separately, and its chain is seeded by
' GetBeforBalance. That seed is the payroll close balance of a month before the chain plus the
' vacation days recorded after that month. The vacation queries all start from
' GetEmployeeVacations for the same cluster, property and employee.
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.Transactions

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits Raldano.Daltedex.Base.BusinessManagerBase

#Region "Private Functions"

#Region "Vacations"
    Private Function GetEmployeeVacationsByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AdjustmentFlag As String, ByVal PayrollMonth As PayrollMonth) As IQueryable(Of EmployeeVacation)
        ' A vacation counts for the month only by its start date, with both month bounds
        ' inclusive, so one that starts on the month's last day and runs into the next month is
        ' counted wholly here.
        Return Me.GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(EV) EV.AdjustmentFlag = AdjustmentFlag And EV.StartDate >= PayrollMonth.StartDate And EV.StartDate <= PayrollMonth.EndDate)
    End Function

    Private Function GetEmployeeTotalTakenVacationDaysByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth) As Decimal
        ' Only vacations with flag "N" are summed; a month with none gives 0.
        Dim Vacations As List(Of EmployeeVacation) = Me.GetEmployeeVacationsByPayrollMonth(ClusterCode, PropertyCode, EmployeeNumber, "N", PayrollMonth).OrderBy(Function(x) x.StartDate).ToList
        GetEmployeeTotalTakenVacationDaysByPayrollMonth = Vacations.Sum(Function(x) x.VacationDays)
    End Function

    Private Function ValidBalanceForEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal VacationDays As Decimal) As Boolean
        ' Resolves the type code to its VacationType and defers to the overload below.
        Dim VacationType As VacationType = Me.GetST.GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
        Return Me.ValidBalanceForEmployee(ClusterCode, PropertyCode, EmployeeNumber, VacationType, VacationDays)
    End Function

    Private Function ValidBalanceForEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationType As VacationType, ByVal VacationDays As Decimal) As Boolean
        ' Only types that are both accrued and marked to check the balance are limited; every
        ' other type returns True whatever the day count.
        If VacationType.Accrued AndAlso VacationType.CheckAgainstVacationBalance Then
            Dim ACCurrentBalance = GetEmployeeVacationCurrentBalances(ClusterCode, PropertyCode, EmployeeNumber).ToList.Find(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode And C.EmployeeNumber = EmployeeNumber AndAlso C.VacationTypeCode = VacationType.Code)
            Dim CurrentBalance As Decimal
            If Not ACCurrentBalance Is Nothing Then
                CurrentBalance = ACCurrentBalance.CurrentBalance
            Else
                ' An employee with no balance record for this type is checked against zero, so
                ' only the overdraft can allow days.
                CurrentBalance = 0
            End If
            If VacationType.MaximumOverdraft IsNot Nothing Then
                ' The overdraft widens the limit, e.g. balance 5 with overdraft 3 allows up to 8
                ' days.
                CurrentBalance += VacationType.MaximumOverdraft
            End If
            ' The sign of VacationDays is ignored, so -7 and 7 are both compared as 7; with the
            ' limit 8 above they pass, while 9 fails.
            If Math.Abs(VacationDays) > CurrentBalance Then
                Return False
            End If
        End If
        Return True
    End Function

    Private Function VacationOverLapExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal VacationStartDate As Date, ByVal VacationEndDate As Date, ByVal AdjustmentFlag As String) As Boolean
        ' Only vacations with the same flag, an end date and a different type code are checked;
        ' dates overlap inclusively, so an existing 1–5 clashes with a new 5–8.
        If Me.GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(Vacation) Vacation.AdjustmentFlag = AdjustmentFlag And Vacation.EndDate.HasValue).FirstOrDefault(Function(vacation) vacation.StartDate <= VacationEndDate And vacation.EndDate >= VacationStartDate And (vacation.VacationTypeCode <> VacationTypeCode)) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region "Views"

    Private Function CreateEmployeeVacationsView(ByVal EmployeeVacations As IQueryable(Of EmployeeVacation), Optional ByVal VacationYear As Integer? = Nothing) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation)
        'create view
        Dim VacationsView As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) = (From vacation In EmployeeVacations.AsEnumerable
                                                                                           Where vacation.StartDate.Year = VacationYear
                                                                                           Select New Entities.Extensions.Views.HR.Transactions.Vacation(vacation, vacation.VacationDays)).ToList
        'Calculate balances
        VacationsView = (From vacation In VacationsView
                        Order By vacation.StartDate).ToList
        ' Each type gets its own list in start-date order, so its balance chain never mixes in
        ' days from other types.
        For Each VacationTypeCode In (From vacation In VacationsView Select TypeCode = vacation.VacationTypeCode).Distinct
            Dim VacationTypeGroupedVacationsView As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) = (From Vacation In VacationsView
                                                                                                    Where Vacation.VacationTypeCode = VacationTypeCode).ToList
            GetVacationBalances(VacationTypeGroupedVacationsView)
        Next
        Return VacationsView
    End Function

    ''' <summary>
    ''' The list must hold one type in start-date order. Example: a seed of 10 with entries of -3
    ''' and -2 gives 10→7, then 7→5.
    ''' </summary>
    Private Sub GetVacationBalances(ByRef EmployeeVacationsView As List(Of Entities.Extensions.Views.HR.Transactions.Vacation))
        For index = 0 To EmployeeVacationsView.Count - 1
            If index = 0 Then
                ' Only the first entry queries stored data; later entries chain from the previous
                ' BalanceAfter.
                EmployeeVacationsView(index).BalanceBefore = Me.GetBeforBalance(EmployeeVacationsView(index).ClusterCode, EmployeeVacationsView(index).PropertyCode, EmployeeVacationsView(index).EmployeeNumber, EmployeeVacationsView(index).VacationTypeCode, EmployeeVacationsView(index).StartDate)
                EmployeeVacationsView(index).BalanceAfter = EmployeeVacationsView(index).BalanceBefore + EmployeeVacationsView(index).VacationDays
            Else
                EmployeeVacationsView(index).BalanceBefore = EmployeeVacationsView(index - 1).BalanceAfter
                EmployeeVacationsView(index).BalanceAfter = EmployeeVacationsView(index).BalanceBefore + EmployeeVacationsView(index).VacationDays
            End If
        Next
    End Sub

    Private Function GetBeforBalance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal Startdate As Date) As Decimal

        ' Without a payroll month to anchor on, the function returns 0 at the end.
        Dim PayMonthBeforebalance As PayrollMonth = GetPayMonthForBeforebalance(ClusterCode, PropertyCode, Startdate)
        GetBeforBalance = 0
        If PayMonthBeforebalance IsNot Nothing Then
            Dim salaryCorrection = Me.GetMonthlyPayrollVacation(ClusterCode, PropertyCode, VacationTypeCode, EmployeeNumber, PayMonthBeforebalance.PayMonth)
            If salaryCorrection IsNot Nothing Then
                ' The month's payroll close balance is the base; if that month has no record, the
                ' base stays 0.
                GetBeforBalance = salaryCorrection.CloseBalance
            End If
            Dim TempBf1 As Decimal = 0
            ' Adds this type's vacation days that start after the anchor month ends and strictly
            ' before the given date, so the starting vacation itself is not counted.
            Dim accrudDays = (From vacation In GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)
                               Where vacation.VacationTypeCode = VacationTypeCode And
                               vacation.StartDate < Startdate And
                               vacation.StartDate > PayMonthBeforebalance.EndDate
                               Select vacation.VacationDays)
            TempBf1 = 0
            ' Sum runs only when rows exist, so an empty set adds 0. Example: close 12 with later
            ' days of -2 and 1.5 gives 11.5.
            If accrudDays.Count <> 0 Then
                TempBf1 = accrudDays.Sum
            End If

            GetBeforBalance = GetBeforBalance + TempBf1
            Return GetBeforBalance
        End If
        Return 0
    End Function
#End Region

#End Region

End Class
End Namespace
