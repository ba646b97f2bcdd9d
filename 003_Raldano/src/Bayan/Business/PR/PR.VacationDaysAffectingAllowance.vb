' Counts the vacation days that affect a given allowance for one employee, as one private method
' of the payroll business manager. It loads all the employee's vacations from the HR component and
' keeps only those tied to the allowance. Normal ("N") vacations must overlap the vacation period,
' and late ("L") vacations must start exactly on the payroll month's end date. Each group is then
' summed from its stored day counts, and the two totals are added.
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.PR
Imports System.Transactions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK
Imports System.Data.Entity

Namespace Bayan.Business.PR

    Partial Public Class PR

        Inherits Raldano.Bayan.Base.BusinessManagerBase
        Implements Raldano.Bayan.Interfaces.PR.IPR

#Region "Methods"

#Region "Private"

        '**************************************************************************************************************
        'Name:			GetEmployeeVacationDaysAffectingAllowanceWithoutExcludingOffDays
        'Description:	Method to get Employee's vacation days count between the vacation period start date and the 
        '               payroll month end date for a given allowance and the defined vacation types to be used
        'Created:		200980309
        'Return Value:	Employee vacation days count between the vacation period start date and the closest 
        '               payroll month for a given allowance and the defined vacation types to be used 
        '****************************************************************************************************************
        Private Function GetEmployeeVacationDaysAffectingAllowanceWithoutExcludingOffDays(ByVal Employee As Employee,
                                                                                          ByVal PayrollMonth As PayrollMonth,
                                                                                          ByVal VacationPeriodStartDate As Date,
                                                                                          ByVal VacationPeriodEndDate As Date,
                                                                                          ByVal AllowanceCode As String,
                                                                                          ByVal VacationTypeCode As String,
                                                                                          ByVal ExceedingEntitlment As Boolean) As Decimal
            ' Vacations are fetched by the employee's cluster, property and number, and all
            ' filtering happens in memory afterwards.
            Dim EmployeeVacations = GetHR.GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)

            ' AndAlso binds tighter than OrElse, so the parentheses keep the N-or-L choice as one
            ' unit before the allowance and credit checks apply. A Nothing VacationTypeCode
            ' accepts any vacation type mapped to the allowance. ExceedingEntitlment must equal
            ' the mapping's flag exactly. An open-ended normal vacation (no EndDate) is excluded.
            Dim FilteredEmployeeVacations = EmployeeVacations.Where(Function(EV) (EV.AdjustmentFlag = "N" _
                                                                    AndAlso EV.StartDate <= VacationPeriodEndDate _
                                                                    AndAlso EV.EndDate.HasValue AndAlso EV.EndDate >= VacationPeriodStartDate _
                                                                    OrElse _
                                                                    EV.AdjustmentFlag = "L" _
                                                                    AndAlso EV.StartDate = PayrollMonth.EndDate) _
                                                                    AndAlso EV.VacationType.AllowanceVacationTypes.Any(Function(x) x.AllowanceCode = AllowanceCode _
                                                                                                                                    AndAlso x.ExceedingEntitlementOnly = ExceedingEntitlment _
                                                                                                                                    AndAlso (VacationTypeCode Is Nothing OrElse x.VacationTypeCode = VacationTypeCode)) _
                                                                    AndAlso EV.Credit = False).ToList
            ' Normal and late vacations are summed by different rules, so they are split here.
            Dim NormalVacationFilteredEmployeeVacations = FilteredEmployeeVacations.Where(Function(EV) EV.AdjustmentFlag = "N").ToList
            Dim LateVacationFilteredEmployeeVacations = FilteredEmployeeVacations.Where(Function(EV) EV.AdjustmentFlag = "L").ToList

            ' The stored counts are used whole and are not clipped to the period. A vacation that
            ' matches more than one predicate is added once per matching sum, and one that matches
            ' none adds nothing.
            Dim TotalFullDaysOff = NormalVacationFilteredEmployeeVacations.Where(AddressOf HasFullDaysOff).Sum(Function(EV) EV.DaysOffCount) + _
                                   NormalVacationFilteredEmployeeVacations.Where(AddressOf HasNormalEndDiffHalfDaysOff).Sum(Function(EV) EV.StartHalfDayOffCount) + _
                                   NormalVacationFilteredEmployeeVacations.Where(AddressOf HasDifferentEndHalfAndFullDaysOff).Sum(Function(EV) EV.StartHalfDayOffCount) + _
                                   NormalVacationFilteredEmployeeVacations.Where(AddressOf HasDifferentEndHalfAndFullDaysOff).Sum(Function(EV) EV.EndHalfDayOffCount)
            ' Late vacations add only their StartHalfDayOffCount, whatever predicates they would
            ' meet.
            Dim TotalHalfDaysOff = LateVacationFilteredEmployeeVacations.Sum(Function(EV) EV.StartHalfDayOffCount)

            ' With no matching vacations both sums are 0, so the result is 0. For example, a
            ' normal vacation with DaysOffCount 5 that passes HasFullDaysOff, plus a late one with
            ' StartHalfDayOffCount 2, gives 5 + 2 = 7.
            Return TotalFullDaysOff + TotalHalfDaysOff

        End Function

#End Region

#End Region

    End Class

End Namespace
