Imports Raldano.Bayan.Entities

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Vacation End Of Service"

        ' Methods
        Private Function CalculateVacationEndOfService(employee As Employee, vacationDaysAccrual As VacationDaysAccrual, vacationDaysBalance As VacationDaysBalance, grossSalaryEarnings As Decimal, vacationlevelGroupDetails As List(Of VacationLevelGroupDetail), salariesDecimals As Integer, roundingMethod As MidpointRounding) As Decimal

            ' GetVacationEndOfService already rounds to the configured salary decimals and
            ' rounding method, so its result is returned as is. Accrual and
            ' used-to-date come from the passed accrual and balance records.
            Return GetVacationEndOfService(employee.EmployeeNumber,
                                         employee.ClusterCode,
                                         employee.PropertyCode,
                                         employee.TerminationDate,
                                         employee.ContractEndDate,
                                         grossSalaryEarnings,
                                         vacationlevelGroupDetails,
                                         employee.Terminated,
                                         vacationDaysAccrual.AccrualAmount,
                                         vacationDaysBalance.UsedToDate,
                                         salariesDecimals,
                                         roundingMethod)

        End Function

#End Region

    End Class
End Namespace
