Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.HR

    Partial Public Class HR

        ''' <summary>
        ''' True when a vacation the employee takes (a debit, not a balance credit) overlaps the
        ''' suspension period, by the same rule as EmployeeSuspensionOvelapExists (HR.EmployeeSuspensions): each
        ''' starts on or before the other ends, and a missing end date is open-ended.
        ''' </summary>
        Private Function EmployeeSuspensionOvelapExistsWithVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date?) As Boolean
            Return New Persistence.DBContext.EmployeeVacationPrst(DataContext).GetAll.Any(
                Function(Vacation) Vacation.ClusterCode = ClusterCode AndAlso Vacation.PropertyCode = PropertyCode AndAlso Vacation.EmployeeNumber = EmployeeNumber AndAlso
                                   Vacation.Credit = False AndAlso
                                   (Not EndDate.HasValue OrElse Vacation.StartDate <= EndDate) AndAlso
                                   (Not Vacation.EndDate.HasValue OrElse Vacation.EndDate >= StartDate))
        End Function

    End Class

End Namespace
