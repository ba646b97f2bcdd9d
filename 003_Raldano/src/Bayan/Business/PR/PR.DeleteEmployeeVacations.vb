' Within EmployeeVacationDeleted, removes the accrual transactions recorded on a vacation's start
' date for that employee and vacation type through mPersistence's ImportRepository. For
' exceeding-entitlement types, it also removes those recorded under the primary vacation type.
Imports Raldano.Bayan.Base.Contract
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Delete Vacation Days Accrual Transaction"

        Partial Class EmployeeVacationDeleted

            ' Methods
            Private Sub DeleteVacationDaysAccrualTransaction(employeeVacation As EmployeeVacation)
                ' The match key is cluster, property, employee, vacation type and a transaction
                ' date equal to the start date. Every transaction matching that key is deleted,
                ' not only one.
                Me.mPersistence.ImportRepository.Delete(Me.mPersistence.ImportRepository.VacationDaysAccrualTransactions().Where(Function(x) x.ClusterCode = employeeVacation.ClusterCode AndAlso x.PropertyCode = employeeVacation.PropertyCode AndAlso x.EmployeeNumber = employeeVacation.EmployeeNumber AndAlso x.VacationTypeCode = employeeVacation.VacationTypeCode AndAlso x.TransactionDate = employeeVacation.StartDate))

                ' ExceedingEntitlement is nullable, and Nothing is treated the same as False.
                If employeeVacation.VacationType.ExceedingEntitlement.HasValue AndAlso
                   employeeVacation.VacationType.ExceedingEntitlement.Value Then
                    ' This uses the same key as above but with PrimaryVacationTypeCode, so entries
                    ' booked against the primary type on that start date are removed as well.
                    Me.mPersistence.ImportRepository.Delete(Me.mPersistence.ImportRepository.VacationDaysAccrualTransactions().Where(Function(x) x.ClusterCode = employeeVacation.ClusterCode AndAlso x.PropertyCode = employeeVacation.PropertyCode AndAlso x.EmployeeNumber = employeeVacation.EmployeeNumber AndAlso x.VacationTypeCode = employeeVacation.VacationType.PrimaryVacationTypeCode AndAlso x.TransactionDate = employeeVacation.StartDate))
                End If

            End Sub

        End Class

#End Region

    End Class
End Namespace
